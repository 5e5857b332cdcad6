' Keeps per-user window and option settings for this form in the KAVOR table as one key/value
' string, and wires up its menu, toolbar and function-key handlers. Settings are written by
' L_SETZE_VG, which runs when the layout is reset to normal and again on FormClosed before both
' ODBC connections are closed. The font-size items tsm_08 to tsm_12 act as a single-choice group:
' each handler clears the others and then calls L_ANZ. The first Paint sets focus to the SPEIN
' grid and clears StartMerker, which tsm_NORM_Click checks before doing anything.
Imports GL

Partial Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Field initializers run once when the instance is created, so this caption holds PROJEKT_ANZ
    ''' as it was at that moment.
    ''' </summary>
    Dim Me_Text As String = "Bieter/Submissionen [03.03.2024][" + PROJEKT_ANZ + "]"
    Dim letztesFeld As Boolean = False, P_TRE As Boolean = True
    ''' <summary>
    ''' True until the first Paint has run; tsm_NORM_Click ignores clicks while it is still set.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim KeineEvents As Boolean = False
    Dim ebene As Integer = 1
    Dim nicht_da_pr As Boolean = True
    Dim AKT_FELD As String = ""
    Dim P_SORT As String = ""
    Dim loe_projekt As String = ""
    Dim nichts_machen As Boolean = False
    Dim HITS As Integer = 0
    Dim hits_ba As Integer = 0
    Dim ADNR As Integer = 0
    ''' <summary>
    ''' Start at 100 and are set to 0 by tsm_NORM_Click.
    ''' </summary>
    Dim X_POS As Integer = 100, Y_POS As Integer = 100
    Dim ae_merker As Boolean = False
    Dim spein_zh As Integer = 25


    ''' <summary>
    ''' Loads this form's KAVOR row for the current user, rewrites the keys of its DRVOR string from
    ''' the current window and menu state, and writes the row back. A matching row must already
    ''' exist: on an empty result Rows(0) throws and the outer Catch shows the error dialog, so
    ''' nothing is saved.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        Using cmd
            Try
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
                cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
                cmd.CommandType = CommandType.Text
                ' The command builder derives the insert, update and delete commands from this
                ' select; GetXxxCommand(True) names their parameters after the source columns.
                daKAVOR.SelectCommand = cmd
                ' Clearing first stops rows from earlier calls from piling up, so Rows(0) is the
                ' row just loaded.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim cb As New Odbc.OdbcCommandBuilder(daKAVOR)
                daKAVOR.InsertCommand = cb.GetInsertCommand(True)
                daKAVOR.UpdateCommand = cb.GetUpdateCommand(True)
                daKAVOR.DeleteCommand = cb.GetDeleteCommand(True)
                Dim vorgaben As String = ""
                ' A DBNull DRVOR makes CStr throw, which ends in the same error dialog.
                vorgaben = CStr(dtKAVOR.Rows(0)("DRVOR"))
                Dim row As DataRow = dtKAVOR.Rows(0)
                If Me.WindowState = FormWindowState.Maximized Then
                    PutItemID(vorgaben, "MERKER_MAX", "T")
                Else
                    PutItemID(vorgaben, "MERKER_MAX", "F")
                End If
                PutItemID(vorgaben, "X_POS", CStr(Me.Location.X))
                PutItemID(vorgaben, "Y_POS", CStr(Me.Location.Y))
                PutItemID(vorgaben, "ME_X", CStr(Me.Width))
                PutItemID(vorgaben, "ME_Y", CStr(Me.Height))
                ' If neither sort item is checked, the tsm_SORT value already in the string is
                ' kept.
                If tsm_SORT_BIE.Checked Then
                    PutItemID(vorgaben, "tsm_SORT", "B")
                ElseIf tsm_SORT_ASU.Checked Then
                    PutItemID(vorgaben, "tsm_SORT", "A")
                End If
                If CB_SUB.Checked Then
                    PutItemID(vorgaben, "CB_SUB", "T")
                Else
                    PutItemID(vorgaben, "CB_SUB", "F")
                End If
                If tsm_SCHRIST.Checked Then
                    PutItemID(vorgaben, "tsm_SCHRIST", "T")
                Else
                    PutItemID(vorgaben, "tsm_SCHRIST", "F")
                End If
                If tsm_TT.Checked Then
                    PutItemID(vorgaben, "tsm_TT", "T")
                Else
                    PutItemID(vorgaben, "tsm_TT", "F")
                End If
                If tsm_QUER.Checked Then
                    PutItemID(vorgaben, "PDF_QUER", "T")
                Else
                    PutItemID(vorgaben, "PDF_QUER", "F")
                End If
                ' The first checked item from 9 to 12 wins; if none of them is checked, 8 is
                ' stored, even when tsm_08 is unchecked too.
                If tsm_09.Checked Then
                    PutItemID(vorgaben, "GRAD", "9")
                ElseIf tsm_10.Checked Then
                    PutItemID(vorgaben, "GRAD", "10")
                ElseIf tsm_11.Checked Then
                    PutItemID(vorgaben, "GRAD", "11")
                ElseIf tsm_12.Checked Then
                    PutItemID(vorgaben, "GRAD", "12")
                Else
                    PutItemID(vorgaben, "GRAD", "8")
                End If
                ' SPEIN may have no active row. The inner Try then leaves the stored SPEIN_ZH as
                ' it was, and the rest of the save continues.
                Try
                    PutItemID(vorgaben, "SPEIN_ZH", CStr(iBSInt(SPEIN.ActiveRow.Height)))
                Catch ex As Exception
                End Try
                ' If tst_INI.Text cannot be converted, the old tst_INI value is kept in the same
                ' way.
                Try
                    PutItemID(vorgaben, "tst_INI", CStr(iBSInt(tst_INI.Text)))
                Catch ex As Exception
                End Try
                If tsm_SW.Checked Then
                    PutItemID(vorgaben, "SCHWARZ_WEISS", "T")
                Else
                    PutItemID(vorgaben, "SCHWARZ_WEISS", "F")
                End If
                If tsm_EXART_EXCEL.Checked Then
                    PutItemID(vorgaben, "EXART_EXCEL", "T")
                Else
                    PutItemID(vorgaben, "EXART_EXCEL", "F")
                End If
                If tsm_EXART_PDF.Checked Then
                    PutItemID(vorgaben, "EXART_PDF", "T")
                Else
                    PutItemID(vorgaben, "EXART_PDF", "F")
                End If
                ' row is the DataRow loaded above, so Update sends it as an UPDATE of that same
                ' record. PROGRAMM and BENUTZER are written back with the values it was selected
                ' by.
                row("DRVOR") = vorgaben
                row("PROGRAMM") = Me.Name
                row("BENUTZER") = AppVar.BENUTZER
                daKAVOR.Update(dtKAVOR)
            Catch ex As Exception
                ' Builds the ASK dialog text as key/value pairs: T0 to T5 hold text lines, B0 to
                ' B5 hold button captions, plus a BI flag. DollarStatus is reset to 0 before ASK
                ' is shown.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The order matters. L_SETZE_VG reads and writes through cnnPGMKAIBS, so it must run before
    ''' that connection is closed.
    ''' </summary>
    Private Sub KABSP111_FormClosed(sender As Object, e As Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        F7.BackColor = F7Farbe
        Refresh()
        ' Blocks the UI thread for 100 ms so the colour painted by Refresh stays visible before it
        ' is reset.
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H

        L_SETZE_VG()

        Me.Dispose()
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()
    End Sub

    Private Sub KABSP111_Activated(sender As Object, e As EventArgs) Handles Me.Activated

    End Sub

    Private Sub KABSP111_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

    End Sub
    Private Sub KABSP111_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' StartMerker makes this run only on the first paint, once the grid is visible and can
        ' take focus; the first row is only activated when SPEIN has at least one row.
        If StartMerker Then
            SPEIN.Focus()
            If SPEIN.Rows.Count > 0 Then
                ' EnterEditMode acts on the active cell, so BIE has to be activated first.
                SPEIN.Rows(0).Cells("BIE").Activated = True
                SPEIN.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
            End If
            StartMerker = False

        End If

    End Sub

#Region "DN+KA"
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben
    Dim cnnPGMDBIBS As New Odbc.OdbcConnection

    Dim cnnPGMKAIBS As New Odbc.OdbcConnection

    ''' <summary>
    ''' KAVOR adapter and table, reused by L_SETZE_VG on every save.
    ''' </summary>
    Dim daKAVOR As New Odbc.OdbcDataAdapter
    Dim dtKAVOR As New DataTable
    Dim daKASFIT As New Odbc.OdbcDataAdapter
    Dim dtKASFIT As New DataTable
    Dim daKABPRO As New Odbc.OdbcDataAdapter
    Dim dtKABPRO As New DataTable
    Dim cbKABPRO As New Odbc.OdbcCommandBuilder
    Dim daKABPRI As New Odbc.OdbcDataAdapter
    Dim dtKABPRI As New DataTable
    Dim cbKABPRI As New Odbc.OdbcCommandBuilder
    Dim daKABPRZ As New Odbc.OdbcDataAdapter
    Dim dtKABPRZ As New DataTable
    Dim cbKABPRZ As New Odbc.OdbcCommandBuilder

#End Region

#Region "Drucken"
    Dim BAUAKTE_PROJEKT As String = ""
    Dim LLDRUCK As New DataSet
    Dim LLDesignerAufrufen As Boolean = False
    Dim DruckVorlage As String = ""

#End Region
    Dim a(12) As Integer


#Region "Bauakte"

#End Region


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub cnm218_Rechner_Click(sender As Object, e As EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub

    Private Sub cnm218_Editor_Click(sender As Object, e As EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub

    ''' <summary>
    ''' Hands the active row's BNR to the caller through DollarStatus and closes the form; an active
    ''' row is required. If the settings save during close fails, its error path sets DollarStatus
    ''' to 0 and replaces this value.
    ''' </summary>
    Private Sub F5_Click(sender As Object, e As EventArgs) Handles F5.Click
        DollarStatus = CInt(SPEIN.ActiveRow.Cells("BNR").Value)
        Me.Close()
    End Sub

    ''' <summary>
    ''' F7 flashes here and flashes again in FormClosed before the settings are saved.
    ''' </summary>
    Private Sub F7_Click(sender As Object, e As EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Refresh()
        System.Threading.Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Close()
    End Sub

    Private Sub tsm_ENDE_Click(sender As Object, e As EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub

    Private Sub tsb_CALC_Click(sender As Object, e As EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub

    ''' <summary>
    ''' Has no effect before the first paint. Otherwise it puts the form at 0,0 with a size of 1200
    ''' x 750 in normal state and saves these values straight away, so they are also the ones
    ''' restored next time.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0
        Me.Width = 1200
        Me.Height = 750
        Me.WindowState = FormWindowState.Normal
        ' SetDesktopBounds uses working-area coordinates, so 0,0 is the top-left of the usable
        ' desktop.
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' Shows the current position in the status bar on each move; nothing is stored until
    ''' L_SETZE_VG runs.
    ''' </summary>
    Private Sub KABSP111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim akt_x As Integer = Me.Location.X
        Dim akt_y As Integer = Me.Location.Y
        iBS_SetStatusText("X=" & akt_x & " Y=" & akt_y)

    End Sub

    ''' <summary>
    ''' If the item reads unchecked when this runs, it is checked again and the menus reopen without
    ''' calling L_ANZ, so clicking cannot leave the group with nothing selected. Otherwise the other
    ''' four sizes are cleared, L_ANZ is called, and the menus reopen so the user can keep choosing.
    ''' </summary>
    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, for size 9.
    ''' </summary>
    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_ANZ()

        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern, for size 10.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, for size 11.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern, for size 12.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_ANZ()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Updates the export caption on hover to match the checked formats; if neither format is
    ''' checked, the caption stays as it was.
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
    ''' Whichever formats are chosen, the click goes through L_EXCEL.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub

End Class
