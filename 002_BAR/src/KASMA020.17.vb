' Builds a material list by walking every row of the MAANZ grid, loading each material into the
' form with L_ANZ and copying the loaded field values into a new DataTable that is bound to DRANZ.
' It then exports DRANZ to an .xls file opened in Excel, to a PDF report, or to both, depending on
' the export-type menu checks. H_NUMMER is shared state: the loop overwrites it for every row, and
' afterwards it is set back to the number the user had, with L_ANZ reloading that material.
' Messages are assembled in ASKText with PutItemID and shown by ASK, which leaves the chosen
' button in DollarStatus.
Imports GL

Partial Class KASMA020
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Allgemeine Routine, mit der man nach EXCEL kopieren kann:
    Private Sub L_EXCEL()


        ' The first five columns take the values read back from the form as strings, followed by
        ' WG, KA, SAKO, ELKO and KOST in that order, matching the object array added per row.
        Dim DT As DataTable

        Dim sDateiname_ExCel As String
        Dim sCESVDateiname As String
        Dim SuchMatNR As String

        Dim sMNR As String
        Dim sMNR_BEZ As String
        Dim sMNR_ME As String
        Dim sMNR_EP As String
        Dim sMNR_Preis_vom As String

        DT = New DataTable

        With DT
            .TableName = "MAANZ"
            .Columns.Add("MNR", GetType(String))
            .Columns.Add("BEZ", GetType(String))
            .Columns.Add("ME_", GetType(String))
            .Columns.Add("EP_", GetType(String))
            .Columns.Add("VOM", GetType(String))
            .Columns.Add("WG_", GetType(String))
            .Columns.Add("KA_", GetType(String))
            ' SKO, EKO and KST are Int32 columns, so SAKO, ELKO and KOST must convert to integers;
            ' otherwise Rows.Add throws inside the loop's Try and the export is abandoned.
            .Columns.Add("SKO", GetType(Int32))
            .Columns.Add("EKO", GetType(Int32))
            .Columns.Add("KST", GetType(Int32))
        End With

        ' An empty TMPDIR ends the routine before the cursor changes or anything is exported,
        ' after a dialog with a single OK button.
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
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' TMPDIR and the user name are joined with no separator, so TMPDIR must end with one;
        ' TMPDIR "C:\Temp\" and user "USER1" give "C:\Temp\USER1", which later gets ".xls" or
        ' ".pdf" appended.
        sDateiname_ExCel = TMPDIR & AppVar.BENUTZER
        sCESVDateiname = ""

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The current material number is saved because the loop below overwrites H_NUMMER for
        ' every grid row.
        SuchMatNR = CStr(H_NUMMER.Value)

        sMNR = ""
        sMNR_BEZ = ""
        sMNR_ME = ""
        sMNR_EP = ""
        sMNR_Preis_vom = ""

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        Try
            For Each row In Me.MAANZ.Rows
                ' The export depends on L_ANZ loading every displayed field from H_NUMMER; the
                ' values read in the next lines are whatever L_ANZ put into the controls.
                H_NUMMER.Value = iBSStr(row.Cells("MNR").Value).Trim
                L_ANZ()

                sMNR = CStr(H_NUMMER.Value)
                sMNR_BEZ = CStr(KBEZ.Value)
                sMNR_ME = CStr(H_ME.Value)
                ' The price uses digit grouping and two decimals, so 1234.5 becomes "1,234.50"
                ' under an English culture or "1.234,50" under a German one; a zero price is
                ' written as an empty cell instead of "0.00".
                sMNR_EP = iBSDec(KPREIS.Value).ToString("###,###,##0.00")
                If iBSDec(KPREIS.Value) = 0 Then sMNR_EP = ""
                sMNR_Preis_vom = CStr(KPREIS_VOM.Value)

                DT.Rows.Add(New Object() _
                             {sMNR, sMNR_BEZ, sMNR_ME, sMNR_EP, sMNR_Preis_vom, WG.Value, KA.Value, SAKO.Value, ELKO.Value, KOST.Value})

            Next row
        Catch ex As Exception

            ' Any error in the loop is passed to Fehlermeldung, the original material is reloaded
            ' and the routine exits with no export.
            Dim ST As New StackTrace()
            Dim E As New Fehlermeldung(ST, ex, False, "")

            H_NUMMER.Value = CStr(SuchMatNR)
            L_ANZ()
            Exit Sub

        End Try

        ' After a successful loop the form goes back to the material the user had selected before
        ' the export.
        H_NUMMER.Value = CStr(SuchMatNR)
        L_ANZ()

        ' Both exporters read from DRANZ, not from MAANZ, so the exported content is exactly this
        ' table.
        DRANZ.DataSource = DT

        ' In black-and-white mode each cell gets black text on white; L_HOLE_MA is called at the
        ' end in the same mode.
        If tsm_SW.Checked Then
            For Each row In DRANZ.Rows
                For Each cell As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If neither export type is checked, Excel is chosen, so at least one export runs; with
        ' both checked both files are produced.
        If tsm_EXART_EXCEL.Checked = False And
           tsm_EXART_PDF.Checked = False Then

            tsm_EXART_EXCEL.Checked = True

        End If

        If tsm_EXART_EXCEL.Checked = True Then

            sCESVDateiname = sDateiname_ExCel & ".xls"

            Try
                ' An old file with the same name is deleted first; if that fails, for example
                ' because the file is open, a message is shown but the routine continues.
                If System.IO.File.Exists(sCESVDateiname) Then
                    System.IO.File.Delete(sCESVDateiname)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & sCESVDateiname & "'kann nicht geöffnet werden!")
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
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & sCESVDateiname & "]")
                Me.Refresh()

                ' Export errors and failures to start excel.exe are swallowed by the empty Catch;
                ' the path is quoted so that spaces in it survive.
                UltraGridExcelExporter.Export(DRANZ, sCESVDateiname)
                Dim p As Process
                p = System.Diagnostics.Process.Start("excel.exe", """" & sCESVDateiname & """")
            Catch ex As Exception

            End Try

        End If

        If tsm_EXART_PDF.Checked = True Then

            Dim pdfNet As Infragistics.Documents.Reports.Report.Report
            Dim Section As Infragistics.Documents.Reports.Report.Section.ISection
            Dim Section_Numbering As Infragistics.Documents.Reports.Report.Section.PageNumbering

            sCESVDateiname = sDateiname_ExCel & ".pdf"

            Try
                If System.IO.File.Exists(sCESVDateiname) Then
                    System.IO.File.Delete(sCESVDateiname)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & sCESVDateiname & "'kann nicht geöffnet werden!")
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

            ' nichts_machen stays True while the PDF is built and shown, and is set back to False
            ' on both the normal path and the viewer-failure path.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & sCESVDateiname & "]")
            Me.Refresh()

            pdfNet = New Infragistics.Documents.Reports.Report.Report()

            Section = pdfNet.AddSection()

            ' Add page number and numbering schema
            Section_Numbering = Section.PageNumbering
            ' [Page #] and [TotalPages] are placeholders the report library fills in; the text
            ' also carries the catalog from DD_KAT, today's date in the current culture and
            ' PROJEKT_ANZ.
            Section_Numbering.Template = "Materialstamm [Katalog=" & DD_KAT.Value & "] - Seite [Page #] von [TotalPages] - " &
                                          CStr(Date.Today) & " - " & PROJEKT_ANZ

            ' Don't skip printing page numbers in first page
            Section_Numbering.SkipFirst = False

            ' Alignment of page numbers
            Section_Numbering.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            Section_Numbering.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)

            ' First page
            Section_Numbering.First = 1

            ' I want to export with A4 size ...
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            ' The tsm_QUER menu check chooses between landscape and portrait for the A4 target
            ' page.
            If tsm_QUER.Checked Then
                ' Querformat
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                ' Hochformat
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid has to be exported into the section before Publish, because Publish writes
            ' only what the report already contains.
            UltraGridDocumentExporter.Export(DRANZ, Section)

            Try
                ' If publishing or PDF_Anzeige throws, the outer Catch tries to open the file
                ' directly in AcroRd32.exe.
                pdfNet.Publish(sCESVDateiname, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                Call PDF_Anzeige("A", sCESVDateiname)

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
                    ' DollarStatus 2 leads to starting WINWORD.EXE with the PDF; because
                    ' sCESVDateiname was built with ".pdf", IndexOf finds it and the path is
                    ' passed unchanged.
                    If DollarStatus = 2 Then
                        Try
                            If sCESVDateiname.ToLower.IndexOf(".pdf") >= 0 Then
                                Dim p As Process
                                p = System.Diagnostics.Process.Start("WINWORD.EXE", """" & sCESVDateiname & """")
                            Else
                                Dim p As Process
                                p = System.Diagnostics.Process.Start("WINWORD.EXE", """" & sCESVDateiname & ".pdf" & """")
                            End If
                        Catch exc As Exception
                            ' A failure to start Word is only passed to Fehlermeldung; no further
                            ' dialog follows.
                            Dim ST As New StackTrace()
                            Dim E As New Fehlermeldung(ST, exc, False, "")
                        End Try

                    End If

                End If

            Catch Ausnahme As Exception

                Try
                    Dim p As Process
                    ' This fallback start uses the fixed program name rather than the PDFVIEWER
                    ' setting, then offers the same Word question as the normal path.
                    p = System.Diagnostics.Process.Start("AcroRd32.exe", """" & sCESVDateiname & """")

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
                                If sCESVDateiname.ToLower.IndexOf(".pdf") >= 0 Then
                                    Dim p_word As Process
                                    p_word = System.Diagnostics.Process.Start("WINWORD.EXE", """" & sCESVDateiname & """")
                                Else
                                    Dim p_word As Process
                                    p_word = System.Diagnostics.Process.Start("WINWORD.EXE", """" & sCESVDateiname & ".pdf" & """")
                                End If
                            Catch exc As Exception
                                Dim ST As New StackTrace()
                                Dim E As New Fehlermeldung(ST, exc, False, "")
                            End Try

                        End If

                    End If


                Catch Ausnahme1 As Exception
                    ' When the fallback viewer cannot start either, the message names the file and
                    ' the configured PDFVIEWER, then the flag and status text are reset and the
                    ' routine leaves without resetting the cursor or calling L_HOLE_MA.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & sCESVDateiname & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine &
                                        PDFVIEWER & vbNewLine & "eingestellt!")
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
                    nichts_machen = False
                    iBS_SetStatusText("")
                    Exit Sub
                End Try

            End Try

            ' This is the normal end of the PDF branch, reached after publishing and display or
            ' after the fallback viewer started.
            nichts_machen = False

        End If

        ' This cleanup runs only when no branch exited early: the status text is cleared and the
        ' cursor goes back to the arrow.
        iBS_SetStatusText("")
        Me.Refresh()

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Arrow
        ' In black-and-white mode L_HOLE_MA is called as the last step of the routine.
        If tsm_SW.Checked Then L_HOLE_MA()

    End Sub


End Class
