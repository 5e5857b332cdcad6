' Extends the KABKA111 form with handlers for its context menu, toolbar buttons and a set of
' labels that change style on hover. The INFO handler reads the global settings row from KAVOR,
' stores a help path in BAR_Global.PROGRAMM_INFO and opens an owned ANZINFO window. The cost-type
' handler loads all group 'A' rows of KABKOA for the current company and project, zeroes their
' cost and hour figures, saves them, runs the KABNR220 dialog, then reloads the current NUMMER and
' shows its net, surcharge and gross totals. Messages go through BAR_Global.ASKText and ASK(), and
' errors through GL.Fehlermeldung.
Option Explicit On
Imports System.Math
Imports System.Data.Odbc
Imports System.ComponentModel.Design
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports GL
Imports combit
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Partial Class KABKA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Kontextmenü"

    ''' <summary>
    ''' Builds the INFO directory from the global settings and shows it in a non-modal window owned
    ''' by this form. If the settings row is missing, or the lookup throws, the window is never
    ''' opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text

            ' The adapter is given this command as its SelectCommand, and dtKAVOR is cleared
            ' before Fill so rows from earlier fills do not remain.
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ' ASKText is a keyed string: T0 to T5 hold the text lines and B0 to B5 the button
                ' captions, so only T0 and an OK button are filled here. ASK() is called only
                ' after every key is set.
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' Only the first matching row is used. The INFO item is read out of DRVOR,
                ' trimmed, and given the fixed subfolder "\Projektkostenarten", so an INFO value
                ' of "X:\Info " becomes "X:\Info\Projektkostenarten".
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
                BAR_Global.PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim + "\Projektkostenarten"
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

        Dim frm As New ANZINFO
        ' AddOwnedForm ties the window to this form, so it stays in front of this form and is
        ' closed with it, while ShowInTaskbar still gives it its own taskbar button.
        AddOwnedForm(frm)
        frm.ShowInTaskbar = True
        frm.Text = "Projektkostenarten"
        Try
            frm.Show()
            frm.Activate()
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

#Region "Export / Word"

    ''' <summary>
    ''' Clicking a menu item closes the open drop-downs, so the parent menu and then its submenu are
    ''' reopened to keep the export options visible.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

#End Region

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True the handler does nothing, so setting the check state in that
        ' phase neither calls L_SCHRIST nor opens the menu.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#End Region

    Private Sub tsb_KABZG111_Click(sender As Object, e As EventArgs) Handles tsb_KABZG111.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frm As New KABZG111
        frm.ShowInTaskbar = False
        Try
            ' The form is disabled while the modal dialog runs, and Finally enables it again even
            ' if the dialog throws.
            Me.Enabled = False
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try
        ' L_ANZ("1") runs after the dialog closes, whether or not an error was reported, so the
        ' display is reloaded in both cases.
        L_ANZ("1")
    End Sub

#Region "Bearbeiten / Übertragen"

    ''' <summary>
    ''' One bold font is shared by all six hover handlers. It is created on first use and released
    ''' when the form is disposed.
    ''' </summary>
    Private mHoverFont As System.Drawing.Font

    Private Function HoverFont() As System.Drawing.Font
        ' Built from BAR_Global.FTAfx at size 8, bold, and only if no instance exists yet, so
        ' repeated hovering does not allocate new fonts.
        If mHoverFont Is Nothing Then mHoverFont = New System.Drawing.Font(BAR_Global.FTAfx, 8, System.Drawing.FontStyle.Bold)
        Return mHoverFont
    End Function

    Private Sub KABKA111_HoverFont_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Only the cached hover font is disposed here. The shared BAR_Global.FTAf0, which the
        ' MouseLeave handlers restore, is left alone.
        If mHoverFont IsNot Nothing Then mHoverFont.Dispose()
        mHoverFont = Nothing
    End Sub

    ''' <summary>
    ''' Hover gives the control the highlight colour and bold font, and also moves keyboard focus to
    ''' it. MouseLeave restores the colour and font but leaves focus where it is.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = BAR_Global.FTAbs
        F5.Font = HoverFont()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = BAR_Global.FTAbi
        F5.Font = BAR_Global.FTAf0
    End Sub

