' Exports one Aufmaß sheet of the current project to a text file, one line per database row, and
' also holds smaller form handlers. The export reads the sheet header from KABMEK and its entries
' from KABMED over the shared ODBC connection cnnPGMKAIBS. Each row is written as key/value items
' built with PutItemID, and the record count is reported either in the dtPROTO protocol table
' (when tsm_EXPORT_AUTO is checked) or in an ASK dialog. ExportBlatt starts BGW, whose DoWork
' handler hands control back to the UI thread and fires tsm_EXPORT, so automatic and manual
' exports run the same code. Every ASK notice is built in the same order: clear ASKText, fill text
' slots T0–T5, buttons B0–B5 and icon code BI, reset DollarStatus to 0, then call ASK.
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports System.IO
Imports System.ComponentModel
Imports GL

Partial Friend Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Verbindung zur Datenbank

    'Datenadapter

    Public Sub ExportBlatt(_obj As Object)
        ' Exceptions from starting the worker are caught and dropped, including the one
        ' RunWorkerAsync throws while BGW is still busy, so a second call during a running export
        ' has no effect.
        Try

            BGW.RunWorkerAsync()
        Catch ex As Exception
        End Try

    End Sub


    Private Sub tsm_EXPORT_Click(sender As Object, e As EventArgs) Handles tsm_EXPORT.Click
        Dim KalkFile As String
        'Abfrage Exportverzeichnis

        ASKText = ""
        Dim strSAVE As String = ""

        ' L_HOLE_AR is expected to fill strSAVE with the export directory; an empty result stops
        ' the export before any file is touched.
        L_HOLE_AR(strSAVE)

        If strSAVE = "" Then Exit Sub

        ' In automatic mode the confirmation dialog is skipped and the export starts straight
        ' away.
        If tsm_EXPORT_AUTO.Checked = True Then
        Else
            PutItemID(ASKText, "T0", "Das Aufmaßblatt '" & iBSStr(BLATT.Value).Trim & "' wird nach '" & strSAVE & "' exportiert.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Dateiname: " & PROJEKT_NR & "_Blatt_" & iBSStr(BLATT.Value).Trim)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")

            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")

            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

            ' The export continues only when DollarStatus is 1 or less after ASK; any higher value
            ' ends it without creating a file.
            If DollarStatus > 1 Then Exit Sub
        End If

        ' No separator is inserted, so strSAVE must already end with one; with PROJEKT_NR "100"
        ' and BLATT " 7 ", the name becomes the directory followed by "100_Blatt_7", with no
        ' extension.
        KalkFile = strSAVE & PROJEKT_NR & "_Blatt_" & iBSStr(BLATT.Value).Trim

        Dim FIRMA As String = ""
        Dim FELD As String = ""
        Dim DATEN As String = ""
        Dim QUELLE As String = ""
        Dim NACHTRAG As String = ""
        Dim DATUM As String = ""
        Dim ARNUMMER As String = ""
        Dim exportZaehler As Integer = 0
        Dim Datensatzzaehler As Integer = 0

        Dim ABR_MENGE As Decimal = 0

        'existiert File bereits, dann löschen
        Dim fi As New FileInfo(KalkFile)
        Try
            ' The old file is removed first because the writer below opens it in append mode;
            ' without this step, a second export of the same sheet would add its lines after the
            ' old ones.
            If fi.Exists Then
                fi.Delete()            ' löschen wenn vorhanden
            End If
        Catch Ex As Exception
            ' A failed delete ends the export in both modes: automatic mode only records the
            ' message in dtPROTO, while manual mode shows it.
            If tsm_EXPORT_AUTO.Checked = True Then
                drPROTO = dtPROTO.NewRow                                        'neue Zeile
                drPROTO("TEXT") = "Fehler beim Löschen der vorhandenen Exportdatei: " & KalkFile
                dtPROTO.Rows.Add(drPROTO)
            Else
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Löschen der vorhandenen Exportdatei: " & KalkFile)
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
            End If
            Exit Sub
        End Try
        ' Because the old file was just removed, append mode starts an empty file; text is written
        ' with Encoding.Default.
        sw = New StreamWriter(KalkFile, True, System.Text.Encoding.Default)

        '=========================================================
        'erstmal den Blattkopf rausschreiben
        'lesen KABMEK
        '=========================================================
        Dim cmd_KABMEK As New Odbc.OdbcCommand

        Try
            With cmd_KABMEK
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                .CommandType = CommandType.Text
            End With

            daKABMEK.SelectCommand = cmd_KABMEK
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)
            ' A missing header is reported by dialog even in automatic mode, and the writer is
            ' closed, leaving the newly created, empty file in place.
            If dtKABMEK.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Das Blatt '" & iBSStr(BLATT.Value).Trim & "' ist nicht vorhanden!")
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
                sw.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            ' An exception here is passed to Fehlermeldung but does not end the export; the loops
            ' below then run over whatever dtKABMEK holds, which is an empty table if Fill itself
            ' failed.
            Dim st As New StackTrace(True)
            Dim frm As New Fehlermeldung(st, Ex)
        Finally
            If Not cmd_KABMEK Is Nothing Then
                cmd_KABMEK.Dispose()
            End If
        End Try


        If tsm_EXPORT_AUTO.Checked = False Then
            ' Status text and Refresh are used only in manual mode, so automatic runs leave the
            ' status bar untouched.
            iBS_SetStatusText("Exportieren Blattkopf aktiv...")
            Refresh()
        End If

        exportZaehler = 0

        'jetzt das Dataset durchfahren und in Zeile rausschreiben
        For ZZ As Integer = 0 To dtKABMEK.Rows.Count - 1
            Dim Zeile As String = ""
            ' Datensatzzaehler counts header and detail lines together, so a sheet with one header
            ' row and 20 entries reports 21 records.
            Datensatzzaehler += 1
            'jetzt die einzelnen Spalten anhängen
            Try
                ' Every column becomes one item of the line, in table column order; a column that
                ' raises an error is left out of the line without notice.
                For Each spalte As DataColumn In dtKABMEK.Columns
                    Try
                        FELD = spalte.ToString
                        If FELD = "FIRMA" Then
                            ' FIRMA is written under the key IBS_MEK:FIRMA, so header lines carry
                            ' a different key from detail lines, which use IBS_MED:FIRMA.
                            PutItemID(Zeile, "IBS_MEK:FIRMA", iBSStr(dtKABMEK.Rows(ZZ)(spalte)).Trim)
                        Else
                            DATEN = iBSStr(dtKABMEK.Rows(ZZ)(spalte)).Trim
                            ' Embedded CR/LF pairs become "|" so each record stays on one line of
                            ' the file; a lone CR or LF is not replaced.
                            DATEN = DATEN.Replace(vbCrLf, "|")
                            PutItemID(Zeile, FELD, DATEN)
                        End If
                    Catch Ex As Exception

                    End Try
                Next
            Finally
            End Try
            '..schreiben
            sw.WriteLine(Zeile)
        Next

        If tsm_EXPORT_AUTO.Checked = False Then
            iBS_SetStatusText("Exportieren Daten aktiv...")
            Refresh()
        End If

        '=========================================================
        ' KABMED lesen
        '=========================================================
        Dim cmd_KABMED As New Odbc.OdbcCommand

        Try
            With cmd_KABMED
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                ' ORDER BY ADRESSE writes the detail lines in ascending address order.
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? ORDER BY ADRESSE ASC"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(BLATT.Value).Trim
                .CommandType = CommandType.Text
            End With

            daKABMED.SelectCommand = cmd_KABMED
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' An empty sheet ends the export after the header line has already been written, so
            ' the file remains with header lines only.
            If dtKABMED.Rows.Count = 0 Then
                If tsm_EXPORT_AUTO.Checked = True Then
                    drPROTO = dtPROTO.NewRow                                        'neue Zeile
                    drPROTO("TEXT") = "Keine Ansätze im Blatt '" & iBSStr(BLATT.Value).Trim & "' vorhanden!"
                    dtPROTO.Rows.Add(drPROTO)
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Ansätze im Blatt '" & iBSStr(BLATT.Value).Trim & "' vorhanden!")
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
                End If
                sw.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            ' Unlike the header block, a read error here closes the file and stops the export.
            Dim st As New StackTrace(True)
            Dim frm As New Fehlermeldung(st, Ex)
            sw.Close()
            Exit Sub
        Finally
            If Not cmd_KABMED Is Nothing Then
                cmd_KABMED.Dispose()
            End If
        End Try

        For ZZ As Integer = 0 To dtKABMED.Rows.Count - 1
            Dim Zeile As String = ""
            Datensatzzaehler += 1
            'jetzt die einzelnen Spalten anhängen
            Try
                For Each spalte As DataColumn In dtKABMED.Columns
                    Try
                        FELD = spalte.ToString
                        If FELD = "FIRMA" Then
                            PutItemID(Zeile, "IBS_MED:FIRMA", iBSStr(dtKABMED.Rows(ZZ)(spalte)).Trim)
                        ElseIf FELD = "OZ" Then
                            ' OZ is written untrimmed and without CR/LF replacement, so its
                            ' padding reaches the file exactly as stored.
                            DATEN = iBSStr(dtKABMED.Rows(ZZ)(spalte))
                            PutItemID(Zeile, FELD, DATEN)
                        Else
                            DATEN = iBSStr(dtKABMED.Rows(ZZ)(spalte)).Trim
                            DATEN = DATEN.Replace(vbCrLf, "|")
                            PutItemID(Zeile, FELD, DATEN)
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Finally
            End Try
            '..schreiben
            sw.WriteLine(Zeile)
        Next

        ' The file is closed before the result is reported, so it is complete while the message is
        ' shown.
        sw.Close()

        If tsm_EXPORT_AUTO.Checked = True Then                                  'im Automodus
            drPROTO = dtPROTO.NewRow                                            'neue Zeile
            ' Automatic mode only logs the count, for example "Es wurden '21' Datensätze
            ' exportiert.", while manual mode shows the same text in a dialog.
            drPROTO("TEXT") = "Es wurden '" & Datensatzzaehler & "' Datensätze exportiert."
            dtPROTO.Rows.Add(drPROTO)
        Else                                                                    'im manuellen Modus
            Cursor.Current = Cursors.Arrow
            iBS_SetStatusText("Exportende")
            Refresh()

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & Datensatzzaehler & "' Datensätze exportiert.")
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
        End If
        Try
            sw.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Export
    ''' </summary>
    Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
        ' DoWork runs on a pool thread, so the protocol row and the click are marshalled to the UI
        ' thread with Invoke; because Invoke is synchronous, the worker waits until the whole
        ' export inside tsm_EXPORT_Click has finished.
        Invoke(New MethodInvoker(Sub()
            drPROTO = dtPROTO.NewRow                                            'neue Zeile
            ' This protocol line, with project, sheet and current timestamp, precedes the export's
            ' own messages in dtPROTO.
            drPROTO("TEXT") = "Export Aufmaßblatt von Projekt : '" & PROJEKT_NR & "' Blattnummer: '" & BLATT.Value & "' " & Date.Now
            dtPROTO.Rows.Add(drPROTO)
            ' PerformClick runs tsm_EXPORT_Click, which takes its automatic-mode branches while
            ' tsm_EXPORT_AUTO is checked.
            tsm_EXPORT.PerformClick()
        End Sub))
    End Sub

    Private Sub tscb_POLI_TextChanged(sender As Object, e As EventArgs) Handles tscb_POLI.TextChanged
        ' Changes made while StartMerker is set are ignored, so there is no recolouring and no
        ' notice.
        If StartMerker = True Then Exit Sub

        ' The match is exact and case-sensitive; any other text, including no selection, gives
        ' LightGray.
        If tscb_POLI.Text = "Gelb" Then
            tscb_POLI.BackColor = Color.Yellow
        ElseIf tscb_POLI.Text = "Grün" Then
            tscb_POLI.BackColor = Color.LightGreen
        ElseIf tscb_POLI.Text = "Rot" Then
            tscb_POLI.BackColor = Color.Red
        ElseIf tscb_POLI.Text = "Blau" Then
            tscb_POLI.BackColor = Color.LightBlue
        ElseIf tscb_POLI.Text = "Dunkelrot" Then
            tscb_POLI.BackColor = Color.Firebrick
        ElseIf tscb_POLI.Text = "Beige" Then
            tscb_POLI.BackColor = Color.PeachPuff
        Else
            tscb_POLI.BackColor = Color.LightGray
        End If
        Call ASKEmp()

        ' The notice is shown after every accepted change, even if the same colour is chosen
        ' again.
        ASKText = ""
        PutItemID(ASKText, "T0", "Diese Änderung wird erst beim erneuten Starten dieses Programmes aktiv!")
        PutItemID(ASKText, "T1", "Alternativ kann die Änderung auch durch Umschalten der 'LV Anzeige' erreicht werden.")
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

    End Sub

    Public Sub L_KABAL220_AKT()
        L_ANZ_OZ()                                  'merken der Anzahl OZs
        LEPO = OZAktuell

        ' Rows are processed in grid order; the first row for which L_HOLE_OZ returns True ends
        ' the whole walk, and later rows stay unprocessed.
        For Each rowOZ As UltraGridRow In OZANZ.Rows
            If L_HOLE_OZ(rowOZ) = True Then                 'AP holen
                Exit Sub                                    'Objekt gelöscht
            End If
        Next

    End Sub

    Private Sub tsm_KOM_ALL_Click(sender As Object, e As EventArgs) Handles tsm_KOM_ALL.Click
        ' Opens the TSDD_KOM drop-down as if its arrow had been clicked.
        TSDD_KOM.ShowDropDown()
    End Sub

    Private Sub tsm_KAL373_Click(sender As Object, e As EventArgs) Handles tsm_KAL373.Click
        Cursor.Current = Cursors.WaitCursor
        Dim frmKalk = New KAL373                                      'akt Kalk bearbeiten
        frmKalk.ShowInTaskbar = False                           'nicht in der Taskleiste anzeigfen
        ' The form is disabled while the modal KAL373 dialog is open, and Finally re-enables it
        ' even if the dialog throws; the wait cursor set above is not reset here.
        Try
            Enabled = False
            frmKalk.ShowDialog()
            frmKalk.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim frm As New Fehlermeldung(st, ex)
        Finally
            Enabled = True
        End Try
        ' Focus returns to TERM after the dialog closes.
        TERM.Focus()
    End Sub


#Region "Buttons"

    ''' <summary>
    ''' Entering a function button recolours it to FTAbs, sets a new bold 8pt font in the FTAfx
    ''' family and moves keyboard focus to it; F2 to F8 and F11 repeat the same pattern.
    ''' </summary>
    Private Sub F1_MouseEnter(sender As Object, e As EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F1.Focus()
    End Sub

    Private Sub F1_MouseLeave(sender As Object, e As EventArgs) Handles F1.MouseLeave
        ' Leaving restores FTAbi and the shared FTAf0 font, but focus stays where the enter
        ' handler put it.
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub

    Private Sub F2_MouseEnter(sender As Object, e As EventArgs) Handles F2.MouseEnter
        F2.ForeColor = FTAbs
        F2.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F2.Focus()
    End Sub

    Private Sub F2_MouseLeave(sender As Object, e As EventArgs) Handles F2.MouseLeave
        F2.ForeColor = FTAbi
        F2.Font = FTAf0
    End Sub

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F4_MouseEnter(sender As Object, e As EventArgs) Handles F4.MouseEnter
        F4.ForeColor = FTAbs
        F4.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F4.Focus()
    End Sub

    Private Sub F4_MouseLeave(sender As Object, e As EventArgs) Handles F4.MouseLeave
        F4.ForeColor = FTAbi
        F4.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(sender As Object, e As EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As Object, e As EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New System.Drawing.Font(FTAfx, 8.0F, System.Drawing.FontStyle.Bold)
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

#End Region

    Private Sub tsb_LVVA_Click(sender As Object, e As EventArgs) Handles tsb_LVVA.Click
        L_ME_ANZ()
    End Sub

    Private Sub B_113_Click(sender As Object, e As EventArgs) Handles B_113.Click
        ' OZAktuell is copied to VerbindungsOffizier before the click, so the value is already set
        ' when the tsm_KABPO113 handler runs.
        VerbindungsOffizier = OZAktuell                             'OZ merken
        tsm_KABPO113.PerformClick()
    End Sub
    ''' <summary>
    ''' Empties the ASK text before a new notice is put together.
    ''' </summary>
    Private Sub ASKEmp()
        ASKText = ""
    End Sub

    ''' <summary>
    ''' "TEXT" for a value typed as text, "ZAHL" for any other value.
    ''' </summary>
    Private Function iBSType(ByVal _wert As Object) As String
        ' TypeOf … Is String is False for Nothing and for boxed numbers, so iBSType(Nothing) and
        ' iBSType(12.5D) both return "ZAHL"; only an actual String gives "TEXT".
        If TypeOf _wert Is String Then Return "TEXT"
        Return "ZAHL"
    End Function
End Class
