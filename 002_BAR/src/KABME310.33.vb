' Handles data entry for one measurement sheet of a project in the KABMEK table: leaving BLATT
' pads and checks the sheet number, then either selects the existing sheet in the BLANZ grid or
' offers to create it through an ASK dialog. Creating a sheet goes through the BLATT_T01 text box,
' whose Leave handler updates or inserts the KABMEK row and can start a timed export through
' ExportBlatt. The handlers share the form's DollarStatus, which ASK sets from the chosen button,
' along with dtKABMEK and daKABMEK. The KOM_9 handlers pass page keys to F5/F6 and keep each new
' comment in the combo's list.
Imports System.Windows.Forms
Imports GL
Imports GL.User
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports System.Threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Documents.Excel
Imports combit.ListLabel

Partial Class KABME310
    Inherits iBSForm

    Private Sub BLATT_Leave(sender As Object, e As EventArgs) Handles BLATT.Leave
        Dim cmdAnzWRKM As Odbc.OdbcCommand, i As Integer

        ' A value of 2 left by the "new sheet number" branch below, which refocuses BLATT, makes
        ' the next Leave skip all checks once and reset the flag.
        If DollarStatus = 2 Then DollarStatus = 0 : Exit Sub

        ' Any exception from passing the sheet text to X_KABEX310 is swallowed, so the checks
        ' below still run.
        If Not X_KABEX310 Is Nothing Then
            Try
                X_KABEX310.BLATT_UEB(BLATT.Text)
            Catch ex As Exception
            End Try
        End If

        If BglA Then
            BLATT.ForeColor = FARBE_AKT_V
            BLATT.Appearance.BackColor = Color.PeachPuff
        Else
            BLATT.ForeColor = FARBE_AKT_V
            BLATT.Appearance.BackColor = Color.LightGreen
        End If

        iBS_SetStatusText("")
        If StartMerker Or BLATT.Value = "" Then
            Exit Sub
        End If

        ' Left-pads with zeros up to the length in tst_LBNR, e.g. i = 3 turns "7" into "007"; a
        ' value already that long is left as is.
        If tst_LBNR.Text <> "" Then
            i = iBSInt(tst_LBNR.Text)
            Do Until BLATT.TextLength >= i
                BLATT.Value = "0" & BLATT.Value
            Loop
        End If

        ' With BglA the number is padded to at least four digits, e.g. "12" becomes "0012", before
        ' L_ADR_BGLA runs.
        If BglA Then
            Do Until BLATT.TextLength >= 4
                BLATT.Value = "0" & BLATT.Value
            Loop
            L_ADR_BGLA()
        End If

        ' Only one character can reach this point, which is possible when tst_LBNR is empty and
        ' BglA is off; after the message one zero is added ("5" becomes "05") and focus stays on
        ' BLATT.
        If BLATT.TextLength < 2 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Stellenanzahl der Blattnummer muß mindestens '2' [01, 02...] sein!")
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
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            BLATT.Value = "0" & BLATT.Value
            BLATT.Focus()
            Exit Sub
        End If

        ' Looks up the trimmed sheet number for the current company and project; this query also
        ' fills dtKABMEK, whose rows decide the branch below.
        cmdAnzWRKM = New Odbc.OdbcCommand
        cmdAnzWRKM.Parameters.Clear()
        Try
            cmdAnzWRKM.Connection = cnnPGMKAIBS
            cmdAnzWRKM.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdAnzWRKM.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdAnzWRKM.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdAnzWRKM.Parameters.Add("BLATT", Data.Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
            cmdAnzWRKM.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdAnzWRKM
            dtKABMEK = New DataTable
            dtKABMEK.Clear()
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count > 0 Then
                ' All rows are cleared first so that only the row whose BNR equals the sheet
                ' number stays active and selected.
                For Each ugrZEILE As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
                    ugrZEILE.Activated = False
                    ugrZEILE.Selected = False
                Next
                For Each ugrZEILE As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
                    If iBSStr(ugrZEILE.Cells("BNR").Value).Trim = iBSStr(BLATT.Value).Trim Then
                        ugrZEILE.Activated = True
                        ugrZEILE.Selected = True
                        Exit For
                    End If
                Next
                ' The sheet exists: L_HOLE_BP runs and the method ends without the "not found"
                ' dialog.
                L_HOLE_BP()
                Exit Sub
            End If
        Catch ex As Exception
            ' On a query error the dialog is not shown; the message is raised and the method ends.
            Dim EX1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdAnzWRKM Is Nothing Then cmdAnzWRKM.Dispose()
        End Try

        ASKText = ""
        PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & BLATT.Value & "' ist noch nicht vorhanden.")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "Anlegen")
        PutItemID(ASKText, "B1", "Neue Blattnummer eingeben")
        PutItemID(ASKText, "B2", "Blattverwaltung")
        PutItemID(ASKText, "B3", "Programmende")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' 2 returns to BLATT (see the check at the top), 3 opens the sheet manager, 4 ends the
        ' program; any other value falls through to entering the text of a new sheet.
        Select Case DollarStatus
            Case 2
                BLATT.Focus()
                Exit Sub
            Case 3
                Dim WerdeKabBl310 As New KABBL310
                WerdeKabBl310.ShowInTaskbar = False
                Try
                    ' The form stays disabled while KABBL310 is shown modally and is re-enabled in
                    ' Finally even if the dialog throws; L_HOLE_BL then reloads the sheets.
                    Enabled = False
                    WerdeKabBl310.ShowDialog()
                    WerdeKabBl310.Dispose()
                Catch ex As Exception
                Finally
                    Enabled = True
                End Try
                L_HOLE_BL()
                Exit Sub
            Case 4
                ' F7 flashes briefly for visual feedback before the form closes.
                F7.BackColor = F7Farbe
                Refresh()
                Thread.Sleep(100)
                F7.BackColor = F7_FARBE_H

                Me.Close()
                Exit Sub
        End Select

        ' The new sheet is only written when BLATT_T01 loses focus, in BLATT_T01_Leave.
        BLATT_T01.Visible = True
        BLATT_T01.Focus()

    End Sub

    Private Sub BLATT_T01_Enter(sender As Object, e As EventArgs) Handles BLATT_T01.Enter
        ' Placed one row height (MEANZ_ZH) below BLATT and as wide as TERM.
        BLATT_T01.Location = New Point(BLATT.Location.X, BLATT.Location.Y + MEANZ_ZH)
        BLATT_T01.Width = TERM.Width
        iBS_SetStatusText("Text des Aufmaßblattes")
    End Sub

    Private Sub BLATT_T01_KeyDown(sender As Object, e As KeyEventArgs) Handles BLATT_T01.KeyDown
        Select Case e.KeyValue
            Case 38             'UP
                BLATT_T01.Focus()
                Exit Sub
            Case 40             'DOWN
                BLATT_T01.Focus()
                Exit Sub
            Case 39             'RIGHT
                Exit Sub
            Case 37             'Left
                Exit Sub
            Case 34             'Page Down
                Exit Sub
            Case 36             'Pos 1
                Exit Sub
            Case 35             'Ende
                BLATT_T01.Focus()
                Exit Sub
            ' Tab and Enter both call L_AUF_MIT, which moves focus away and so triggers
            ' BLATT_T01_Leave to save the text.
            Case 9              'TAB
                L_AUF_MIT()
                Exit Sub
            Case 13             'Enter
                L_AUF_MIT()
                Exit Sub
            ' Key value 127 acts like a click on F7.
            Case 127
                F7.PerformClick()
                Exit Sub
        End Select
    End Sub

    Private Sub BLATT_T01_Leave(sender As Object, e As EventArgs) Handles BLATT_T01.Leave
        Dim cmdCheLBNR As New Odbc.OdbcCommand, dtrNeuBL As DataRow, BLL As String, i As Integer

        ' The box is hidden first, so the text is saved on every exit path, including errors.
        BLATT_T01.Visible = False
        iBS_SetStatusText("")

        Try

            cmdCheLBNR.Connection = cnnPGMKAIBS
            cmdCheLBNR.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
            cmdCheLBNR.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdCheLBNR.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdCheLBNR.Parameters.Add("BLATT", Data.Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
            cmdCheLBNR.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdCheLBNR
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            ' For an existing sheet only TEXT_01 is updated, both in the table and in the BLANZ
            ' row with the same BNR; no new row is created.
            If dtKABMEK.Rows.Count > 0 Then
                Try
                    cmdCheLBNR.Parameters.Clear()
                    cmdCheLBNR.CommandText = "UPDATE KABMEK SET TEXT_01 = ? WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                    cmdCheLBNR.Parameters.Add("TEXT_01", Data.Odbc.OdbcType.Char).Value = iBSStr(BLATT_T01.Value).Trim
                    cmdCheLBNR.Parameters.Add("FIRMA", Data.Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdCheLBNR.Parameters.Add("PROJEKT", Data.Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdCheLBNR.Parameters.Add("BLATT", Data.Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                    cmdCheLBNR.CommandType = CommandType.Text
                    cmdCheLBNR.ExecuteNonQuery()
                Catch ex As Exception
                    Dim EX1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                    Exit Sub
                Finally
                    If Not cmdCheLBNR Is Nothing Then cmdCheLBNR.Dispose()
                End Try
                For Each ugrZEILE As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
                    If iBSStr(ugrZEILE.Cells("BNR").Value) = iBSStr(BLATT.Value).Trim Then
                        ugrZEILE.Cells("TEX").Value = iBSStr(BLATT_T01.Value).Trim
                        Exit For
                    End If
                Next
                Exit Sub
            End If

        Catch ex As Exception
            Dim EX1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdCheLBNR Is Nothing Then cmdCheLBNR.Dispose()
        End Try

        ' dtKABMEK was filled by the SELECT above, so the new row has the same columns; it starts
        ' as an active "M" sheet dated today, with only FA_MENGE set to true.
        dtrNeuBL = dtKABMEK.NewRow
        Try

            dtrNeuBL("FIRMA") = PR_FIRMA
            dtrNeuBL("PROJEKT") = PROJEKT_NR
            dtrNeuBL("BLATT") = iBSStr(BLATT.Value).Trim
            dtrNeuBL("BLATT_ART") = "M"
            dtrNeuBL("AKTIV_KZ") = iBSDBBool(True)
            dtrNeuBL("TEXT_01") = BLATT_T01.Value
            dtrNeuBL("DATUM_ERF") = Date.Today
            dtrNeuBL("FA_MENGE") = iBSDBBool(True)
            dtrNeuBL("LV_MENGE") = iBSDBBool(False)
            dtrNeuBL("GS_MENGE") = iBSDBBool(False)
            dtrNeuBL("VA_MENGE") = iBSDBBool(False)
            dtrNeuBL("GL_MENGE") = iBSDBBool(False)
            dtrNeuBL("AU_MENGE") = iBSDBBool(False)

            Try
                ' The cost-unit part is the text before the first "·" in DD_KTR; errors here are
                ' ignored so the sheet is still saved without KTRA.
                If tsm_KTR.Checked And DD_KTR.Visible Then
                    Dim _KTRArr() As String = DD_KTR.Text.Split("·"c)
                    If iBSStr(_KTRArr(0)).Trim = "" Then
                        dtrNeuBL("KTRA") = ""
                    Else
                        dtrNeuBL("KTRA") = iBSStr(_KTRArr(0)).Trim
                    End If
                End If
            Catch ex As Exception
            End Try

            dtKABMEK.Rows.Add(dtrNeuBL)

            Try
                ' Update writes the added row through daKABMEK; on failure the method ends before
                ' the export and the grid reload.
                daKABMEK.Update(dtKABMEK)
            Catch ex As Exception
                Dim EX1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Exit Sub
            End Try

        Catch ex As Exception
            Dim EX1 As New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try

        If tsm_EXPORT_AUTO.Checked Then
            ' The first call sets up the PROTO log table; while an export is already active, the
            ' running BGW job is asked to cancel instead.
            If Not ExportAktiv Then
                ExportAktiv = True
                dtPROTO = New DataTable("PROTO")
                dtPROTO.Columns.Add("TEXT", GetType(String))
            Else
                'Stoppen
                BGW.WorkerSupportsCancellation = True
                BGW.CancelAsync()
            End If
            ' The interval is in milliseconds: 900000 is 15 minutes and 1800000 is 30 minutes. If
            ' neither option is checked, i stays 0 and the timer calls ExportBlatt once at once on
            ' a thread-pool thread.
            i = 0
            If tsm_EXPORT_AUTO_15.Checked Then
                i = 900000
            ElseIf tsm_EXPORT_AUTO_30.Checked Then
                i = 1800000
            End If
            ' The old timer is disposed first so only one export timer is ever running.
            If Not EXPORT_TIMER Is Nothing Then EXPORT_TIMER.Dispose()
            EXPORT_TIMER = New System.Threading.Timer(New TimerCallback(AddressOf ExportBlatt), "", i, i)
        End If


        ' The trimmed number is kept in BLL and written back to BLATT after L_HOLE_BL and
        ' L_AUF_MIT have run.
        BLL = iBSStr(BLATT.Value).Trim
        L_HOLE_BL()
        ' Rows before the match are deactivated while the loop walks them; the matching row is
        ' activated and the loop stops there.
        For Each ugrZEILE As Infragistics.Win.UltraWinGrid.UltraGridRow In BLANZ.Rows
            If iBSStr(ugrZEILE.Cells("BNR").Value) = BLL Then
                ugrZEILE.Activated = True
                ugrZEILE.Selected = True
                Exit For
            End If
            ugrZEILE.Activated = False
            ugrZEILE.Selected = False
        Next
        L_AUF_MIT()
        BLATT.Value = BLL

        ' Except for "LVM", BglA numbers are padded to four digits and the address becomes that
        ' number plus "A0", e.g. "7" gives "0007" and "0007A0".
        If BLATT.Value <> "LVM" Then
            If BglA Then
                If BLATT.TextLength = 1 Then
                    BLATT.Value = "000" & BLATT.Value
                ElseIf BLATT.TextLength = 2 Then
                    BLATT.Value = "00" & BLATT.Value
                ElseIf BLATT.TextLength = 3 Then
                    BLATT.Value = "0" & BLATT.Value
                End If
                ADRESSE.Value = BLATT.Value & "A0"
            End If
        End If
    End Sub

    Private Sub BLATT_T01_TextChanged(sender As Object, e As EventArgs) Handles BLATT_T01.TextChanged
        ' KeineTrigger suppresses the hint while code changes the text.
        If KeineTrigger Then Exit Sub
        If BLATT_T01.Value = "" Then Exit Sub
        ' The hint counts down from 55, e.g. 20 typed characters leave 35.
        iBS_SetStatusText("Es können noch " & CStr(55 - BLATT_T01.TextLength) & _
            " Zeichen eingegeben werden [" & CStr(BLATT_T01.TextLength) & _
            " Zeichen bisher]. Wenn fertig: Mit Enter auslösen!")

    End Sub

    Private Sub KOM_9_Enter(sender As Object, e As EventArgs) Handles KOM_9.Enter

        ' While F7 shows "F7:Abbruch", only F8 is enabled; otherwise L_EIN_INI runs first.
        If F7.Text = "F7:Abbruch" Then
            F8.Enabled = True
        Else
            L_EIN_INI()
        End If
        KOM_9.ForeColor = FARBE_AKT_V
        KOM_9.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Kurzkommentar [Maximal 9 Stellen][+1,+2...=Benutzertext 1,2,...,9,0 aufrufen][Alt+↓=Kommentarliste anzeigen]")

    End Sub

    Private Sub KOM_9_KeyDown(sender As Object, e As KeyEventArgs) Handles KOM_9.KeyDown
        Select Case e.KeyValue
            Case 38             'UP
                Exit Sub
            Case 40             'DOWN
                Exit Sub
            Case 39             'RIGHT
                Exit Sub
            Case 37             'Left
                Exit Sub
            ' Page Down and Page Up flash and click F6 and F5, then put focus back on KOM_9.
            Case 34             'Page Down
                F6.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F6.PerformClick()
                F6.BackColor = F8_FARBE_H
                KOM_9.Focus()
                Exit Sub
            Case 33             'Page UP
                F5.BackColor = F8Farbe
                Refresh()
                Thread.Sleep(10)
                F5.PerformClick()
                F5.BackColor = F8_FARBE_H
                KOM_9.Focus()
                Exit Sub
            Case 36             'Pos 1
                Exit Sub
            Case 35             'Ende
                Exit Sub
            Case 13             'Enter
                ' Enter goes to E01 only when CB_FOWI is checked and E01 is visible; otherwise it
                ' goes to FAKTOR.
                If CB_FOWI.Checked And E01.Visible Then
                    E01.Focus()
                    Exit Sub
                Else
                    FAKTOR.Focus()
                    Exit Sub
                End If
            Case 127
                Exit Sub
        End Select
    End Sub

    Private Sub KOM_9_Leave(sender As Object, e As EventArgs) Handles KOM_9.Leave
        Dim MitAuf As String
        Dim blVorhanden As Boolean

        ' While StartMerker is set, neither the colours nor the list are touched.
        If StartMerker Then Exit Sub

        KOM_9.ForeColor = FARBE_ANZ_V
        KOM_9.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")

        MitAuf = CStr(KOM_9.Value)
        blVorhanden = False
        ' The comparison is an exact string match, so the same text in different case is added
        ' again.
        For iLauf As Integer = 0 To KOM_9.Items.Count - 1
            If KOM_9.Items.All(iLauf).ToString = MitAuf Then blVorhanden = True : Exit For
        Next iLauf
        If Not blVorhanden Then KOM_9.Items.Add(MitAuf)
    End Sub

End Class
