' Maintains project status records in table KASPST for one company (ST_FIRMA) and lists the
' projects in KABPRO that carry a given status. Pressing Enter or Tab in the number field H_NUMMER
' looks the status up; if it is missing, L_ANL_NEU creates it by copying an existing row,
' otherwise L_ANZ displays it. Focusing the description or a checkbox moves the form from ebene 1
' (input) to ebene 2 (editing), and L_SCHALTEN then locks navigation. Messages are built into the
' shared ASKText with DollarStatus reset to 0 before each ASK call. The CB_ checkboxes act as a
' group in which exactly one stays checked.
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared
Imports Infragistics.Win.UltraWinGrid.ExcelExport

Partial Friend Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Writes a text protocol of all projects of company PR_FIRMA whose status equals the trimmed
    ''' H_NUMMER value, then opens it in Notepad.
    ''' </summary>
    Private Sub L_PRO_PR()
        Dim dbCommand As OdbcCommand = New OdbcCommand
        dbCommand.Parameters.Clear()
        Dim i As Integer
        Try
            dbCommand.Connection = cnnPGMKAIBS
            ' ORDER BY NUMMER makes the protocol list projects in ascending project number order.
            dbCommand.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND STATUS = ? ORDER BY NUMMER ASC"
            dbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            dbCommand.Parameters.Add("STATUS", OdbcType.Char).Value = iBSStr(H_NUMMER.Value).Trim
            dbCommand.CommandType = CommandType.Text
            daKABPRO.SelectCommand = dbCommand
            dtKABPRO = New DataTable
            Try
                ' If the fill fails, the error is logged through Fehlermeldung and the method
                ' returns before any file is written.
                daKABPRO.Fill(dtKABPRO)
            Catch exp As Exception
                Dim st As New StackTrace()
                Dim lg As New Fehlermeldung(st, exp, False)
                Exit Sub
            End Try
            ' With no matching project, a one-button notice with icon "!" is shown, focus returns
            ' to the number field, and no file is written.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt mit dem Projektstatus '" + iBSStr(H_NUMMER.Value).Trim + "' gefunden!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                ASK()
                H_NUMMER.Focus()
                Exit Sub
            End If

            ' The progress bar is set up with the row count and UPB is stepped once per row;
            ' B_FONT stays hidden until the loop ends and L_PB_ANZ("AUS") runs.
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            B_FONT.Visible = False

            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))
            For i = 0 To dtKABPRO.Rows.Count - 1
                UPB.PerformStep()
                drPROTO = dtPROTO.NewRow
                ' Each protocol line is number and short name joined by " · ", e.g. NUMMER "4711 "
                ' and KUBEZ1 "Example" give "4711 · Example".
                drPROTO("TEXT") = iBSStr(dtKABPRO.Rows(i).Item("NUMMER")).Trim + " · " + iBSStr(dtKABPRO.Rows(i).Item("KUBEZ1")).Trim
                dtPROTO.Rows.Add(drPROTO)
            Next
            L_PB_ANZ("AUS", 0)
            B_FONT.Visible = True
        Catch exp As Exception
            Dim st As New StackTrace()
            Dim lg As New Fehlermeldung(st, exp, False)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
        ' The file sits in TMPDIR, is named per user, and is overwritten on each run; the header
        ' holds status number, description, current time and user name.
        Dim sFilePath As String = TMPDIR + "\Projektstati_" + AppVar.BENUTZER + ".txt"
        Dim oFS = File.CreateText(sFilePath)
        oFS.Write("Protokoll der Projekte mit Projektstatus: '" & H_NUMMER.Value & "' = '" & BEZEICHNUNG.Value & "' " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
        For Each drow As DataRow In dtPROTO.Rows
            oFS.Write(drow("TEXT") & vbCrLf)
        Next
        oFS.Close()
        System.Diagnostics.Process.Start("notepad.exe", sFilePath)

    End Sub
    ''' <summary>
    ''' Creates the status typed into H_NUMMER by copying the KASPST row of status letzte_st, then
    ''' adds it to the grid STANZ and selects it.
    ''' </summary>
    Public Sub L_ANL_NEU()
        Dim dbCommand As OdbcCommand = New OdbcCommand
        Try
            dbCommand.Connection = cnnPGMKAIBS
            dbCommand.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            dbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            dbCommand.Parameters.Add("STATUS", OdbcType.Char).Value = letzte_st
            dbCommand.CommandType = CommandType.Text
            daKASPST.SelectCommand = dbCommand
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
            ' If letzte_st has no row, L_ANL_0 appends a default status "0" row to the same
            ' dtKASPST, so Rows(0) below has a row to copy.
            If dtKASPST.Rows.Count = 0 Then
                L_ANL_0()
            End If
        Catch exp As Exception
            Dim st As New StackTrace()
            Dim lg As New Fehlermeldung(st, exp, False)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
        Dim V_drow = dtKASPST.Rows(0)
        Dim N_drow = dtKASPST.NewRow
        ' Every column, including FIRMA and all flag columns, is copied from the source row, so
        ' the new status inherits its settings.
        For Each Column As DataColumn In dtKASPST.Columns
            N_drow(Column.ColumnName) = V_drow(Column.ColumnName)
        Next
        Try
            N_drow("STATUS") = iBSStr(H_NUMMER.Value).Trim
            ' "????" is a placeholder description that the user replaces in BEZEICHNUNG.
            N_drow("BEZEICHNUNG") = "????"
            dtKASPST.Rows.Add(N_drow)
            Try
                ' If writing the new row fails, the method returns silently, before the grid is
                ' touched.
                daKASPST.Update(dtKASPST)
            Catch exp As Exception
                Exit Sub
            End Try
        Catch exp As Exception
            Dim st As New StackTrace()
            Dim lg As New Fehlermeldung(st, exp, False)
            Exit Sub
        Finally
        End Try

        ' The grid source dtPST gets the new status and placeholder as its two columns; STANZ is
        ' rebound and L_ANZ refreshes the display.
        dtPST.Rows.Add(iBSStr(H_NUMMER.Value).Trim, "????")
        STANZ.DataSource = dtPST
        L_ANZ()
        For Each row As UltraGridRow In STANZ.Rows
            ' Activates the grid row whose SNR equals the entered number and deactivates the rows
            ' before it; the loop stops at the first match.
            If iBSStr(row.Cells("SNR").Value) = H_NUMMER.Value Then
                row.Activated = True
                Exit For
            Else
                row.Activated = False
            End If
        Next
        StartMerker = False
        H_NUMMER.Focus()
    End Sub
    ''' <summary>
    ''' Appends a status "0" row with placeholder description for ST_FIRMA to dtKASPST and tries to
    ''' save it; a failed save is ignored and the row stays in the table.
    ''' </summary>
    Public Sub L_ANL_0()
        Dim N_drow = dtKASPST.NewRow
        Try
            N_drow("FIRMA") = ST_FIRMA
            N_drow("STATUS") = "0"
            N_drow("BEZEICHNUNG") = "????"
            dtKASPST.Rows.Add(N_drow)
            Try
                daKASPST.Update(dtKASPST)
            Catch exp As Exception
            End Try
        Catch exp As Exception
            Dim st As New StackTrace()
            Dim lg As New Fehlermeldung(st, exp, False)
            Exit Sub
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the status shown in H_NUMMER after confirmation, but only when projekte_mit_status
    ''' is zero; otherwise a warning with icon "W" names the count of projects still using it.
    ''' </summary>
    Private Sub L_LOESCHEN()
        ASKText = ""
        If projekte_mit_status > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Projektstatus kann nicht gelöscht werden.")
            PutItemID(ASKText, "T1", "Es existieren noch '" & projekte_mit_status & "' Projekte mit diesem Status!")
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
            PutItemID(ASKText, "BI", "W")
            DollarStatus = 0
            ASK()
        Else
            ' PR_LOE is taken before the dialog so the same value is shown, deleted and searched
            ' in the grid.
            Dim PR_LOE As String = H_NUMMER.Value
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll der Satz mit der Nummer")
            PutItemID(ASKText, "T1", "'" + PR_LOE + "'")
            PutItemID(ASKText, "T2", "gelöscht werden?")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "Abbrechen")
            PutItemID(ASKText, "B1", "Satz löschen")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            DollarStatus = 0
            ASK()

            ' A DollarStatus of 1 after the question ends the method without deleting.
            If DollarStatus = 1 Then Exit Sub
            Dim dbCommandPL As OdbcCommand = New OdbcCommand
            Try
                dbCommandPL.Connection = cnnPGMKAIBS
                dbCommandPL.Parameters.Clear()
                dbCommandPL.CommandText = "DELETE FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
                dbCommandPL.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
                dbCommandPL.Parameters.Add("STATUS", OdbcType.Char).Value = PR_LOE
                dbCommandPL.CommandType = CommandType.Text
                ' Zero affected rows is not treated as an error; only an exception shows the
                ' failure message and returns before the grid is changed.
                Dim lngAffectedRows = dbCommandPL.ExecuteNonQuery
                If lngAffectedRows = 0 Then
                    ' Kein Satz vorhanden, keine Fehlermeldung
                End If
            Catch exp As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Löschen fehlgeschlagen!")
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
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
                Exit Sub
            Finally
                If Not dbCommandPL Is Nothing Then
                    dbCommandPL.Dispose()
                End If
            End Try

            'Anzeigen des vorherigen Satzes
            F5.PerformClick()

            'Löschen im Grid
            For Each row As UltraGridRow In STANZ.Rows
                If iBSStr(row.Cells("SNR").Value).Trim = PR_LOE Then
                    ' Delete(False) removes the grid row without another confirmation prompt; only
                    ' the first row with matching trimmed SNR is removed.
                    row.Delete(False)
                    Exit For
                End If
            Next
            H_NUMMER.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Sets control availability for the current ebene: at 1 the number field, grid, search, Excel
    ''' and navigation keys are enabled and F7 reads "Ende"; at any other value L_ANZ runs, those
    ''' controls are disabled, F8 is enabled and F7 reads "Abbruch".
    ''' </summary>
    Private Sub L_SCHALTEN()
        'Schaltung nach Ebene (1=Einlesen )

        H_NUMMER.Enabled = True
        STANZ.Enabled = True
        If ebene = 1 Then    '-- Einlesebene
            F7.Text = "F7: Ende"
            F1.Enabled = True
            F5.Enabled = True
            F6.Enabled = True
            F8.Enabled = False
            F11.Enabled = True
            F12.Enabled = True
            STANZ.Show()
            SUEIN.Enabled = True
            B_SUCH.Enabled = True
            B_EXCEL.Enabled = True
            Exit Sub
        Else
            L_ANZ()
            STANZ.Enabled = False
            SUEIN.Enabled = False
            B_SUCH.Enabled = False
            B_EXCEL.Enabled = False
            F7.Text = "F7: Abbruch"
            H_NUMMER.Enabled = False
            F1.Enabled = False
            F5.Enabled = False
            F6.Enabled = False
            F7.Enabled = True
            F8.Enabled = True
            F11.Enabled = False
            F12.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Highlights the number field with the active colours, clears DollarStatus and shows the input
    ''' hint.
    ''' </summary>
    Private Sub H_NUMMER_Enter(sender As Object, e As EventArgs) Handles H_NUMMER.Enter
        DollarStatus = 0
        H_NUMMER.Appearance.ForeColor = FARBE_AKT_V
        H_NUMMER.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Neuanlage: Neuen Status eingeben, dann mit Enter auslösen.")
        Refresh()
    End Sub
    Private Sub H_NUMMER_KeyDown(sender As Object, e As KeyEventArgs) Handles H_NUMMER.KeyDown
        ' Key 27 (Escape) or 118 (F7) triggers F7; since neither is 13 or 9, the handler then ends
        ' through the navigation branch.
        If e.KeyValue = 27 Or e.KeyValue = 118 Then
            ' EXIT
            F7.PerformClick()
        End If
        ' Only Enter (13) and Tab (9) go on to the database lookup; any other key is handled by
        ' the navigation Select below and the handler returns.
        If e.KeyValue = 13 Or e.KeyValue = 9 Then
        Else
            Select Case e.KeyValue
                Case 38  ' Up
                    F5.PerformClick()
                    e.Handled = True
                    Exit Select
                Case 33  'Page Up
                    Dim i As Integer = 0
                    ' The counter runs from 0 to 5, so Page Up clicks F5 six times; Page Down
                    ' below clicks F6 six times the same way.
                    While i <= 5
                        F5.PerformClick()
                        i = i + 1
                    End While
                    e.Handled = True
                    Exit Select
                Case 40  ' Down
                    F6.PerformClick()
                    e.Handled = True
                    Exit Select
                Case 34  'Page Down
                    Dim i As Integer = 0
                    While i <= 5
                        F6.PerformClick()
                        i = i + 1
                    End While
                    e.Handled = True
                    Exit Select
            End Select
            Exit Sub
        End If
        Dim dbCommand As OdbcCommand = New OdbcCommand
        dbCommand.Parameters.Clear()
        Try
            dbCommand.Connection = cnnPGMKAIBS
            dbCommand.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            dbCommand.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            ' The untrimmed field value is used as the status parameter here.
            dbCommand.Parameters.Add("STATUS", OdbcType.Char).Value = H_NUMMER.Value
            dbCommand.CommandType = CommandType.Text
            daKASPST.SelectCommand = dbCommand
            dtKASPST = New DataTable
            dtKASPST.Clear()
            daKASPST.Fill(dtKASPST)
            ' A missing status is created by L_ANL_NEU; an existing one is displayed by L_ANZ.
            If dtKASPST.Rows.Count = 0 Then
                L_ANL_NEU()
            Else
                L_ANZ()
            End If
        Catch exp As Exception
            Dim st As New StackTrace()
            Dim lg As New Fehlermeldung(st, exp, False)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try
        ' Moving focus to BEZEICHNUNG raises its Enter handler, which switches to ebene 2 when
        ' still at 1.
        BEZEICHNUNG.Focus()
    End Sub
    Private Sub H_NUMMER_Leave(sender As Object, e As EventArgs) Handles H_NUMMER.Leave
        H_NUMMER.Appearance.ForeColor = FARBE_WIF_V
        H_NUMMER.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' The first entry into the description switches from ebene 1 to 2 and calls L_SCHALTEN once;
    ''' later entries find ebene already 2.
    ''' </summary>
    Private Sub BEZEICHNUNG_Enter(sender As Object, e As EventArgs) Handles BEZEICHNUNG.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        AKT_FELD = "BEZEICHNUNG"
        BEZEICHNUNG.Appearance.ForeColor = FARBE_AKT_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Down and Enter move to CB_A, Up keeps focus here, and key value 127 triggers F7; the other
    ''' listed keys do nothing.
    ''' </summary>
    Private Sub BEZEICHNUNG_KeyDown(sender As Object, e As KeyEventArgs) Handles BEZEICHNUNG.KeyDown
        Select Case e.KeyValue
            Case 38  ' Up
                BEZEICHNUNG.Focus()
            Case 40  ' Down
                CB_A.Focus()
            Case 39  ' Right
            Case 37  ' Left
            Case 34  'Page Down
            Case 36  'Pos 1
            Case 13  ' Enter
                CB_A.Focus()
            Case 127    ' Delete
                F7.PerformClick()
            Case 35  ' End
        End Select
    End Sub
    ''' <summary>
    ''' Restores the display colours and clears the status text when the description loses focus.
    ''' </summary>
    Private Sub BEZEICHNUNG_Leave(sender As Object, e As EventArgs) Handles BEZEICHNUNG.Leave
        BEZEICHNUNG.Appearance.ForeColor = FARBE_ANZ_V
        BEZEICHNUNG.Appearance.BackColor = FARBE_ANZ_H
        iBS_SetStatusText("")
        Refresh()
    End Sub
    ''' <summary>
    ''' Keeps CB_A exclusive: checking it clears the other seven boxes, and a click that unchecks it
    ''' sets it back, so one box stays checked. E.g. with CB_K checked, clicking CB_A leaves only
    ''' CB_A checked.
    ''' </summary>
    Private Sub CB_A_click(sender As Object, e As EventArgs) Handles CB_A.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        If CB_A.Checked Then
            CB_K.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False

        Else
            CB_A.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Switches to ebene 2 if needed, explains the setting in the status bar and highlights the box
    ''' until Leave restores the light grey background.
    ''' </summary>
    Private Sub CB_A_Enter(sender As Object, e As EventArgs) Handles CB_A.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        iBS_SetStatusText("Aktiviert: Die Faktura EP's der Positionen dieses Projektes sind (bei der Angebotsschreibung bzw. Nachrechnung) gegen Überschreiben mit dem kalkulierten- oder Ziel-EP geschützt!")
        Refresh()
        AKT_FELD = "CB_A"
        CB_A.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up returns to BEZEICHNUNG, Down and Enter move to CB_K, key value 127 triggers F7.
    ''' </summary>
    Private Sub CB_A_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_A.KeyDown
        Select Case e.KeyValue
            Case 38  ' Up
                BEZEICHNUNG.Focus()
            Case 40  ' Down
                CB_K.Focus()
            Case 39  ' Right
            Case 37  ' Left
            Case 34  'Page Down
            Case 36  ' Pos 1
            Case 13  ' Enter
                CB_K.Focus()
            Case 127    ' Delete
                F7.PerformClick()
            Case 35  ' End
        End Select
    End Sub
    ''' <summary>
    ''' Clears the hint and resets the background to the fixed light grey used for unfocused boxes.
    ''' </summary>
    Private Sub CB_A_Leave(sender As Object, e As EventArgs) Handles CB_A.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_A.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule as CB_A_click: checking CB_K clears the others and unchecking it
    ''' is reverted.
    ''' </summary>
    Private Sub CB_K_click(sender As Object, e As EventArgs) Handles CB_K.Click
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        If CB_K.Checked Then
            CB_A.Checked = False
            CB_E.Checked = False
            CB_J.Checked = False
            CB_P.Checked = False
            CB_G.Checked = False
            CB_S.Checked = False
            CB_O.Checked = False
        Else
            CB_K.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Switches to ebene 2 if needed and shows the hint for this status option while the box is
    ''' highlighted.
    ''' </summary>
    Private Sub CB_K_Enter(sender As Object, e As EventArgs) Handles CB_K.Enter
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If
        iBS_SetStatusText("Das Projekt befindet sich in der Kalkulationsphase.")
        Refresh()
        AKT_FELD = "CB_K"
        CB_K.BackColor = FARBE_AKT_H

    End Sub
    ''' <summary>
    ''' Up moves to CB_A, Down and Enter to CB_E, key value 127 triggers F7.
    ''' </summary>
    Private Sub CB_K_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_K.KeyDown
        Select Case e.KeyValue
            Case 38  ' Up
                CB_A.Focus()
            Case 40  ' Down
                CB_E.Focus()
            Case 39  ' Right
            Case 37  ' Left
            Case 34  'Page Down
            Case 36  ' Pos 1
            Case 13  ' Enter
                CB_E.Focus()
            Case 127    ' Delete
                F7.PerformClick()
            Case 35  ' End
        End Select
    End Sub
    ''' <summary>
    ''' Clears the hint and restores the light grey background when CB_K loses focus.
    ''' </summary>
    Private Sub CB_K_Leave(sender As Object, e As EventArgs) Handles CB_K.Leave
        iBS_SetStatusText("")
        Refresh()
        CB_K.BackColor = Color.FromArgb(255, 240, 240, 240)
    End Sub

End Class
