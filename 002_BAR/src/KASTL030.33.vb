' Menu handlers and the grid export of the KASTL030 form. The handlers for tsm_10 to tsm_12 make
' tsm_08 to tsm_12 act as a single-choice group and reload through L_HOLE_TL when the choice
' changes. L_EXCEL walks every row of the TLANZ grid, loads each number through L_ANZ and collects
' the shown values into a table bound to DRANZ. It then writes that grid to Excel, PDF or both in
' TMPDIR. Form fields carry the export state: DruckenAktiv drives the abort check between rows,
' F7's caption shows whether F7 means abort or end, and dtPROTO with AnzahlHinweise feed the
' protocol written at the end.
Imports GL
Imports Infragistics.Win

Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menü"
    ''' <summary>
    ''' If the item is unchecked when the handler runs, it is checked again and the menus are
    ''' reopened without a reload, so one item of the group stays checked. Otherwise the other four
    ''' items are cleared and L_HOLE_TL reloads for the new choice.
    ''' </summary>
    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked Then
        Else
            tsm_10.Checked = True
            ' Both menus are reopened so they stay visible after the click instead of closing.
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_TL()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_10_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_TL()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Same pattern as tsm_10_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Return
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_TL()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
#End Region

    ''' <summary>
    ''' Keeps the tsm_EXCEL caption in line with the checked export types each time the menu is
    ''' entered. With neither type checked the caption stays as it was, and L_EXCEL then falls back
    ''' to Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub
    ''' <summary>
    ''' Builds the export table row by row by loading each TLANZ number into the form, binds it to
    ''' DRANZ and hands DRANZ to the Excel and/or PDF exporter. Afterwards it shows the protocol if
    ''' any entries were counted.
    ''' </summary>
    Private Sub L_EXCEL()
        Dim dtEXPORT As DataTable
        dtEXPORT = New DataTable
        dtEXPORT.TableName = "TLANZ"
        dtEXPORT.Columns.Add("TNR", GetType(String))
        dtEXPORT.Columns.Add("BEZ", GetType(String))
        dtEXPORT.Columns.Add("ME_", GetType(String))
        dtEXPORT.Columns.Add("STD", GetType(String))
        dtEXPORT.Columns.Add("EP_", GetType(String))
        ' dtPROTO is recreated at every start, so the protocol written at the end holds only rows
        ' added during this run.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        ' An empty TMPDIR stops the method before anything on screen changes. The dialog uses only
        ' the T0 line and the B0 button, with every other slot blanked.
        If TMPDIR = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" + TMPDIR + "' existiert nicht!")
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
            ' DollarStatus is cleared before each ASK, so the value read afterwards comes from
            ' this dialog.
            DollarStatus = 0
            ASK()
            Return
        End If
        ' Base path for both output files: TMPDIR joined directly to the user name with no
        ' separator added. ".xls" or ".pdf" is appended later, so a user's previous file with the
        ' same extension is replaced.
        Dim xlsDatei As String = TMPDIR + AppVar.BENUTZER
        Dim xlsDat As String = ""
        Dim pdfDat As String = ""
        Cursor.Current = Cursors.WaitCursor
        ' While rows are collected, F7 is labelled as abort and DruckenAktiv is True. The loop
        ' checks after each row whether it has turned False.
        F7.Text = "F7:Abbruch"
        DruckenAktiv = True
        AnzahlHinweise = 0

        ' The number shown before the export. It is put back and reloaded through L_ANZ on every
        ' exit from the row loop, so the form ends up showing what it showed before.
        Dim tnralt As String = H_NUMMER.Value
        Dim TNR_ As String = ""
        Dim BEZ_ As String = ""
        Dim ME_ As String = ""
        Dim STD_ As String = ""
        Dim EP_ As String = ""

        Try
            ' Each grid row is loaded by setting H_NUMMER and calling L_ANZ. The export row is
            ' then read back from H_NUMMER, BEZ, H_ME, tlerg_h and tlerg_e.
            For Each row As UltraWinGrid.UltraGridRow In TLANZ.Rows
                H_NUMMER.Value = iBSStr(row.Cells("TNR").Value).Trim
                L_ANZ()
                TNR_ = H_NUMMER.Value
                BEZ_ = BEZ.Value
                ME_ = H_ME.Value
                ' Hours keep four decimals and amounts keep two, grouped by the current culture,
                ' and a zero becomes an empty cell. Example: tlerg_h = 1234.5 gives "1,234.5000"
                ' under an English culture and "1.234,5000" under German, and tlerg_e = 0 leaves
                ' EP_ empty.
                STD_ = tlerg_h.ToString("###,###,##0.0000")
                If tlerg_h = 0 Then STD_ = ""
                EP_ = tlerg_e.ToString("###,###,##0.00")
                If tlerg_e = 0 Then EP_ = ""
                dtEXPORT.Rows.Add(New Object() {TNR_, BEZ_, ME_, STD_, EP_})

                ' DoEvents lets queued UI input run between rows, which is where a request to
                ' abort can change DruckenAktiv.
                Application.DoEvents()
                If DruckenAktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wird vom Benutzer abgebrochen!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "Nicht abbrechen")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()
                    ' DollarStatus 1 is the first button, "OK", which confirms the abort: the
                    ' previous number is restored and nothing is exported. Any other answer sets
                    ' DruckenAktiv back to True, and the loop goes on with the next row.
                    If DollarStatus = 1 Then
                        H_NUMMER.Value = tnralt
                        L_ANZ()
                        F7.Text = "F7: Ende"
                        DruckenAktiv = False
                        L_PB_ANZ("AUS", 0)
                        Cursor.Current = Cursors.Default
                        Return
                    Else
                        DruckenAktiv = True
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any error while rows are collected is reported through Fehlermeldung and ends the
            ' method without an export, after the previous number is restored.
            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
            H_NUMMER.Value = tnralt
            L_ANZ()
            F7.Text = "F7: Ende"
            DruckenAktiv = False
            Cursor.Current = Cursors.Default
            Return
        Finally

        End Try
        H_NUMMER.Value = tnralt
        L_ANZ()
        F7.Text = "F7:Ende"

        ' The collected table is bound to DRANZ, and both exporters write that grid, not TLANZ.
        DRANZ.DataSource = dtEXPORT
        ' With tsm_SW checked, every cell is forced to black text on white before export.
        ' L_HOLE_TL is run again at the end in that case.
        If tsm_SW.Checked Then
            For Each r As UltraWinGrid.UltraGridRow In DRANZ.Rows
                For Each c As UltraWinGrid.UltraGridCell In r.Cells
                    c.Appearance.ForeColor = Color.Black
                    c.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If neither export type is chosen, Excel is checked, and it stays checked for later
        ' exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked Then
            xlsDat = xlsDatei + ".xls"
            ' If the old file cannot be deleted, for example while it is still open, only a
            ' message is shown and the export is still attempted.
            Try
                If System.IO.File.Exists(xlsDat) = True Then
                    System.IO.File.Delete(xlsDat)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" + xlsDat + "'kann nicht geöffnet werden!")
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
                DollarStatus = 0
                ASK()
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" + xlsDat + "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(DRANZ, xlsDat)
                ' The path is wrapped in quotes so spaces in it stay one argument. A failure of
                ' the export or of starting excel.exe is dropped without a message.
                System.Diagnostics.Process.Start("excel.exe", """" & xlsDat & """")
            Catch ex As Exception
            End Try
        End If
        If tsm_EXART_PDF.Checked Then
            pdfDat = xlsDatei + ".pdf"
            Try
                If System.IO.File.Exists(pdfDat) = True Then
                    System.IO.File.Delete(pdfDat)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" + pdfDat + "'kann nicht geöffnet werden!")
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
                DollarStatus = 0
                ASK()
            End Try
            'Export in's PDF
            KeineEvents = True
            ' KeineEvents is set True just before this line for the whole PDF step. It is set back
            ' to False at the step's end or on the viewer error path.
            iBS_SetStatusText("Export-->PDF aktiv...[-->" + pdfDat + "]")
            Me.Refresh()

            ' The grid is exported into the single section of a new report, which is then
            ' published as the PDF file.
            Dim report As New Infragistics.Documents.Reports.Report.Report()

            ' DEKLARATION
            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            ' The template below is printed on every page, the first included. Infragistics fills
            ' [Page #] and [TotalPages], and the rest is the catalog from DD_KAT, today's date and
            ' PROJEKT_ANZ. Numbering starts at 1 and sits at the bottom left.
            Dim pageNumbering1 As Infragistics.Documents.Reports.Report.Section.PageNumbering = section1.PageNumbering

            ' NUMMERIERUNG DER PDF-SEITEN
            ' wir übergeben als Text seitenweit eine Nummerierung und das Datum
            pageNumbering1.Template = "Stammteilleistungen [Katalog=" & DD_KAT.Value & "] - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            pageNumbering1.SkipFirst = False

            ' Position der PDF-Seitenzahlen: unten und links
            pageNumbering1.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pageNumbering1.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left

            ' Zählweise der Seitennummern, die Zählung beginnt mit Seite 1
            pageNumbering1.First = 1

            'PageSize
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' Paper is always A4, and tsm_QUER only chooses landscape instead of portrait. These
            ' exporter settings must be in place before Export is called.
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            UltraGridDocumentExporter.Export(DRANZ, section1)
            Try
                ' PDF_Anzeige shows the published file. If publishing or showing throws, the catch
                ' starts AcroRd32.exe directly. Only if that also fails is the viewer message
                ' shown and the method left early.
                report.Publish(pdfDat, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", pdfDat)
                ' The Word prompt appears only when WORD_Aufruf is set, and DollarStatus 2 is the
                ' second button, "Ja".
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
                    DollarStatus = 0
                    ASK()
                    If DollarStatus = 2 Then
                        Try
                            ' pdfDat was built with ".pdf" appended, so the quoted path is passed
                            ' as it stands.
                            If pdfDat.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdfDat & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdfDat & ".pdf""")
                            End If
                        Catch ex As Exception
                            Dim neu As New Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & pdfDat & """")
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
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If pdfDat.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdfDat & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & pdfDat & ".pdf""")
                                End If
                            Catch ex2 As Exception
                                Dim neu As New Fehlermeldung(New StackTrace, ex2, False, "")
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ASKText = ""
                    ' This path resets the same state as the normal end but returns before the
                    ' protocol check, so no protocol file is written here even when AnzahlHinweise
                    ' is above zero.
                    PutItemID(ASKText, "T0", "Die Datei '" & pdfDat & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf + PDFVIEWER + vbCrLf + "eingestellt!")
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
                    KeineEvents = False
                    iBS_SetStatusText("")
                    F7.Text = "F7: Ende"
                    DruckenAktiv = False
                    Cursor.Current = Cursors.Arrow
                    Return
                End Try
            End Try

            KeineEvents = False
        End If


        ' Normal end for both export types: status text, F7 caption, DruckenAktiv and cursor are
        ' reset.
        iBS_SetStatusText("")
        Me.Refresh()
        F7.Text = "F7: Ende"
        DruckenAktiv = False
        Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked Then L_HOLE_TL()
        ' AnzahlHinweise was reset to 0 at the start, so a nonzero value means it was raised
        ' during this run. The user is told the count, and the protocol is then written and
        ' opened.
        If AnzahlHinweise > 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei '" + CStr(AnzahlHinweise) + "' Teilleistung(en) wurden Fehler und/oder Hinweise protokolliert!")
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
            ' The protocol goes to TMPDIR with a backslash and the prefix 030_, so TMPDIR "C:\tmp"
            ' and user "ab" give "C:\tmp\030_ab.txt". CreateText replaces an existing file. A
            ' header with time and user name is followed by one line per dtPROTO row.
            Dim protoDat As String = TMPDIR + "\030_" + AppVar.BENUTZER + ".txt"
            Dim sw As IO.StreamWriter = IO.File.CreateText(protoDat)
            sw.Write("Druckprotokoll: " & Date.Now & " von: " & AppVar.BENUTZERNAME + vbCrLf)
            For Each dr As DataRow In dtPROTO.Rows
                sw.Write(dr("TEXT") & vbCrLf)
            Next
            sw.Close()
            System.Diagnostics.Process.Start("notepad.exe", """" & protoDat & """")
        End If
    End Sub

End Class
