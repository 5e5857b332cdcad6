' Menu and toolbar handlers for a form that shows its list in the grid OZANZ and exports it. The
' items tsm_10 to tsm_12 act as one choice group with tsm_08 and tsm_09: picking one clears the
' others and rebuilds the list through L_OZ_LIST. Several items open another form modally while
' this form is disabled, then reload data through L_HOLE_KA or L_HOLE_PS. The Excel item may first
' ask whether to also save into the folder BAUAKTE_PROJEKT, then L_EXCEL writes OZANZ to an .xls
' and/or .pdf file. Prompts share ASKText and DollarStatus through ASK, and nichts_machen is
' raised while grid cells are edited.
Imports System.Data.SqlClient
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Menüroutinen"

    ''' <summary>
    ''' If Checked reads False here, the item is set back to checked and the handler leaves without
    ''' rebuilding, so the group cannot end with nothing selected. Otherwise the four sibling items
    ''' are cleared and L_OZ_LIST rebuilds the list for the new choice. Both paths reopen
    ''' tsm_OPTIONEN and tsm_GRAD so the user stays inside the submenu.
    ''' </summary>
    Private Sub tsm_10_Click(sender As System.Object, e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked Then
        Else
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same choice-group logic as tsm_10_Click, with tsm_11 as the selected item.
    ''' </summary>
    Private Sub tsm_11_Click(sender As System.Object, e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked Then
        Else
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same choice-group logic as tsm_10_Click, with tsm_12 as the selected item.
    ''' </summary>
    Private Sub tsm_12_Click(sender As System.Object, e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens KABML220 modally and disables this form meanwhile. Finally re-enables the form on both
    ''' the normal and the error path. On an exception, Exit Sub skips the reload, while Finally
    ''' still runs first. After a normal close, L_HOLE_KA reloads the data the dialog may have
    ''' changed.
    ''' </summary>
    Private Sub tsm_KABML220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABML220.Click
        Dim child As New KABML220
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            ' StackTrace(True) captures file and line information, which is handed to
            ' GL.Fehlermeldung together with the exception.
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_KA()
    End Sub

    ''' <summary>
    ''' Same modal pattern as tsm_KABML220_Click, but the reload afterwards is L_HOLE_PS.
    ''' </summary>
    Private Sub tsm_KABUB220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABUB220.Click
        Dim child As New KABUB220
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_PS()
    End Sub

    ''' <summary>
    ''' Same modal pattern, followed by L_HOLE_PS after a normal close.
    ''' </summary>
    Private Sub tsm_KABNO220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABNO220.Click
        Dim child As New KABNO220
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_PS()
    End Sub

    ''' <summary>
    ''' Same modal pattern, followed by L_HOLE_PS after a normal close.
    ''' </summary>
    Private Sub tsm_KABUM218_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABUM218.Click
        Dim child As New KABUM218
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        L_HOLE_PS()
    End Sub


    ''' <summary>
    ''' Tooltips follow the check state tsm_TT has when this runs. The options menu is reopened so
    ''' the user can keep toggling.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The tooltip mentions the Bauakte folder only when BAUAKTE_PROJEKT is non-empty.
    ''' </summary>
    Private Sub tsm_EXCEL_MouseEnter(sender As Object, e As System.EventArgs) Handles tsm_EXCEL.MouseEnter
        If BAUAKTE_PROJEKT = "" Then
            tsm_EXCEL.ToolTipText = "Übergabe der Kalkulation nach Excel"
        Else
            tsm_EXCEL.ToolTipText = "Übernahme der Kalkulation nach Excel und in die Bauakte: " & BAUAKTE_PROJEKT
        End If
    End Sub

    Private Sub tsm_EXCEL_MouseLeave(sender As Object, e As System.EventArgs) Handles tsm_EXCEL.MouseLeave
        tsm_EXCEL.ToolTipText = ""
    End Sub

    ''' <summary>
    ''' With no Bauakte folder set, the export goes straight to the temp name. Otherwise the user
    ''' chooses between also filing it in the folder, temp only, or cancel.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXCEL.Click
        If BAUAKTE_PROJEKT = "" Then
            L_EXCEL("")
        Else
            ' ASKText is rebuilt from empty as keyed items: T0 to T5 are text lines, B0 to B5 are
            ' button captions, and BI is passed as given. Empty entries are left unused.
            ASKText = ""
            PutItemID(ASKText, "T0", "Soll die Kalkulation zusätzlich in der Bauakte gespeichert werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", BAUAKTE_PROJEKT)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Nein")
            PutItemID(ASKText, "B2", "Abbruch")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "?")
            ' DollarStatus is reset before ASK so a value left over from an earlier prompt cannot
            ' be read as this answer.
            DollarStatus = 0
            ASK()
            ' 1 is the first button (OK, also save to the Bauakte). 2 is the second (Nein, temp
            ' file only). Any other value, including Abbruch or 0, ends without exporting.
            If DollarStatus = 1 Then
                L_EXCEL(BAUAKTE_PROJEKT)
            ElseIf DollarStatus = 2 Then
                L_EXCEL("")
            Else
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' TMPFILE is a base name without the final extension; ".xls" or ".pdf" is appended per format
    ''' below. _ba only decides which branch runs; the folder itself is read from BAUAKTE_PROJEKT.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)
        Dim TMPFILE As String = TMPDIR & AppVar.BENUTZER
        Dim EXCELFILE As String = ""
        Dim PDFFILE As String = ""
        ' In black-and-white mode every cell is forced to black on white before export. The
        ' L_OZ_LIST call at the end rebuilds the list, and with it the normal colours.
        If Me.tsm_SW.Checked Then
            For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                For Each oCell As Infragistics.Win.UltraWinGrid.UltraGridCell In oRow.Cells
                    oCell.Appearance.ForeColor = Color.Black
                    oCell.Appearance.BackColor = Color.White
                Next
            Next
        End If


        If _ba = "" Then
        Else
            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Refresh()
            Dim zahl As Integer = 0
            ' Month, day, hour and minute are padded to two digits. For example, month 3, day 5,
            ' hour 9 and minute 7 give "YYYY_03_05__09_07", so the file names sort by time.
            Dim _datum_str As String = Month(Date.Now)
            zahl = _datum_str.Length
            If zahl = 1 Then
                _datum_str = 0 & _datum_str
            End If
            Dim _tag_str As String = DateAndTime.Day(Date.Now)
            zahl = _tag_str.Length
            If zahl = 1 Then
                _tag_str = 0 & _tag_str
            End If

            Dim _stunde_str As String = Hour(Date.Now)
            zahl = _stunde_str.Length
            If zahl = 1 Then
                _stunde_str = 0 & _stunde_str
            End If

            Dim _minute_str As String = Minute(Date.Now)
            zahl = _minute_str.Length
            If zahl = 1 Then
                _minute_str = 0 & _minute_str
            End If

            Dim _jahr_str As String = Date.Now.Year & "_" & _datum_str & "_" & _tag_str & "__" & _stunde_str & "_" & _minute_str
            ' This name already ends in ".xls", and the format suffix is appended later, so the
            ' files come out as "....xls.xls" or "....xls.pdf".
            TMPFILE = BAUAKTE_PROJEKT & "\" & _jahr_str & "_" & "Kurzkalkulation_" & "[" & AppVar.BENUTZER & "]" & ".xls"
            ' The Bauakte folder is created on demand, so the export cannot fail on a missing
            ' directory.
            If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' For PDF, the KURZ texts in the grid are flattened to one line and cut to 40 characters.
        ' These are the grid's own cell values, not a copy. nichts_machen stays raised for the
        ' whole loop, and a failing truncation on a row is ignored.
        If Me.tsm_EXART_PDF.Checked = True Then
            nichts_machen = True
            For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
                oRow.Cells("KURZ").Value = oRow.Cells("KURZ").Value.replace(vbCrLf, " ")
                Try
                    If oRow.Cells("KURZ").Value.Length > 40 Then
                        oRow.Cells("KURZ").Value = oRow.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception

                End Try
            Next
            nichts_machen = False
        End If
        ' If neither format is checked, Excel becomes the default, so the export always produces
        ' at least one file.
        If Me.tsm_EXART_EXCEL.Checked = False And Me.tsm_EXART_PDF.Checked = False Then
            Me.tsm_EXART_EXCEL.Checked = True
        End If
        If Me.tsm_EXART_EXCEL.Checked = True Then
            ' An old file with the same name is deleted first. If the delete fails, for example
            ' because the file is open, a one-button message is shown and the export is still
            ' attempted.
            EXCELFILE = TMPFILE & ".xls"
            Try
                If IO.File.Exists(EXCELFILE) Then
                    IO.File.Delete(EXCELFILE)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCELFILE & "'" & "kann nicht geöffnet werden!")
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
            ' The grid is written with UltraGridExcelExporter and then opened in excel.exe, with
            ' the path quoted for spaces. Errors in this step are swallowed without a message.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCELFILE & "]")
                Refresh()
                Me.UltraGridExcelExporter.Export(Me.OZANZ, EXCELFILE)
                Process.Start("excel.exe", Chr(34) & EXCELFILE & Chr(34))
            Catch EX As Exception

            End Try
        End If
        If Me.tsm_EXART_PDF.Checked Then
            PDFFILE = TMPFILE & ".pdf"
            Try
                If IO.File.Exists(PDFFILE) Then
                    IO.File.Delete(PDFFILE)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFFILE & "'" & "kann nicht geöffnet werden!")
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

            ' nichts_machen is raised for the whole PDF build and lowered again at the end of this
            ' branch.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFFILE & "]")
            Refresh()

            Dim report As New Infragistics.Documents.Reports.Report.Report()

            ' add a section to the report 
            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            Dim _pageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = section1.PageNumbering
            ' The footer template uses the placeholders [Page #] and [TotalPages], which the
            ' report fills per page, plus today's date and the project value A_PROJEKT.
            _pageNumbering.Template = "Kalkulation" & " - " & "Seite [Page #] von [TotalPages]" & " - " & Date.Today & " - " & A_PROJEKT.Value
            _pageNumbering.SkipFirst = False
            _pageNumbering.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            _pageNumbering.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
            _pageNumbering.First = 1

            ' The paper is always A4; tsm_QUER chooses landscape, otherwise portrait.
            Me.UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If Me.tsm_QUER.Checked = True Then
                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                Me.UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid must be rendered into section1 before Publish, or the published PDF would
            ' have no grid content.
            Me.UltraGridDocumentExporter.Export(Me.OZANZ, section1)

            ' export the report to a PDF document 
            Try
                ' After Publish, PDF_Anzeige shows the file. If publishing or display throws, the
                ' Catch below tries AcroRd32.exe instead. If that also fails, a message names the
                ' file and the viewer set in PDFVIEWER.
                report.Publish(PDFFILE, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDFFILE)
                ' The Word offer appears only when WORD_Aufruf is set. Here the buttons are
                ' reversed: B0 is Nein and B1 is Ja, so DollarStatus 2 means open in Word.
                If WORD_Aufruf = True Then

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
                            ' PDFFILE always contains ".pdf" because it was built with that suffix
                            ' above, so the first branch is the one taken.
                            If PDFFILE.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & PDFFILE & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & PDFFILE & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace(True)
                            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
                        End Try
                    End If
                End If
            Catch ex As Exception
                Try
                    Process.Start("AcroRd32.exe", Chr(34) & PDFFILE & Chr(34))
                    ' Same Word offer as after a successful Publish, reached here after starting
                    ' the fallback viewer.
                    If WORD_Aufruf = True Then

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
                                If PDFFILE.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFFILE & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & PDFFILE & ".pdf" & Chr(34))
                                End If
                            Catch EX2 As Exception
                                Dim st As New StackTrace(True)
                                Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, EX2, False)
                            End Try
                        End If
                    End If

                Catch ex2 As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei " & "'" & PDFFILE & "' " & "ist nicht vorhanden" & " " & "oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
            End Try
            nichts_machen = False
        End If
        ' The status text, cursor and (in black-and-white mode) the list are reset on every path
        ' through the method, including after swallowed export errors.
        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        If Me.tsm_SW.Checked Then
            L_OZ_LIST()
        End If

    End Sub


    ''' <summary>
    ''' Same modal pattern as the other dialogs, but no data is reloaded after KABPF220 closes.
    ''' </summary>
    Private Sub tsm_KABPF220_Click(sender As System.Object, e As System.EventArgs) Handles tsm_KABPF220.Click
        Dim child As New KABPF220
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub


    Private Sub tsb_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button forwards to the menu item, so both run the same handler.
        Me.tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' QUICKY receives this form's name and a caption. After it closes, a non-empty FolgeProgramm
    ''' triggers F7.PerformClick. An exception skips that step through Exit Sub.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUICKY.Click
        Dim child As New QUICKY
        child.QUICKY_NAM = Me.Name
        child.QUICKY_BEZ = "213" & vbCrLf & "K u r z k a l k u l a t i o n"
        child.ShowInTaskbar = False
        Try
            Me.Enabled = False
            child.AutoScroll = True
            child.ShowInTaskbar = False
            child.ShowDialog()
            child.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim e1 As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        If FolgeProgramm = "" Then
        Else
            F7.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Cycles KURZ and LANG through sizes 10, 12 and 8, and the button text shows the size the next
    ''' click will apply. "Font 10" sets 10 and relabels the button "Font 12". "Font 12" sets 12 and
    ''' relabels it "Font 8". Any other text sets 8 and relabels it "Font 10".
    ''' </summary>
    Private Sub B_FONT_Click(sender As System.Object, e As System.EventArgs) Handles B_FONT.Click
        If B_FONT.Text = "Font 10" Then
            KURZ.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            LANG.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            KURZ.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            LANG.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            KURZ.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            LANG.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub


    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        ' The work is delegated entirely to KAS111.KAS111_FASTVIEWER_CLIENT.
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

#End Region


End Class
