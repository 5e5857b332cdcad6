' Adds menu and function-key actions to the KASTL030 form. One menu action finds KASEKT records
' whose correction factor KOF is zero or empty. It can set them to 1 through the shared data
' adapter, and it writes each affected record to a text protocol. Another action walks every row
' of the TLANZ grid, loading and saving each entry in turn while letting the UI interrupt the run.
' Both actions collect protocol lines in the shared dtPROTO table, write them to the same per-user
' file in TMPDIR and open that file in Notepad. F11 prepares a print panel filled from the grid
' and the installed printers, other handlers move focus between its fields and color the active
' one, and every question goes through ASK, which uses BAR_Global.ASKText and leaves the answer in
' BAR_Global.DollarStatus.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.Runtime.InteropServices
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports combit.ListLabel27.Preview
Imports GL

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Reads the matching KASEKT rows over the ODBC connection and asks whether to set them to 1 or
    ''' only list them. It then logs each row and, if chosen, saves the new value row by row.
    ''' </summary>
    Private Sub tsm_KOF_Click(sender As Object, e As EventArgs) Handles tsm_KOF.Click
        ' A fresh single-column table per run, so the protocol holds only this run's lines.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        Dim cmd As New Odbc.OdbcCommand
        cmd.Parameters.Clear()
        cmd.Connection = cnnPGMKAIBS
        ' NULL is selected as well because the loop below treats a missing factor like zero;
        ' ordering by NUMMER then EKT fixes the order of the protocol lines.
        cmd.CommandText = "SELECT * FROM KASEKT WHERE (KOF = 0 OR KOF IS NULL) ORDER BY NUMMER ASC, EKT ASC"
        cmd.CommandType = CommandType.Text
        daKASEKT.SelectCommand = cmd
        dtKASEKT = New DataTable

        ' Fill returns the number of rows loaded; zero means nothing to normalize, so the user
        ' only gets an OK notice and no file is written.
        If daKASEKT.Fill(dtKASEKT) = 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Keine Korrekturfaktoren mit dem Wert '0' gefunden!")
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
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
            BAR_Global.DollarStatus = 0
            ASK()
            Exit Sub
        End If

        BAR_Global.ASKText = ""
        ' The found count goes into the prompt text, e.g. 12 loaded rows gives a message naming
        ' '12'.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & dtKASEKT.Rows.Count & "' EKT's mit Korrekturfaktor '0' gefunden!")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        ' Three answer buttons: the code below treats status 1 as set-and-log, 3 as cancel, and
        ' any other value as log only.
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK, auf '1' setzen und protokollieren")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "OK, nur protokollieren")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "Abbruch")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0
        ASK()
        ' Cancel returns before any row is changed or any file is written.
        If BAR_Global.DollarStatus = 3 Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        'Protokolleinträge bestimmen
        L_PB_ANZ("EIN", dtKASEKT.Rows.Count)
        ' One progress step per loaded row, matching the count passed to L_PB_ANZ just above.
        For a = 0 To dtKASEKT.Rows.Count - 1
            'Fortschrittsbalken
            UPB.PerformStep()
            ' Re-checks each row after conversion by iBSDec and iBSStr; either a zero value or an
            ' empty text qualifies.
            If iBSDec(dtKASEKT.Rows(a).Item("KOF")) = 0 _
            Or iBSStr(dtKASEKT.Rows(a).Item("KOF")).Trim = "" Then
                drPROTO = dtPROTO.NewRow
                If BAR_Global.DollarStatus = 1 Then
                    drPROTO("TEXT") = iBSStr(dtKASEKT.Rows(a).Item("NUMMER")).Trim & " / EKT=" & dtKASEKT.Rows(a).Item("EKT") & ": Korrekturfaktor --> 1"
                    ' Changing the cell marks only this row as modified, so the Update that
                    ' follows sends just this change through the adapter.
                    dtKASEKT.Rows(a).Item("KOF") = 1
                    Try
                        ' Updating inside the loop saves each row as soon as it changes, so rows
                        ' handled before a failure stay saved.
                        daKASEKT.Update(dtKASEKT)
                    Catch ex As Exception
                        Dim aliste As New System.Diagnostics.StackTrace
                        Dim astack As System.Exception = ex
                        Dim fm As New Fehlermeldung(aliste, astack, False)
                        ' Stops at the first failed save; that row's protocol line is never added
                        ' because Rows.Add comes after this block, while the cursor reset,
                        ' progress hiding and file output below still run.
                        Exit For
                    End Try
                Else
                    ' Log-only answer: the stored value stays unchanged and the line reports it as
                    ' 0.
                    drPROTO("TEXT") = iBSStr(dtKASEKT.Rows(a).Item("NUMMER")).Trim & " / EKT=" & dtKASEKT.Rows(a).Item("EKT") & ": Korrekturfaktor = 0"
                End If
                dtPROTO.Rows.Add(drPROTO)
            End If
        Next

        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

        'DRUCKPROTOKOLL
        Dim oFile As System.IO.StreamWriter
        ' Same file name as the recalculation protocol, per user in TMPDIR; CreateText replaces
        ' any earlier file, so only the latest protocol remains.
        Dim sPfadDatei As String = TMPDIR & "\030_" & BENUTZER & ".txt"
        oFile = System.IO.File.CreateText(sPfadDatei)
        oFile.Write("Protokoll KOF Normierung: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf)
        For Each drPROTO As DataRow In dtPROTO.Rows
            oFile.Write(drPROTO("TEXT") & vbCrLf)
        Next
        oFile.Close()
        ' Opens the written file in Notepad; the method does not wait for it to close.
        Process.Start("notepad.exe", sPfadDatei)

    End Sub

    ''' <summary>
    ''' After confirmation, shows and saves every TLANZ grid row in turn by setting H_NUMMER and
    ''' calling L_ANZ and L_SPEICHERN_TL. It then restores the earlier entry and writes a protocol
    ''' if notices were counted.
    ''' </summary>
    Private Sub tsm_NR_Click(sender As Object, e As EventArgs) Handles tsm_NR.Click
        BAR_Global.ASKText = ""
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Sollen alle Teilleistungen neu berechnet werden?")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "Hinweis: Sinnvoll bei Änderung der Stammkostenarten!")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0
        ASK()
        ' Status 1 is OK; any higher value cancels before any state is changed.
        If BAR_Global.DollarStatus > 1 Then
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor

        F7.Text = "F7:Abbruch"
        ' DruckenAktiv acts as the run flag; the loop checks it after each row and treats False as
        ' a user interruption.
        DruckenAktiv = True
        ' AnzahlHinweise and dtPROTO are reset here and only read afterwards, so the routines
        ' called in the loop are what fill them.
        AnzahlHinweise = 0

        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        ' Keeps the number shown before the run so it can be put back after the loop.
        Dim aNUMMER As String = H_NUMMER.Value
        Try
            For Each PROTO As Infragistics.Win.UltraWinGrid.UltraGridRow In TLANZ.Rows
                ' H_NUMMER selects the grid row's entry; L_ANZ runs for it before L_SPEICHERN_TL
                ' saves.
                H_NUMMER.Value = iBSStr(PROTO.Cells("TNR").Value).Trim
                L_ANZ()

                L_SPEICHERN_TL()

                ' Lets pending UI events run between rows, so the form stays responsive and a
                ' handler that clears DruckenAktiv takes effect before the check below.
                Application.DoEvents()

                If DruckenAktiv = False Then
                    BAR_Global.ASKText = ""
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Der Vorgang wurde vom Benutzer abgebrochen!")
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
                    GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                    BAR_Global.DollarStatus = 0
                    ASK()
                    ' Status 1 ends the run early and resets the controls; any other status
                    ' continues with DruckenAktiv still False, so the question returns after the
                    ' next row.
                    If BAR_Global.DollarStatus = 1 Then
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            ' A failure reports the error and leaves at once, skipping the restore and protocol
            ' steps below.
            Dim aliste As New System.Diagnostics.StackTrace
            Dim astack As System.Exception = ex
            Dim fm As New Fehlermeldung(aliste, astack, False)
            Exit Sub
        Finally
        End Try
        ' Putting back the saved number and calling L_ANZ shows the same entry as before the run.
        H_NUMMER.Value = aNUMMER
        L_ANZ()
        iBS_SetStatusText("")
        Refresh()

        F7.Text = "F7: Abbruch"
        DruckenAktiv = False
        Cursor.Current = Cursors.Arrow

        ' L_HOLE_TL runs once, after every row has been processed.
        L_HOLE_TL()
        iBS_SetStatusText("")
        Refresh()

        ' The protocol is written only when notices were counted, e.g. 3 gives a message naming 3
        ' entries, followed by the file.
        If AnzahlHinweise > 0 Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Bei '" & AnzahlHinweise & "' Teilleistung(en) wurden Fehler und/oder Hinweise protokolliert!")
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
            ASK()

            'DRUCKPROTOKOLL
            Dim oFile As System.IO.StreamWriter
            ' Writes to the same file as the correction-factor protocol, replacing it.
            Dim sPfadDatei As String = TMPDIR & "\030_" & BENUTZER & ".txt"
            oFile = System.IO.File.CreateText(sPfadDatei)
            oFile.Write("Druckprotokoll: " & Date.Now & " von: " & BENUTZERNAME & vbCrLf)
            For Each drPROTO As DataRow In dtPROTO.Rows
                oFile.Write(drPROTO("TEXT") & vbCrLf)
            Next
            oFile.Close()
            Process.Start("notepad.exe", sPfadDatei)
        End If

    End Sub

    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_DRUCKEN()
    End Sub

    ''' <summary>
    ''' Disables the other function keys while enabling F8 and slides PANEL_VOR in. It then presets
    ''' the options and the range from the grid and fills the printer list.
    ''' </summary>
    Private Sub L_DRUCKEN()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("")
        Refresh()

        F1.Enabled = False
        F2.Enabled = False
        F5.Enabled = False
        F6.Enabled = False
        F8.Enabled = True
        F11.Enabled = False
        F12.Enabled = False

        'Panel vor einschieben
        PANEL_VOR.Dock = DockStyle.None
        ' Undocked with width 0 so the loop below can grow it step by step.
        PANEL_VOR.Location = New Point(0, 0)
        PANEL_VOR.Width = 0
        PANEL_VOR.Height = EKANZ.Height
        PANEL_VOR.Visible = True
        ' Widths 0, 50, ... 700 give 15 steps; Refresh after each makes the growth visible before
        ' Dock Fill takes over the whole area.
        For a As Integer = 0 To 700 Step 50
            PANEL_VOR.Width = a
            Refresh()
        Next
        PANEL_VOR.Dock = DockStyle.Fill

        F7.Text = "F7: Abbruch"

        CB_EKT.Checked = True
        CB_MRA.Checked = True

        STL_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LB_VON.ForeColor = BAR_Global.FARBE_ANZ_V
        STL_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        STL_BIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        LB_BIS.ForeColor = BAR_Global.FARBE_ANZ_V
        STL_BIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' The range defaults to the first and last grid rows, so TLANZ must hold at least one row
        ' here; Rows(0) on an empty grid throws.
        STL_VON.Value = TLANZ.Rows(0).Cells("TNR").Value
        LB_VON.Text = TLANZ.Rows(0).Cells("BEZ").Value
        STL_BIS.Value = TLANZ.Rows(TLANZ.Rows.Count - 1).Cells("TNR").Value
        LB_BIS.Text = TLANZ.Rows(TLANZ.Rows.Count - 1).Cells("BEZ").Value

        'Vorhandene Drucker in Combo eintragen
        L_HOLE_DV()
        Dim sPrinter As String
        Dim printdoc As New Printing.PrintDocument
        Dim sDefault As String = printdoc.PrinterSettings.PrinterName
        ' sDefault is the system default printer, else the first installed one.
        For Each sPrinter In Printing.PrinterSettings.InstalledPrinters
            ' Printers are appended to any items DD_DRU already holds.
            DD_DRU.Items.Add(sPrinter)
            If sDefault = "" Then
                sDefault = sPrinter
            End If
        Next
        DD_DRU.ForeColor = BAR_Global.FARBE_ANZ_V
        DD_DRU.BackColor = BAR_Global.FARBE_ANZ_H
        ' The default is applied only while the combo text is still empty, so a printer already
        ' shown is kept.
        If DD_DRU.Text = "" Then
            DD_DRU.Text = sDefault
        End If

        STL_VON.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub STL_VON_Enter(sender As Object, e As EventArgs) Handles STL_VON.Enter
        iBS_SetStatusText("Drucken von Stammteilleistungsnummer")
        STL_VON.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        STL_VON.Appearance.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' Up and Down follow the field order STL_VON, STL_BIS, CB_EKT, CB_MRA and onward, and Return
    ''' acts like Down. Right, Left, PageDown, Home and End are matched but do nothing, and since
    ''' e.Handled is not set their default behavior remains.
    ''' </summary>
    Private Sub STL_VON_KeyDown(sender As Object, e As KeyEventArgs) Handles STL_VON.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                STL_VON.Focus()
            Case vbKeyDown
                STL_BIS.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                STL_BIS.Focus()
            ' Key value 127 clicks F7 in this field and in STL_BIS; the check boxes list the case
            ' without any action.
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Shows the description of the grid row whose trimmed TNR equals the entry. On a match it
    ''' fills LB_VON and leaves focus where the user moved it; with no match the label stays empty
    ''' and focus is sent to STL_BIS.
    ''' </summary>
    Private Sub STL_VON_Leave(sender As Object, e As EventArgs) Handles STL_VON.Leave
        iBS_SetStatusText("")
        STL_VON.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STL_VON.Appearance.BackColor = BAR_Global.FARBE_ANZ_H
        LB_VON.Text = ""

        For Each row In TLANZ.Rows
            If iBSStr(row.Cells("TNR").Value).Trim = STL_VON.Value Then
                LB_VON.Text = row.Cells("BEZ").Value
                Exit Sub
            End If
        Next
        STL_BIS.Focus()
    End Sub
    Private Sub STL_BIS_Enter(sender As Object, e As EventArgs) Handles STL_BIS.Enter
        iBS_SetStatusText("Drucken bis Stammteilleistungsnummer")
        STL_BIS.Appearance.ForeColor = BAR_Global.FARBE_AKT_V
        STL_BIS.Appearance.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub STL_BIS_KeyDown(sender As Object, e As KeyEventArgs) Handles STL_BIS.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                STL_VON.Focus()
            Case vbKeyDown
                CB_EKT.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_EKT.Focus()
            Case 127
                F7.PerformClick()
        End Select
    End Sub
    Private Sub STL_BIS_Leave(sender As Object, e As EventArgs) Handles STL_BIS.Leave
        LB_BIS.Text = ""

        ' Range check, e.g. VON 200 and BIS 100 shows a warning and puts focus back into STL_BIS;
        ' the exit skips the color reset, so the field keeps its active colors.
        If STL_VON.Value > STL_BIS.Value Then
            BAR_Global.ASKText = ""
            GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Die 'Von' Eingabe ist größer als die 'Bis' Eingabe!")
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
            GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")
            BAR_Global.DollarStatus = 0
            ASK()
            STL_BIS.Focus()
            Exit Sub
        End If

        iBS_SetStatusText("")
        STL_BIS.Appearance.ForeColor = BAR_Global.FARBE_ANZ_V
        STL_BIS.Appearance.BackColor = BAR_Global.FARBE_ANZ_H

        ' Same lookup as for STL_VON, but a missing match moves focus on to CB_EKT.
        For Each row In TLANZ.Rows
            If iBSStr(row.Cells("TNR").Value).Trim = STL_BIS.Value Then
                LB_BIS.Text = row.Cells("BEZ").Value
                Exit Sub
            End If
        Next
        CB_EKT.Focus()
    End Sub

    Private Sub CB_EKT_Enter(sender As Object, e As EventArgs) Handles CB_EKT.Enter
        iBS_SetStatusText("Aktiviert: Die Einzelkosten der Teilleistungen werden gedruckt.")
        CB_EKT.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    Private Sub CB_EKT_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_EKT.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                STL_BIS.Focus()
            Case vbKeyDown
                CB_MRA.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_MRA.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_EKT_Leave(sender As Object, e As EventArgs) Handles CB_EKT.Leave
        iBS_SetStatusText("")
        ' Restores an opaque light gray background (RGB 240, 240, 240) after the highlight set on
        ' Enter.
        CB_EKT.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter
        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' CB_PDF sits between CB_MRA and CB_DRD in the arrow and Return order.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_MRA.Focus()
            Case vbKeyDown
                CB_DRD.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_DRD.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave
        iBS_SetStatusText("")
        CB_PDF.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter
        iBS_SetStatusText("Aktiviert: Es wird wird auf den gewählten Drucker gedruckt.")
        CB_DRD.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
    ''' <summary>
    ''' CB_DRD leads on to CB_VOR, the last field in this order.
    ''' </summary>
    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown
        Select Case e.KeyValue
            Case vbKeyUp
                CB_PDF.Focus()
            Case vbKeyDown
                CB_VOR.Focus()
            Case vbKeyRight
            Case vbKeyLeft
            Case vbKeyPageDown
            Case vbKeyHome
            Case vbKeyEnd
            Case vbKeyReturn
                CB_VOR.Focus()
            Case 127
        End Select
    End Sub
    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave
        iBS_SetStatusText("")
        CB_DRD.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Highlights the preview option on entry, like the other check boxes.
    ''' </summary>
    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter
        iBS_SetStatusText("Aktiviert: Vorschau von List & Label.")
        CB_VOR.BackColor = BAR_Global.FARBE_AKT_H
    End Sub
End Class
