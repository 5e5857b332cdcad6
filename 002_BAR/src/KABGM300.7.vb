' Handles the menu, toolbar and keyboard events of the KABGM300 form, whose grid OZANZ lists
' positions of the current project. Most toolbar buttons call PerformClick on the matching menu
' item, so each action lives in one handler. List filters store a mode in p_sort and then call
' L_OZ_LIST. Every message or question is built the same way: BAR_Global.ASKText is rebuilt from
' text slots T0–T5, button slots B0–B5 and BI, DollarStatus is reset to 0, and BAR_Subs.ASK shows
' it; the handlers here then read DollarStatus 1 as the first button and 2 as the second. Child
' dialogs run modally while this form is disabled.
Imports System.Windows.Forms
Imports System.IO.File
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL.ClassConvert
Imports GL.Win32API
Imports GL.FBerechnungen
Imports iBS.AppVariable
Imports Infragistics.Win
Imports iBS.ConUserEinstellung
Imports Infragistics.Win.UltraWinToolbars
Imports iBS.APIWin32
Imports iBS.iBSDefault
Imports iBSWindowsControls2

Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Turns Enter into Tab only when the message's LParam equals the fixed value 20080415;
    ''' returning True consumes that Enter. Any other key, or an Enter with a different LParam, goes
    ''' to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            If CInt(msg.LParam) = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Briefly changes F7's color to give click feedback, then closes the form, which runs
    ''' KABGM300_FormClosed.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click

        F7.BackColor = BAR_Global.F7Farbe
        ' Refresh forces an immediate repaint, so the first color is visible during the 100 ms
        ' sleep before it is reset.
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = BAR_Global.F7_FARBE_H
        Me.Close()


    End Sub

    ''' <summary>
    ''' Each filter handler sets p_sort before calling L_OZ_LIST, so the reload sees the new mode:
    ''' "OHNE" here, "" for all, "FEST" for tsn_MIT, "TEXTSUCHE" for the text search.
    ''' </summary>
    Private Sub tsn_OHNE_Click(sender As Object, e As System.EventArgs) Handles tsn_OHNE.Click
        p_sort = "OHNE"
        L_OZ_LIST()
    End Sub

    Private Sub tsn_ALLE_Click(sender As Object, e As System.EventArgs) Handles tsn_ALLE.Click
        p_sort = ""
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' Runs when the search box loses focus. An empty box only shows a one-button notice and leaves
    ''' p_sort and the list unchanged. Any text switches to "TEXTSUCHE" mode and reloads.
    ''' </summary>
    Private Sub tsn_Textsuche_LostFocus(sender As Object, e As System.EventArgs) Handles tsn_TEXT.LostFocus

        If tsn_TEXT.Text = "" Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sie haben keinen Suchtext eingegeben!")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
        Else
            p_sort = "TEXTSUCHE"
            L_OZ_LIST()
        End If

    End Sub

    Private Sub tsn_MIT_Click(sender As Object, e As System.EventArgs) Handles tsn_MIT.Click
        p_sort = "FEST"
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' The saving and shutdown steps run only when "300" does not occur anywhere in
    ''' BAR_Global.VerboteneVarianten: an optional end sound, the F7 color flash, L_SETZE_VG, and
    ''' closing both ODBC connections. Disposal and the menu notice run in every case.
    ''' </summary>
    Private Sub KABGM300_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If BAR_Global.VerboteneVarianten.IndexOf("300") < 0 Then
            If tsm_TON.Checked = True Then
                Call KASOUT.SOUND(BAR_Global.TonProgrammEnde, 1000)
            End If
            F7.BackColor = BAR_Global.F7Farbe
            Refresh()
            System.Threading.Thread.Sleep(100)
            F7.BackColor = BAR_Global.F7_FARBE_H
            Call L_SETZE_VG()
            cnnPGMDBIBS.Close()
            cnnPGMKAIBS.Close()
        End If
        Try
            MyBase.Dispose()
            ' Only a non-modal instance reports its end to the menu, by form name. Any exception
            ' during disposal or that notice is swallowed, so closing cannot fail here.
            If Me.Modal = False Then
                If Not AppVar.MENU Is Nothing Then
                    AppVar.MENU.PGMEnde(Me.Name)
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As System.EventArgs) Handles tsbHardCopy.Click
        GL.GLModule.HardCopy(Me)
    End Sub


    ''' <summary>
    ''' Reloads the list without changing p_sort, so the current filter mode stays in effect.
    ''' </summary>
    Private Sub tsm_ZEBRA_Click(sender As Object, e As System.EventArgs)
        L_OZ_LIST()
    End Sub


    Private Sub tsb_CALC_Click(sender As Object, e As System.EventArgs) Handles tsb_CALC.Click
        Call BAR_Subs.RECHNER()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Resets the window to a fixed layout: top-left corner, 1200 by 800, splitters at 150 and
    ''' 1150. The active grid row gets height 25. StartMerker = True makes the handler do nothing.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As System.EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then
            Exit Sub
        End If
        x_pos = 0
        y_pos = 0
        Me.Width = 1200
        Me.Height = 800
        SPLITTER_HOR.SplitterDistance = 150
        SPLITTER_VER.SplitterDistance = 1150
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(x_pos, y_pos, Me.Width, Me.Height)
        OZANZ.ActiveRow.Height = 25
        ' L_SETZE_VG runs after the layout is reset, just as it runs on close.
        Call L_SETZE_VG()
    End Sub

    ''' <summary>
    ''' Reopens the options menu and its export-type submenu, so the menus stay open after a format
    ''' is toggled and several choices can be made in a row.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Switches the tooltip component on or off to match the check state, then reopens the options
    ''' menu.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Updates the export item's label from the two format checks each time the Functions menu is
    ''' entered. If neither is checked, the label keeps its previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    ''' <summary>
    ''' The tooltip names the linked site file project only when BAUAKTE_PROJEKT is set. MouseLeave
    ''' clears it again.
    ''' </summary>
    Private Sub tsm_EXCEL_MouseEnter(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseEnter
        If BAUAKTE_PROJEKT = "" Then
            tsm_EXCEL.ToolTipText = "Übergabe der Mengen nach Excel"
        Else
            tsm_EXCEL.ToolTipText = "Übernahme der Mengen nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
        End If
    End Sub

    Private Sub tsb_KAL350_Click(sender As Object, e As EventArgs) Handles tsb_KAL350.Click
        tsm_KAL350.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows KAL350 modally while this form is disabled. Finally re-enables this form on both the
    ''' normal and the error path. Errors are reported through GL.Fehlermeldung.
    ''' </summary>
    Private Sub tsm_350_Click(sender As Object, e As EventArgs) Handles tsm_KAL350.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KAL350 As New KAL350
        KAL350.ShowInTaskbar = False
        Try
            Me.Enabled = False

            KAL350.ShowDialog()

            KAL350.Dispose()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Try
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens the QUICKY dialog with this form's name and a two-line caption. After it closes, a
    ''' non-empty BAR_Global.FolgeProgramm makes this form close itself through F7. Otherwise focus
    ''' returns to the grid.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY As New QUICKY
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "300" & vbCrLf & "G e s a m t m e n g e n f a k t u r a"
        QUICKY.ShowInTaskbar = False
        Try
            Me.Enabled = False
            QUICKY.AutoScroll = True
            QUICKY.ShowInTaskbar = False
            QUICKY.ShowDialog()
            QUICKY.Dispose()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Exit Sub skips the follow-up step below, but Finally still re-enables the form
            ' first.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        If BAR_Global.FolgeProgramm = "" Then
            OZANZ.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Same modal pattern as the KAL350 handler, applied to KAL250.
    ''' </summary>
    Private Sub tsm_250_Click(sender As Object, e As EventArgs)
        Cursor.Current = Cursors.WaitCursor
        Dim KAL250 As New KAL250
        KAL250.ShowInTaskbar = False
        Try
            Me.Enabled = False

            KAL250.ShowDialog()

            KAL250.Dispose()
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Try
        Finally
            Me.Enabled = True
        End Try
    End Sub

    Private Sub tsm_EXCEL_MouseLeave(sender As Object, e As EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub

    Private Sub tsb_EXCEL_Click(sender As Object, e As EventArgs) Handles tsb_EXCEL.Click
        tsm_EXCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' Sets SF_MENGE to 0 for every matching KABPOS row after the user confirms. B0 is Cancel, so
    ''' DollarStatus 1 stops here before anything is changed.
    ''' </summary>
    Private Sub tsm_NULL_Click(sender As Object, e As EventArgs) Handles tsm_NULL.Click
        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Alle eingegebenen Fakturmengen werden auf '0' gesetzt!")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "Abbruch")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        If BAR_Global.DollarStatus = 1 Then Exit Sub

        ' Clears the SFME cell of the active grid row before the database query runs.
        OZANZ.ActiveRow.Cells("SFME").Value = ""

        Dim oBefehl As OdbcCommand
        oBefehl = New OdbcCommand
        oBefehl.Parameters.Clear()
        Try
            oBefehl.Connection = cnnPGMKAIBS
            ' Selects rows of the current company and project whose OZ sorts after the fixed
            ' comparison string, whose KZ_STUFE flag is false, and whose SF_MENGE is above zero.
            ' Rows already at zero are never touched.
            oBefehl.CommandText = "SELECT * FROM KABPOS" &
                " WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? AND SF_MENGE > ?" &
                " ORDER BY OZ"
            oBefehl.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            oBefehl.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            oBefehl.Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
            ' KZ_STUFE is bound through GL.DBZugriff.MacheCmdParameterBool rather than
            ' Parameters.Add. Its position in the list must stay fourth to match the fourth
            ' placeholder.
            GL.DBZugriff.MacheCmdParameterBool(oBefehl, "KZ_STUFE", False)
            oBefehl.Parameters.Add("SF_MENGE", OdbcType.Decimal).Value = 0
            oBefehl.CommandType = CommandType.Text
            ' The adapter keeps this select command. The Update calls below write dtKABPOS back
            ' through the same adapter.
            daKABPOS.SelectCommand = oBefehl
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
            If dtKABPOS.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Positionen mit Fakturmenge gefunden")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' Each row is set to zero and written back one at a time. A failed write shows an error,
        ' the row keeps its stored quantity, and the loop continues with the next row.
        For zl As Integer = 0 To dtKABPOS.Rows.Count - 1
            dtKABPOS.Rows(zl).Item("SF_MENGE") = 0
            Try
                daKABPOS.Update(dtKABPOS)
            Catch ex As Exception
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Setzen der Fakturmenge auf Null!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                BAR_Subs.ASK()
                dtKABPOS.Rows(zl).RejectChanges()

            Finally
            End Try

        Next

        BAR_Global.ASKText = ""
        ' The count is the number of rows selected. For example, if three rows are found, the
        ' message says '3' even when one write failed and was rolled back.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & dtKABPOS.Rows.Count & "' Fakturmengen auf Null gesetzt!")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()
        ' Reloads the list so the grid shows the cleared quantities.
        L_OZ_LIST()
    End Sub

    ''' <summary>
    ''' With no site file project, the export runs at once with an empty argument. Otherwise the
    ''' user chooses: the first button exports and also passes BAUAKTE_PROJEKT, the second exports
    ''' with an empty argument, and the third (Cancel) or any other result does nothing.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen die Mengen zusätzlich in der Bauakte gespeichert werden?")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", BAUAKTE_PROJEKT)
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Nein")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            If BAR_Global.DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf BAR_Global.DollarStatus = 2 Then
                L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub


End Class
