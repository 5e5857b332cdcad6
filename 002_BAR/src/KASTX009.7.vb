' These handlers serve a form that steps through BAR- records of GLRTFTEXT, manages five exclusive
' menu options and exports the listed entries. F5 and F6 move the key held in H_NUMMER to the
' previous or next BAR- record and redisplay it through L_ANZ_RTF. L_EXCEL visits every row of the
' TXANZ grid, loads each entry by temporarily overwriting H_NUMMER and calling L_ANZ, and collects
' the values into a table bound to DRANZ. It then exports DRANZ to Excel, PDF or both, in per-user
' files under TMPDIR. H_NUMMER is the current key that both navigation and export depend on.
' ASKText and DollarStatus carry every message dialog through BAR.ASK, and nichts_machen is raised
' while the PDF export runs.
Imports iBS = CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports System.Threading
Imports GL
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Partial Class KASTX009
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Variablen-Deklaration

    Private Sub F5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F5.Click
        '***************************************************************
        'Display Standard
        '***************************************************************
        Dim backcol As System.Drawing.Color = F5.BackColor
        ' Briefly flash the key: the original colour is kept in backcol, the forced Refresh paints
        ' AntiqueWhite, and Thread.Sleep holds the UI thread for 200 ms before the colour is
        ' restored and repainted.
        F5.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Refresh()
        Thread.Sleep(200)
        F5.BackColor = backcol
        Me.Refresh()

        'Lese GLRTFTEXT kleiner als der derzeitige Parameter

        Dim cmdGLRTFTEXT As OdbcCommand = New OdbcCommand
        ' Any exception in the query or the update is caught and dropped without a message;
        ' Finally disposes the command either way.
        Try
            cmdGLRTFTEXT.Connection = cnnPGMDBIBS
            ' ODBC binds ? placeholders by position, not by name, so two parameters both called
            ' PROGRAMM work: the first is the bound, the second the LIKE pattern that keeps the
            ' search inside BAR- keys. The comparison is on characters, so "BAR-10" sorts before
            ' "BAR-9".
            cmdGLRTFTEXT.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM < ?" & " AND LFDNR = ?" & " AND PROGRAMM LIKE ? ORDER BY PROGRAMM"
            ' Key of the current record, e.g. H_NUMMER 12 gives "BAR-12".
            cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & Trim(iBSStr(H_NUMMER.Value))
            ' Only rows with LFDNR 0 are candidates.
            cmdGLRTFTEXT.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
            cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-%"
            cmdGLRTFTEXT.CommandType = CommandType.Text

            ' The form's shared adapter is pointed at this command and fills a fresh dtGLRTFTEXT,
            ' so rows from an earlier search never mix into this result.
            daGLRTFTEXT.SelectCommand = cmdGLRTFTEXT
            dtGLRTFTEXT = New DataTable
            daGLRTFTEXT.Fill(dtGLRTFTEXT)

            'gibts keinen Satz kleiner, so bleibt es beim alten
            'sonst entsprechende Variable belegen, Grid anzeigen

            If dtGLRTFTEXT.Rows.Count = 0 Then
                ' ASKText is rebuilt from empty before its keys are set, so nothing from an
                ' earlier dialog carries over; H_NUMMER stays unchanged and nothing is
                ' redisplayed.
                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist kein kleinerer Satz vorhanden!")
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
                ' DollarStatus is cleared before BAR.ASK so a value left by an earlier dialog is
                ' not read back.
                DollarStatus = Nothing
                BAR.ASK()
            Else
                ' Rows are sorted ascending, so the last row is the largest key below the current
                ' one, the direct predecessor. The 4-character "BAR-" prefix is cut off: "BAR-12"
                ' has length 6, laenge becomes 2, and Mid from position 5 for 2 characters yields
                ' "12".
                Dim laenge As Int16 = Len(Trim(iBSStr(dtGLRTFTEXT.Rows(dtGLRTFTEXT.Rows.Count - 1)("PROGRAMM"))))
                laenge = laenge - 4
                H_NUMMER.Value = Mid(Trim(iBSStr(dtGLRTFTEXT.Rows(dtGLRTFTEXT.Rows.Count - 1)("PROGRAMM"))), 5, laenge)

                ' Redisplay the record now selected by H_NUMMER.
                L_ANZ_RTF()
            End If
        Catch ex As Exception
        Finally
            If (cmdGLRTFTEXT IsNot Nothing) Then
                cmdGLRTFTEXT.Dispose()
            End If
        End Try

    End Sub

    Private Sub F6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F6.Click
        '***************************************************************
        'Display Standard
        '***************************************************************
        Dim backcol As System.Drawing.Color = F6.BackColor
        F6.BackColor = System.Drawing.Color.AntiqueWhite
        Me.Refresh()
        Thread.Sleep(200)
        F6.BackColor = backcol
        Me.Refresh()

        'Lese GLRTFTEXT größer als der derzeitige Parameter

        Dim cmdGLRTFTEXT As OdbcCommand = New OdbcCommand
        Try
            cmdGLRTFTEXT.Connection = cnnPGMDBIBS
            ' Same query as in F5_Click but with > instead of <.
            cmdGLRTFTEXT.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM > ?" & " AND LFDNR = ?" & " AND PROGRAMM LIKE ? ORDER BY PROGRAMM"
            cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & Trim(iBSStr(H_NUMMER.Value))
            cmdGLRTFTEXT.Parameters.Add("LFDNR", OdbcType.Int).Value = 0
            cmdGLRTFTEXT.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-%"
            cmdGLRTFTEXT.CommandType = CommandType.Text

            daGLRTFTEXT.SelectCommand = cmdGLRTFTEXT
            dtGLRTFTEXT = New DataTable
            daGLRTFTEXT.Fill(dtGLRTFTEXT)

            'gibts keinen Satz größer, so bleibt es beim alten
            'sonst entsprechende Variable belegen, Grid anzeigen

            If dtGLRTFTEXT.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es ist kein weiterer Satz vorhanden!")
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
                DollarStatus = Nothing
                BAR.ASK()
            Else
                ' Ascending order makes row 0 the smallest key above the current one, the direct
                ' successor; the prefix is cut as in F5_Click, e.g. "BAR-7" gives laenge 1 and
                ' "7".
                Dim laenge As Int16 = Len(Trim(iBSStr(dtGLRTFTEXT.Rows(0)("PROGRAMM"))))
                laenge = laenge - 4
                H_NUMMER.Value = Mid(Trim(iBSStr(dtGLRTFTEXT.Rows(0)("PROGRAMM"))), 5, laenge)

                L_ANZ_RTF()
            End If
        Catch ex As Exception
        Finally
            If (cmdGLRTFTEXT IsNot Nothing) Then
                cmdGLRTFTEXT.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' All deletion work is done in L_LOESCHEN.
    ''' </summary>
    Private Sub F12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F12.Click
        '***************************************************************
        'RTF löschen
        '***************************************************************
        L_LOESCHEN()
    End Sub

    ''' <summary>
    ''' The items tsm_08 to tsm_12 act as one choice group, and each of their five handlers follows
    ''' this same pattern.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_08.Click
        '***************************************************************
        'Sticherkennung auf Gruppe 8 setzen
        '***************************************************************
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        ' Otherwise the other four items are cleared so this one is the only checked item when
        ' L_HOLE_TX runs.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_TX()
        ' Reopen tsm_OPTIONEN and tsm_GRAD so the menu stays open after the click.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_09 as the item kept checked.
    ''' </summary>
    Private Sub tsm_09_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_09.Click
        '***************************************************************
        'Sticherkennung auf Gruppe 9 setzen
        '***************************************************************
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
        L_HOLE_TX()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_10 as the item kept checked.
    ''' </summary>
    Private Sub tsm_10_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_10.Click
        '***************************************************************
        'Sticherkennung auf Gruppe 10 setzen
        '***************************************************************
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
        L_HOLE_TX()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_11 as the item kept checked.
    ''' </summary>
    Private Sub tsm_11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_11.Click
        '***************************************************************
        'Sticherkennung auf Gruppe 11 setzen
        '***************************************************************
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
        L_HOLE_TX()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same pattern as tsm_08_Click, with tsm_12 as the item kept checked.
    ''' </summary>
    Private Sub tsm_12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_12.Click
        '***************************************************************
        'Sticherkennung auf Gruppe 12 setzen
        '***************************************************************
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
        L_HOLE_TX()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Relabels the export item from the two format checks each time the functions menu is hovered;
    ''' with neither checked the text stays as it was, while L_EXCEL then falls back to Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        '***************************************************************
        'Grundeinstellung für Export
        '***************************************************************
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        Else
        End If
    End Sub

    ''' <summary>
    ''' Steps run in this order: guard checks, reloading and collecting every grid entry, binding
    ''' DRANZ, then one export per checked format. The output name is TMPDIR followed directly by
    ''' AppVar.BENUTZER, so each user has fixed file names that every export overwrites.
    ''' </summary>
    Private Sub L_EXCEL()
        '************************************************************************
        'Exportiert die Textbausteine nach Excel oder als PDF-Datei
        '***********************************************************************
        If RTF_AKTIV Then
            ASKText = ""
            PutItemID(ASKText, "T0", "RTF Textbausteine können nicht nach Excel übergeben werden!")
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
            DollarStatus = Nothing
            BAR.ASK()
            Exit Sub
        End If

        ' Export table with columns TNR, STI and TEX, filled from NUMMER, STICH and TEXT of each
        ' loaded entry.
        Dim dtTXANZ As DataTable
        dtTXANZ = New DataTable
        dtTXANZ.TableName = "TXANZ"
        dtTXANZ.Columns.Add("TNR", GetType(String))
        dtTXANZ.Columns.Add("STI", GetType(String))
        dtTXANZ.Columns.Add("TEX", GetType(String))

        ' Only an empty TMPDIR is rejected; whether the folder exists is not checked.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
            DollarStatus = Nothing
            BAR.ASK()
            Exit Sub
        End If

        ' No separator is inserted, so TMPDIR must end with one: "C:\TMP\" and user "U1" give
        ' "C:\TMP\U1", to which ".xls" or ".pdf" is appended.
        Dim ax As String = TMPDIR & AppVar.BENUTZER

        ' Pr³fen ob die Ausgabe als Excel oder PDF gewünscht ist
        Dim xls_string As String = ""
        Dim pdf_string As String = ""

        'Wartecursor anzeigen
        Cursor.Current = Cursors.WaitCursor

        ' The current key is saved because the loop below reuses H_NUMMER and L_ANZ to load each
        ' entry, and the shown record must be restored afterwards.
        Dim wo As String = CStr(H_NUMMER.Value)
        Dim wnr As String = ""
        Dim wsti As String = ""
        Dim wtex As String = ""

        Try
            ' For each grid row, H_NUMMER is set to the row's TNR and L_ANZ is relied on to load
            ' that entry into dtKASTEX. Only row 0 is read, so an empty dtKASTEX throws, and the
            ' Catch then ends the whole export.
            For Each ROW As UltraGridRow In TXANZ.Rows
                H_NUMMER.Value = Trim(iBSStr(ROW.Cells("TNR").Value))
                L_ANZ()

                wnr = Trim(iBSStr(dtKASTEX.Rows(0)("NUMMER")))
                wsti = Trim(iBSStr(dtKASTEX.Rows(0)("STICH")))
                wtex = Trim(iBSStr(dtKASTEX.Rows(0)("TEXT")))
                dtTXANZ.Rows.Add(New Object() {wnr, wsti, wtex})
            Next ROW
        Catch ex As Exception
            ' The error is handed to Fehlermeldung together with the current stack trace.
            Dim st As New System.Diagnostics.StackTrace()
            Dim ierror As New Fehlermeldung(st, ex, False, "")
            ' On an error H_NUMMER and the cursor are restored and the method returns here.
            H_NUMMER.Value = wo
            L_ANZ()
            Cursor.Current = Cursors.Arrow
            Exit Sub
        Finally
        End Try

        ' Restore the record that was shown before the loop.
        H_NUMMER.Value = wo
        L_ANZ()

        ' Binding replaces whatever DRANZ showed; both exporters below read from DRANZ, not from
        ' dtTXANZ.
        DRANZ.DataSource = dtTXANZ

        'Den Inhalt mit FARBE:Weiß versehen
        '----------------------------------
        If tsm_SW.Checked = True Then
            Dim ROW As UltraGridRow
            Dim col As UltraGridCell
            For Each ROW In DRANZ.Rows
                For Each col In ROW.Cells
                    col.Appearance.ForeColor = Color.Black
                    col.Appearance.BackColor = Color.White
                Next col
            Next ROW
        End If

        'Kontrolle, ob eine Exportart ausgewählt worden ist!
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If


        '-----------------------------
        ' EXCEL
        '-----------------------------
        If tsm_EXART_EXCEL.Checked = True Then
            ' Any earlier file is deleted first; if that fails the message appears, but the export
            ' below is still attempted and a failure there is swallowed.
            xls_string = ax & ".xls"
            Try
                If System.IO.File.Exists(xls_string) = True Then

                    File.Delete(xls_string)
                End If
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & xls_string & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                DollarStatus = Nothing
                BAR.ASK()
            End Try

            Try
                'Statustext anzeigen
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & xls_string & "]")
                Me.Refresh()

                ' Write the grid to the workbook, then open it in Excel; the path is quoted so
                ' spaces survive on the command line.
                UltraGridExcelExporter.Export(DRANZ, xls_string)
                System.Diagnostics.Process.Start("excel.exe", """" & xls_string & """")
            Catch ex As Exception
            End Try
        End If


        '=========================================================================================
        'PDF
        '=========================================================================================
        If tsm_EXART_PDF.Checked = True Then
            pdf_string = ax & ".pdf"

            Try
                If System.IO.File.Exists(pdf_string) = True Then
                    File.Delete(pdf_string)
                End If
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & pdf_string & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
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
                DollarStatus = Nothing
                BAR.ASK()
            End Try

            'Blockiert die automatische Abarbeitung über mehrere Formulare
            'beim PDF-Export
            '--------------------------------------------------------------
            nichts_machen = True

            'Statustext anzeigen
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & pdf_string & "]")
            Me.Refresh()

            'Export starten
            Dim report As New Infragistics.Documents.Reports.Report.Report()
            ' One report section holds the grid. Its footer is centred at the bottom and starts
            ' counting at 1 on the first page, e.g. "Textbausteine - Seite 2 von 5 - " followed by
            ' today's date and PROJEKT_ANZ.
            Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            section.PageNumbering.Template = "Textbausteine - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & PROJEKT_ANZ
            section.PageNumbering.SkipFirst = False
            section.PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            section.PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
            section.PageNumbering.First = 1

            'PAGE Orientation festlegen
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' Paper is A4, landscape when tsm_QUER is checked and portrait otherwise; both
            ' settings are made before Export lays out the grid.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is only written into the section here; nothing reaches the disk until
            ' Publish.
            UltraGridDocumentExporter.Export(DRANZ, section)

            Try
                ' If Publish or PDF_Anzeige throws, the Catch tries to open the file with
                ' AcroRd32.exe instead.
                report.Publish(pdf_string, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                Call PDF_Anzeige("A", pdf_string)

                ' With WORD_Aufruf set, the user is asked whether to open the PDF in Word; a
                ' DollarStatus of 2 after BAR.ASK is taken as yes.
                If WORD_Aufruf Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = Nothing
                    BAR.ASK()
                    If DollarStatus = 2 Then
                        Try
                            ' A path containing ".pdf" in any letter case is passed unchanged;
                            ' otherwise ".pdf" is appended inside the quotes.
                            If pdf_string.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdf_string & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdf_string & ".pdf""")
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is reported through Fehlermeldung and does
                            ' not end the method.
                            Dim st As New System.Diagnostics.StackTrace()
                            Dim ierror As New Fehlermeldung(st, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                ' Fallback viewer. If it cannot be started either, the message names PDFVIEWER,
                ' nichts_machen is reset, and the method returns before the status text and cursor
                ' are reset.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & pdf_string & """")

                    If WORD_Aufruf Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = Nothing
                        BAR.ASK()
                        If DollarStatus = 2 Then
                            Try
                                If pdf_string.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdf_string & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdf_string & ".pdf""")
                                End If
                            Catch err As Exception
                                Dim st As New System.Diagnostics.StackTrace()
                                Dim ierror As New Fehlermeldung(st, err, False, "")
                            End Try
                        End If
                    End If

                Catch err As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & pdf_string & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    DollarStatus = Nothing
                    BAR.ASK()
                    nichts_machen = False
                    Exit Sub
                End Try
            End Try

            ' Reset after the PDF branch so the blocking flag does not outlast the export.
            nichts_machen = False

        End If

        '=========================================================================================
        'PDF
        '=========================================================================================

        'Statustext anzeigen
        iBS_SetStatusText("")
        Me.Refresh()

        ' Restore the normal cursor after the status text has been cleared.
        Cursor.Current = Cursors.Arrow

        ' When the black-on-white option is set, L_HOLE_TX runs once more after the export.
        If tsm_SW.Checked = True Then L_HOLE_TX()
    End Sub

End Class
