' Partial form code for a window that shows a grid of surcharge factors (ZFANZ) and exports it.
' Menu handlers pick one of five mutually exclusive options and reload the grid through L_HOLE_KA.
' The export button writes the grid to an Excel file, a PDF file, or both. Both files share one
' base path built from TMPDIR and the user name. While the PDF is built, the shared flag
' nichts_machen is set. Afterwards, if the black-and-white option is checked, the grid is reloaded
' to replace the colours that export overwrote.
Imports GL

Partial Friend Class KABZG111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' StartMerker blocks this handler, so the window is not resized while it is set.
        If StartMerker Then Exit Sub
        ' Resets the window to a fixed 1205 x 750 size at the top-left of the desktop. The stored
        ' X_POS/Y_POS are zeroed first, so the new bounds and those fields agree.
        X_POS = 0 : Y_POS = 0
        Me.Width = 1205 : Me.Height = 750
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ' Runs only after the new bounds are applied, so L_SETZE_VG works on the reset window
        ' geometry.
        L_SETZE_VG()
    End Sub

    Private Sub KABZG111_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        Dim LocX As Integer
        Dim LocY As Integer
        LocX = Me.Location.X : LocY = Me.Location.Y
        ' Puts the current window position into the status bar on every move, e.g. "X=40 Y=12".
        Me.iBS_SetStatusText("X=" & LocX & " Y=" & LocY)
        Me.Refresh()
    End Sub

    Private Sub tsm_08_Click(sender As Object, e As EventArgs) Handles tsm_08.Click
        ' The five handlers for tsm_08 to tsm_12 act as one radio group. If the clicked item reads
        ' as unchecked, it is checked again and nothing reloads, so one option always stays
        ' selected. Otherwise the four siblings are cleared and the grid is reloaded.
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            ' Reopens the Options and Grad menus so the user can keep choosing without navigating
            ' back.
            tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        ' Reloads the grid only after the siblings are unchecked, so L_HOLE_KA sees exactly one
        ' checked option.
        L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_09_Click(sender As Object, e As EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_10_Click(sender As Object, e As EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_11_Click(sender As Object, e As EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_KA()
        tsm_OPTIONEN.ShowDropDown() : tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' Updates the export caption each time the Functions menu is entered, so it names the
        ' formats currently ticked. If neither format is ticked, the caption keeps its previous
        ' text.
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        Else
            If tsm_EXART_PDF.Checked = True Then tsm_EXCEL.Text = "Export --> PDF"
            If tsm_EXART_EXCEL.Checked = True Then tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' The menu item and the button share one export path through B_Excel_Click.
        B_Excel.PerformClick()
    End Sub

    Private Sub B_Excel_Click(sender As Object, e As EventArgs) Handles B_Excel.Click
        Dim Datei_EXCEL As String
        Dim Datei_PDF As String
        Dim dateherkunft As String
        ' With no temp directory set, the user gets an error dialog and nothing is exported.
        If TMPDIR = "" Then
            ASKText = ""
            ' ASK dialogs are built in ASKText from keyed slots: T0–T5 hold text lines, B0–B5 hold
            ' button captions and BI holds the icon. Every slot is written, so no text from an
            ' earlier dialog carries over.
            PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            'Buttons
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            'Icon
            PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
        ' Base path for both exports. No separator is inserted, so with TMPDIR "C:\tmp\" and user
        ' "abc" the files become "C:\tmp\abc.xls" and "C:\tmp\abc.pdf".
        dateherkunft = TMPDIR & AppVar.BENUTZER
        Datei_PDF = ""
        Datei_EXCEL = ""
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' For black-and-white output, every cell is forced to black on white before exporting.
        ' This changes the live grid, which is why L_HOLE_KA runs again at the end when this
        ' option is set.
        If tsm_SW.Checked = True Then
            Dim U_Row As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each U_Row In ZFANZ.Rows
                For Each Zelle As Infragistics.Win.UltraWinGrid.UltraGridCell In U_Row.Cells
                    Zelle.Appearance.ForeColor = Color.Black
                    Zelle.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' If no format is ticked, Excel becomes the default, so the button always produces at
        ' least one file.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
        If tsm_EXART_EXCEL.Checked = True Then
            Datei_EXCEL = dateherkunft & ".xls"
            Try
                ' An existing file is deleted before it is written again. If the delete fails, for
                ' example because the file is open, the user is warned but the export is still
                ' attempted.
                If System.IO.File.Exists(Datei_EXCEL) = True Then System.IO.File.Delete(Datei_EXCEL)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & Datei_EXCEL & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                'Buttons
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                'Icon
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & Datei_EXCEL & "]") : Me.Refresh()
                ' Any failure while exporting or starting Excel is caught silently, and control
                ' moves on to the PDF branch.
                UltraGridExcelExporter.Export(ZFANZ, Datei_EXCEL) : Process.Start("excel.exe", Chr(34) & Datei_EXCEL & Chr(34))
            Catch ex As Exception
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            Datei_PDF = dateherkunft & ".pdf"
            Try
                If System.IO.File.Exists(Datei_PDF) = True Then System.IO.File.Delete(Datei_PDF)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & Datei_PDF & "'kann nicht geöffnet werden!")
                PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                'Buttons
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                'Icon
                PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try
            ' The flag stays set for the whole PDF export and is cleared at the end of this
            ' branch or before the early exit below.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & Datei_PDF & "]") : Me.Refresh()
            Dim Report As New Infragistics.Documents.Reports.Report.Report()
            ' The grid is exported into a single section. That section's page numbering prints
            ' centred at the bottom of every page, the first page included, counting from 1.
            Dim S_1 As Infragistics.Documents.Reports.Report.Section.ISection = Report.AddSection()
            Dim PN As Infragistics.Documents.Reports.Report.Section.PageNumbering = S_1.PageNumbering
            ' [Page #] and [TotalPages] are placeholders that the report fills in per page. The
            ' current date and PROJEKT_ANZ are fixed into the text here.
            PN.Template = "Zuschlagsfaktoren - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            PN.SkipFirst = False
            PN.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            PN.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Center
            PN.First = 1
            ' Paper size and orientation must be set on the exporter before Export, because Export
            ' lays out the pages. Landscape is used when tsm_QUER is checked.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            UltraGridDocumentExporter.Export(ZFANZ, S_1)
            Try
                ' The first attempt publishes the PDF and hands it to PDF_Anzeige. If publishing,
                ' displaying or the Word prompt throws, the outer Catch tries Acrobat Reader
                ' instead.
                Report.Publish(Datei_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", Datei_PDF)
                If WORD_Aufruf = True Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")

                    'Buttons
                    PutItemID(ASKText, "B0", "Nein")
                    PutItemID(ASKText, "B1", "Ja")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")

                    'Icon
                    PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0

                    ASK()
                    ' Word is started only when ASK leaves DollarStatus at 2. Any other value
                    ' skips it.
                    If DollarStatus = 2 Then
                        Try
                            ' IndexOf returns -1 when ".pdf" is absent, so the extension is
                            ' appended only when the name lacks it. A failure to start Word is
                            ' reported through GL.Fehlermeldung and does not reach the outer
                            ' handlers.
                            If Not (Datei_PDF.ToLower.IndexOf(".pdf") < 0) Then
                                Process.Start("WINWORD.EXE", Chr(34) & Datei_PDF & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & Datei_PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                    End If
                End If
            Catch
                Try
                    ' Fallback viewer: opens the file in AcroRd32.exe and then offers the same
                    ' Word hand-off as the main path.
                    Process.Start("AcroRd32.exe", Chr(34) & Datei_PDF & Chr(34))
                    If WORD_Aufruf = True Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")

                        'Buttons
                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")

                        'Icon
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0

                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                If Not (Datei_PDF.ToLower.IndexOf(".pdf") < 0) Then
                                    Process.Start("WINWORD.EXE", Chr(34) & Datei_PDF & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & Datei_PDF & ".pdf" & Chr(34))
                                End If
                            Catch ex As Exception
                                Dim FEHLER As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    ASKText = ""
                    ' Reached only when both the normal display and the Acrobat fallback fail. The
                    ' message shows the configured PDFVIEWER so the user can check it.
                    PutItemID(ASKText, "T0", "Die Datei '" & Datei_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    'Buttons
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    'Icon
                    PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                    nichts_machen = False
                    iBS_SetStatusText("")
                    Me.Refresh()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                    If tsm_SW.Checked = True Then L_HOLE_KA()
                    ' Leaves after the flag, status text, cursor and grid are reset as below.
                    Exit Sub
                End Try
            End Try
            ' Normal end of the PDF branch, releasing the flag set before the export.
            nichts_machen = False
        End If
        ' Common cleanup for every path that does not exit early: clears the status text and
        ' restores the arrow cursor. It also reloads the grid if black-and-white recolouring was
        ' applied.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        If tsm_SW.Checked = True Then
            L_HOLE_KA()
        End If
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Briefly shows F8Farbe on the button as click feedback. The Refresh and 100 ms pause make
        ' the colour visible before the work starts.
        F8.BackColor = F8Farbe : Me.Refresh() : System.Threading.Thread.Sleep(100)
        ' Saves first and then reloads, so the grid shows the stored state. The button then gets
        ' the colour F8_FARBE_H.
        L_SPEICHERN() : L_HOLE_KA() : F8.BackColor = F8_FARBE_H
    End Sub

    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        ' Delegates to the toolbar's New button, so both controls run the same handler.
        tsb_NEU.PerformClick()
    End Sub

End Class