#End Region

    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = BAR_Global.FTAbs
        F6.Font = HoverFont()
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = BAR_Global.FTAbi
        F6.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = BAR_Global.FTAbs
        F7.Font = HoverFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = BAR_Global.FTAbi
        F7.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = BAR_Global.FTAbs
        F8.Font = HoverFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = BAR_Global.FTAbi
        F8.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = BAR_Global.FTAbs
        F11.Font = HoverFont()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = BAR_Global.FTAbi
        F11.Font = BAR_Global.FTAf0
    End Sub

    Private Sub F12_MouseEnter(sender As Object, e As EventArgs) Handles F12.MouseEnter
        F12.ForeColor = BAR_Global.FTAbs
        F12.Font = HoverFont()
        F12.Focus()
    End Sub

    Private Sub F12_MouseLeave(sender As Object, e As EventArgs) Handles F12.MouseLeave
        F12.ForeColor = BAR_Global.FTAbi
        F12.Font = BAR_Global.FTAf0
    End Sub

    ''' <summary>
    ''' Zeroes the stored figures of every group 'A' cost type for the current project, runs
    ''' KABNR220 in "LV" mode, then shows the totals of the cost type in NUMMER.
    ''' </summary>
    Private Sub tsb_SUKA_Click(sender As Object, e As EventArgs) Handles tsb_SUKA.Click

        Dim cmd As New OdbcCommand
        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmd.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = cmd
            ' A new DataTable replaces the shared BAR_Global.dtKABKOA, so any other code holding
            ' the old table does not see these rows.
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)

            'Überwachung: Leere Liste
            If BAR_Global.dtKABKOA.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Keine Kostenarten der Gruppe 'A' gefunden!")
                PutItemID(BAR_Global.ASKText, "T1", "")
                PutItemID(BAR_Global.ASKText, "T2", "")
                PutItemID(BAR_Global.ASKText, "T3", "")
                PutItemID(BAR_Global.ASKText, "T4", "")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                PutItemID(BAR_Global.ASKText, "BI", "F")
                BAR_Global.DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
        ' Sixteen cost and hour columns are set to 0 on every loaded row, so the stored figures
        ' are zero when the dialog opens.
        For i As Integer = 0 To BAR_Global.dtKABKOA.Rows.Count - 1
            BAR_Global.dtKABKOA.Rows(i)("KOS_D") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_I") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_U") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_F") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_V") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_NEP") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_VA") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_FA") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_GS") = 0
            BAR_Global.dtKABKOA.Rows(i)("KOS_IST") = 0
            BAR_Global.dtKABKOA.Rows(i)("STUNDEN") = 0
            BAR_Global.dtKABKOA.Rows(i)("STUNDEN_F") = 0
            BAR_Global.dtKABKOA.Rows(i)("STD_VA") = 0
            BAR_Global.dtKABKOA.Rows(i)("STD_FA") = 0
            BAR_Global.dtKABKOA.Rows(i)("STD_GS") = 0
            BAR_Global.dtKABKOA.Rows(i)("STD_IST") = 0
        Next i
        Try
            ' Update writes the changed rows back through the adapter. If it fails, an error is
            ' reported and the dialog is not opened.
            BAR_Global.daKABKOA.Update(BAR_Global.dtKABKOA)
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
            Exit Sub
        End Try
        Dim frm As New KABNR220
        ' KABZG220_MH is set before ShowDialog, so the dialog runs in "LV" mode from the start.
        frm.KABZG220_MH = "LV"
        frm.ShowInTaskbar = False
        Try
            Me.Enabled = False
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        Finally
            Me.Enabled = True
        End Try

        Try
            cmd.Parameters.Clear()
            cmd.Connection = cnnPGMKAIBS
            ' This query also filters on the current NUMMER, so at most the row of the cost type
            ' shown on this form is used. If none matches, no summary appears.
            cmd.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ?  AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(NUMMER.Value).Trim
            cmd.CommandType = CommandType.Text
            BAR_Global.daKABKOA.SelectCommand = cmd
            BAR_Global.dtKABKOA = New DataTable
            BAR_Global.daKABKOA.Fill(BAR_Global.dtKABKOA)
            If BAR_Global.dtKABKOA.Rows.Count > 0 Then
                Dim vNetto As Decimal = iBSDec(BAR_Global.dtKABKOA.Rows(0)("KOS_D"))
                ' Gross is the factor times net, rounded to cents with halves away from zero, and
                ' the surcharge is the difference. For example, net 10.05 with factor 1.15 gives
                ' 11.5575, which becomes 11.56, so the surcharge is 1.51.
                Dim vBrutto As Decimal = Math.Round(BFAK.Value * vNetto, 2, MidpointRounding.AwayFromZero)
                Dim vSum As Decimal = vBrutto - vNetto
                BAR_Global.ASKText = ""
                PutItemID(BAR_Global.ASKText, "T0", "Summen der Kostenart: " & NUMMER.Value & "  " & BEZ.Value)
                PutItemID(BAR_Global.ASKText, "T1", "")
                ' The format pattern inserts group separators and always shows two decimals, both
                ' taken from the current culture, so 1234.5 can appear as "1.234,50".
                PutItemID(BAR_Global.ASKText, "T2", "Nettosumme = " & vNetto.ToString("###,###,##0.00") & " €")
                PutItemID(BAR_Global.ASKText, "T3", "+ Zuschläge = " & vSum.ToString("###,###,##0.00") & " € (Faktor=" & BFAK.Value & ")")
                PutItemID(BAR_Global.ASKText, "T4", "= Gesamtsumme = " & vBrutto.ToString("###,###,##0.00") & " €")
                PutItemID(BAR_Global.ASKText, "T5", "")
                PutItemID(BAR_Global.ASKText, "B0", "OK")
                PutItemID(BAR_Global.ASKText, "B1", "")
                PutItemID(BAR_Global.ASKText, "B2", "")
                PutItemID(BAR_Global.ASKText, "B3", "")
                PutItemID(BAR_Global.ASKText, "B4", "")
                PutItemID(BAR_Global.ASKText, "B5", "")
                ' BI is "I" here, whereas the error messages above use "F".
                PutItemID(BAR_Global.ASKText, "BI", "I")
                BAR_Global.DollarStatus = 0
                ASK()
                Exit Sub
            End If
        Catch ex As Exception
            Dim MyStackTrace As New StackTrace
            Dim oEX As New GL.Fehlermeldung(MyStackTrace, ex, False, "")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try

    End Sub

End Class
