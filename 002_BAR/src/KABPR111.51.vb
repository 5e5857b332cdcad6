' Loads every address from GLADRES into a new table, shows it in the grid ADANZ and exports that
' grid to a PDF file, an Excel file or both under the temp directory. When the debtor-number menu
' item is checked, each address row first gets a KONTO_DEB value from a separate FIPERS query per
' address. The grid must be bound before either export runs, because both exporters read ADANZ and
' not the DataTable. The handler uses form-wide state, including cnnPGMDBIBS, daGLADRES,
' dtGLADRES, daFIPERS, TMPDIR and the menu check states.
Imports System.Data.Odbc
Imports GL

Partial Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '################################################
    'Ausgewählte Adressen
    '################################################
    Private Sub tsm_AD_ALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_AD_ALL.Click
        ' The same variable holds the address command and then a fresh command for each row of the
        ' debtor loop; each command is disposed in its own Finally block.
        Dim sCommand As OdbcCommand
        Dim CON As String
        Dim KOM As String
        Dim PDF As String


        'Test ob TMP festliegt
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

        ' Detaches the grid from the previous table before dtGLADRES is replaced by a new one.
        ADANZ.DataSource = Nothing

        sCommand = New OdbcCommand

        Try
            sCommand.Parameters.Clear()
            sCommand.Connection = cnnPGMDBIBS

            ' The sort order comes from whichever of the two sort menu items is checked, by IDENT
            ' or by NAME1.
            If Me.tsm_AD_ALL_IDENT.Checked Then
                sCommand.CommandText = "SELECT * FROM GLADRES ORDER BY IDENT"
            ElseIf Me.tsm_AD_ALL_NAME.Checked Then
                sCommand.CommandText = "SELECT * FROM GLADRES ORDER BY NAME1"
            End If

            sCommand.CommandType = CommandType.Text

            daGLADRES.SelectCommand = sCommand
            ' A new table on each click is needed because DataAdapter.Fill appends rows, so
            ' reusing the old table would duplicate addresses from earlier runs.
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            ' With no addresses the handler shows a message, sets DollarStatus to -1 and ends,
            ' which leaves the grid unbound.
            If dtGLADRES.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Anschriften gefunden!")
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
                DollarStatus = -1

                Exit Sub
            End If

            ADNR = dtGLADRES.Rows.Count

        Catch ex As Exception

            ' Query errors are reported through Fehlermeldung with the current stack trace and end
            ' the handler; the Finally block still disposes the command.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")

            Exit Sub
        Finally
            If sCommand IsNot Nothing Then sCommand.Dispose()
        End Try

        ' One FIPERS query runs per address, so 500 addresses cost 500 round trips on cnnPGMDBIBS.
        If Me.tsm_AD_ALL_KDNR.Checked Then

            iBS_SetStatusText("Einlesen der Debitorennummern aktiv...")
            Me.Refresh()

            ' The progress bar is sized to the address count with "EIN", advanced once per row and
            ' closed with "AUS" after the loop.
            L_PB_ANZ("EIN", dtGLADRES.Rows.Count)

            For i As Integer = 0 To dtGLADRES.Rows.Count - 1 Step 1

                UPB.PerformStep()

                sCommand = New OdbcCommand

                Try
                    sCommand.Parameters.Clear()
                    sCommand.Connection = cnnPGMDBIBS

                    sCommand.CommandText = "SELECT * FROM FIPERS WHERE IDENT_ADRESSE = ? AND KTOA = ?"

                    ' ODBC binds the ? markers by position and ignores the parameter names, so
                    ' IDENT_ADRESSE has to be added before KTOA.
                    sCommand.Parameters.Add("IDENT_ADRESSE", OdbcType.Int).Value = iBSInt(dtGLADRES.Rows(i)("IDENT"))
                    sCommand.Parameters.Add("KTOA", OdbcType.Char).Value = "D"

                    sCommand.CommandType = CommandType.Text

                    daFIPERS.SelectCommand = sCommand
                    dtFIPERS = New DataTable
                    daFIPERS.Fill(dtFIPERS)

                    ' Only the first matching FIPERS row is used. An address with two debtor
                    ' accounts gets the KTO of whichever row the driver returns first, and an
                    ' address with none keeps its KONTO_DEB value from GLADRES.
                    If dtFIPERS.Rows.Count > 0 Then
                        dtGLADRES.Rows(i)("KONTO_DEB") = iBSInt(dtFIPERS.Rows(0)("KTO"))
                    End If

                Catch ex As Exception

                Finally
                    If sCommand IsNot Nothing Then sCommand.Dispose()
                End Try

            Next i

        End If

        L_PB_ANZ("AUS", 0)

        Try
            ' Binding happens after the debtor loop, so the grid and both exports show the filled
            ' KONTO_DEB values.
            ADANZ.DataSource = dtGLADRES
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Both export files share this base path. For example, TMPDIR "C:\Temp\" and user "abc"
        ' give C:\Temp\abc.pdf and C:\Temp\abc.xls, and each run overwrites the files of the
        ' previous run.
        KOM = TMPDIR & AppVar.BENUTZER
        CON = ""
        PDF = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Every cell of every grid row is reset to black text on white before any export runs.
        If Me.tsm_SW.Checked Then
            'Farbe ZURÜCKSETZEN
            Dim myUR As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each myUR In ADANZ.Rows
                Dim myUC As Infragistics.Win.UltraWinGrid.UltraGridCell
                For Each myUC In myUR.Cells
                    myUC.Appearance.ForeColor = System.Drawing.Color.Black
                    myUC.Appearance.BackColor = System.Drawing.Color.White
                Next
            Next
        End If

        If Me.tsm_EXART_PDF.Checked Then

            ' An old file is deleted first. If the delete fails, for example because the file is
            ' still open in a viewer, the user is told and the export still goes ahead.
            PDF = KOM & ".pdf"

            Try
                If System.IO.File.Exists(PDF) Then System.IO.File.Delete(PDF)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDF & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

            ' nichts_machen stays True for the whole PDF step and is cleared again after it.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDF & "]")
            Me.Refresh()

            Dim doc As New Infragistics.Documents.Reports.Report.Report

            Dim sec As Infragistics.Documents.Reports.Report.Section.ISection = doc.AddSection()

            Dim pn As Infragistics.Documents.Reports.Report.Section.PageNumbering = sec.PageNumbering
            ' The [Page #] and [TotalPages] placeholders are filled in when the report is
            ' published. Date.Today is turned into text in the current culture's format.
            pn.Template = "Adressen" + " - Seite [Page #] von [TotalPages] - " & Date.Today

            pn.SkipFirst = False

            pn.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            pn.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pn.First = 1

            ' The paper is always A4; only the orientation depends on tsm_QUER.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If Me.tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' Exporting only fills the report section; nothing is written to disk until Publish.
            UltraGridDocumentExporter.Export(ADANZ, sec)

            Try

                iBS_SetStatusText("Starten von PDF aktiv...[-->" & PDF & "]")
                Me.Refresh()


                ' Publish writes the PDF file, then a short pause comes before PDF_Anzeige is
                ' asked to show it.
                doc.Publish(PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Threading.Thread.Sleep(100)
                PDF_Anzeige("A", PDF)

                ' Word is offered only when WORD_Aufruf is set. DollarStatus is reset to 0 before
                ' ASK and read back afterwards, and only the value 2 starts Word.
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
                            ' The path is wrapped in quotes so that directories with spaces arrive
                            ' as one argument, and ".pdf" is appended when the name lacks it.
                            If PDF.ToLower().IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", """" & PDF & """")
                            Else
                                Process.Start("WINWORD.EXE", """" & PDF & ".pdf""")
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim Fehler As New Fehlermeldung(st, ex, False, "")
                        End Try
                    End If

                End If


            Catch ex As Exception
                ' If publishing, showing the file or starting Word throws, the code tries
                ' AcroRd32.exe directly and repeats the Word prompt. If that also fails, a message
                ' naming PDFVIEWER is shown and the handler ends.
                Try
                    Process.Start("AcroRd32.exe", """" & PDF & """")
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
                                If PDF.ToLower().IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", """" & PDF & """")
                                Else
                                    Process.Start("WINWORD.EXE", """" & PDF & ".pdf""")
                                End If
                            Catch ex1 As Exception
                                Dim st As New StackTrace()
                                Dim Fehler As New Fehlermeldung(st, ex1, False, "")
                            End Try
                        End If
                    End If
                Catch e1 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                End Try
            End Try

            nichts_machen = False


        End If

        ' When neither export type is checked, Excel becomes the default, so every run that
        ' reaches this point writes at least one file.
        If Not Me.tsm_EXART_EXCEL.Checked And Not Me.tsm_EXART_PDF.Checked Then Me.tsm_EXART_EXCEL.Checked = True

        If Me.tsm_EXART_EXCEL.Checked Then

            ' The Excel file follows the same delete-first rule as the PDF file, with the same
            ' message when the old file cannot be removed.
            CON = KOM & ".xls"

            Try
                If System.IO.File.Exists(CON) Then System.IO.File.Delete(CON)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & CON & "'kann nicht geöffnet werden! [Eventuell ist sie schon geöffnet?]")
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

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & CON & "]")
                Me.Refresh()


                ' The grid is written to the .xls path, and excel.exe is then started with the
                ' quoted path.
                UltraGridExcelExporter.Export(ADANZ, CON)

                Process.Start("excel.exe", Chr(34) & CON & Chr(34))

            Catch ex As Exception

            End Try


        End If


        ' Clears the status text and restores the normal cursor after both export steps.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow


    End Sub


End Class
