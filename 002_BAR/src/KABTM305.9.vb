' Exports the OZANZ grid to Excel, PDF or both, and holds the form's smaller menu, button and
' checkbox handlers. L_EXCEL picks a base file name: either the TMP folder plus the user, or a
' time-stamped name in the BAUAKTE_PROJEKT folder. It may first recolour the grid or shorten its
' texts for the export, and because those edits change the grid itself, it reloads the grid
' through L_OZ_LIST afterwards. The other handlers read the info folder from the KAVOR table and
' open ANZINFO, cycle the fonts of KURZ and LANG, and open KABPO113 modally and then reload the
' grid. The remaining handlers keep the options menu open, block minimising while modal, and
' highlight CB_M0 while it has focus.
Imports System.Data.Odbc
Imports System.IO
Imports System.Data
Imports su = CYLARIA.ENTW.iBS
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Reports.Report.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Public Class KABTM305
    Inherits iBSForm

    ''' <summary>
    ''' Only whether _ba is empty matters here: empty writes TMPDIR &amp; user, anything else writes
    ''' a time-stamped file into BAUAKTE_PROJEKT. The extension is added later, so the Excel and PDF
    ''' files share one base name.
    ''' </summary>
    Private Sub L_EXCEL(ByVal _ba As String)

        ' Without a TMP folder setting there is no usable default path, so the export stops before
        ' any grid change or file access.
        If TMPDIR = "" Then
            ASKText = ""
            Call PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
            DollarStatus = 0
            Call ASK()
            Exit Sub
        End If

        ' This default base has no separator between folder and user, so TMPDIR is expected to end
        ' with a backslash.
        Dim fn As String = TMPDIR & AppVar.BENUTZER
        Dim fn_EXCEL As String = ""
        Dim fn_PDF As String = ""

        If _ba = "" Then
        Else

            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()

            ' Each date part is padded to two digits so that names sort by time. For example,
            ' month 7 gives "7" (length 1) and becomes "07".
            Dim le As Integer = 0
            Dim mo As String = CStr(Date.Now.Month)
            le = mo.Length
            ' Concatenating the integer 0 with a string gives the text "0", so "7" becomes "07".
            If le = 1 Then mo = 0 & mo

            Dim ta As String = CStr(Date.Now.Day)
            le = ta.Length
            If le = 1 Then ta = 0 & ta

            Dim st As String = CStr(Date.Now.Hour)
            le = st.Length
            If le = 1 Then st = 0 & st

            Dim mi As String = CStr(Date.Now.Minute)
            le = mi.Length
            If le = 1 Then mi = 0 & mi

            Dim se As String

            ' The pattern is year_MM_DD__HH_mm. Seconds are left out, so two exports by the same
            ' user within one minute get the same name, and the older file is deleted further
            ' down.
            se = CStr(Date.Now.Year) & "_" & mo & "_" & ta & "__" & st & "_" & mi
            fn = BAUAKTE_PROJEKT & "\" & se & "_Schnellfaktura_[" & AppVar.BENUTZER & "]"

            ' CreateDirectory also creates any missing parent folders, so a new project folder
            ' works on its first export.
            If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

        End If

        Cursor.Current = Cursors.WaitCursor

        ' The black-on-white option changes the appearance of every grid cell, so the export
        ' carries no screen colours. The grid stays that way until L_OZ_LIST reloads it at the
        ' end. nichts_machen is raised around the loop and cleared right after.
        If tsm_SW.Checked = True Then
            nichts_machen = True

            Dim row1 As UltraGridRow
            For Each row1 In OZANZ.Rows

                Dim cell6 As UltraGridCell
                For Each cell6 In row1.Cells
                    cell6.Appearance.ForeColor = System.Drawing.Color.Black
                    cell6.Appearance.BackColor = System.Drawing.Color.White
                Next
            Next
            nichts_machen = False
        End If

        ' For PDF, line breaks in KURZ become spaces, LTEX is emptied and KURZ is cut to 40
        ' characters: a 55-character text keeps characters 0 to 39. This edits the grid before
        ' either export, so if Excel is also checked, the Excel file gets the shortened texts too.
        If tsm_EXART_PDF.Checked = True Then
            nichts_machen = True

            Dim row1 As UltraGridRow
            For Each row1 In OZANZ.Rows

                row1.Cells("KURZ").Value = row1.Cells("KURZ").Value.replace(vbNewLine, " ")
                row1.Cells("LTEX").Value = ""

                ' A failure when measuring or cutting a row's text is swallowed, so that row keeps
                ' its text and the loop goes on with the next row.
                Try
                    If row1.Cells("KURZ").Value.Length > 40 Then
                        row1.Cells("KURZ").Value = row1.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception

                End Try

            Next
            nichts_machen = False
        End If

        ' With neither format checked, Excel is chosen, and the menu checkmark stays set for later
        ' exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then

            fn_EXCEL = fn & ".xls"

            'erst die vorhandene Datei löschen
            Try
                ' The old file is removed first so the new export is not blocked by it. If
                ' deletion fails, the message is shown and the export is still attempted.
                If System.IO.File.Exists(fn_EXCEL) Then
                    System.IO.File.Delete(fn_EXCEL)
                End If
            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Datei '" & fn_EXCEL & "'kann nicht geöffnet werden!")
                Call PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
                DollarStatus = 0
                Call ASK()
            End Try

            Try

                iBS_SetStatusText("Starten von Excel aktiv...[-->" & fn_EXCEL & "]")
                Me.Refresh()

                ' The grid is written first and Excel is started only afterwards. The path is put
                ' in quotes so folder or user names with spaces reach Excel as one argument. A
                ' failure of either step shows the same message.
                UltraGridExcelExporter.Export(OZANZ, fn_EXCEL)

                System.Diagnostics.Process.Start("excel.exe", """" & fn_EXCEL & """")

            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Datei '" & fn_EXCEL & "'kann nicht geöffnet werden!")
                Call PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
                DollarStatus = 0
                Call ASK()
            End Try

        End If

        If tsm_EXART_PDF.Checked = True Then

            fn_PDF = fn & ".pdf"

            Try
                ' As for Excel, a failed delete is only reported, and the PDF is still built.
                If System.IO.File.Exists(fn_PDF) Then
                    System.IO.File.Delete(fn_PDF)
                End If
            Catch ex As Exception
                ASKText = ""
                Call PutItemID(ASKText, "T0", "Die Datei '" & fn_PDF & "'kann nicht geöffnet werden!")
                Call PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                Call PutItemID(ASKText, "T2", "")
                Call PutItemID(ASKText, "T3", "")
                Call PutItemID(ASKText, "T4", "")
                Call PutItemID(ASKText, "T5", "")
                Call PutItemID(ASKText, "B0", "OK")
                Call PutItemID(ASKText, "B1", "")
                Call PutItemID(ASKText, "B2", "")
                Call PutItemID(ASKText, "B3", "")
                Call PutItemID(ASKText, "B4", "")
                Call PutItemID(ASKText, "B5", "")
                Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
                DollarStatus = 0
                Call ASK()
            End Try

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & fn_PDF & "]")
            Me.Refresh()
            ' The report gets one section, and the grid is later exported into that section.
            Dim objReport As Infragistics.Documents.Reports.Report.Report = New Infragistics.Documents.Reports.Report.Report()

            ' The page numbering is set on this section before the grid is exported into it.
            Dim objSection As Infragistics.Documents.Reports.Report.Section.ISection = objReport.AddSection()

            ' Die Seitennummerierung vorbereiten
            Dim objPageNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = objSection.PageNumbering
            ' Der Text zur Paginierung festlegen
            objPageNumbering.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value

            ' [Page #] and [TotalPages] in the template are placeholders that the Infragistics
            ' report fills per page. The rest is the form caption, today's date and the project
            ' value. Numbering is shown on the first page too and starts at 1.
            objPageNumbering.SkipFirst = False

            ' Das Alignment der Pagination festlegen
            objPageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Middle
            objPageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            objPageNumbering.First = 1


            ' Set the paper size
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            ' The landscape menu option picks the orientation; A4 is set for both cases.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If


            ' The grid must be exported into the section before Publish, or the published PDF
            ' would lack the grid content.
            UltraGridDocumentExporter.Export(OZANZ, objSection)

            Try

                ' Publish writes the PDF file, and PDF_Anzeige is then called with "A" and the
                ' path. Any exception from this point, including from the Word prompt, sends
                ' control to the fallback below.
                objReport.Publish(fn_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                Call PDF_Anzeige("A", fn_PDF)

                ' The Word question is asked only when WORD_Aufruf is set. Word is started only if
                ' ASK leaves DollarStatus at 2.
                If WORD_Aufruf Then

                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    Call PutItemID(ASKText, "T1", "")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "Nein")
                    Call PutItemID(ASKText, "B1", "Ja")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    Call ASK()

                    If DollarStatus = 2 Then
                        Try
                            ' The path is passed in quotes. ".pdf" is appended only when the name
                            ' does not already contain it in any letter case.
                            If Not fn_PDF.ToLower.IndexOf(".pdf") < 0 Then
                                Call System.Diagnostics.Process.Start("WINWORD.EXE", """" & fn_PDF & """")
                            Else
                                Call System.Diagnostics.Process.Start("WINWORD.EXE", """" & fn_PDF & ".pdf""")
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is reported through Fehlermeldung with the
                            ' current stack trace, and the method goes on.
                            Dim st As New StackTrace()
                            Dim err As New Fehlermeldung(st, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                ' The fallback starts AcroRd32.exe with the file and then repeats the Word
                ' question. It also runs when Publish succeeded but PDF_Anzeige failed.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" & fn_PDF & """")

                    If WORD_Aufruf Then

                        ASKText = ""
                        Call PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        Call PutItemID(ASKText, "T1", "")
                        Call PutItemID(ASKText, "T2", "")
                        Call PutItemID(ASKText, "T3", "")
                        Call PutItemID(ASKText, "T4", "")
                        Call PutItemID(ASKText, "T5", "")
                        Call PutItemID(ASKText, "B0", "Nein")
                        Call PutItemID(ASKText, "B1", "Ja")
                        Call PutItemID(ASKText, "B2", "")
                        Call PutItemID(ASKText, "B3", "")
                        Call PutItemID(ASKText, "B4", "")
                        Call PutItemID(ASKText, "B5", "")
                        Call PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        Call ASK()

                        If DollarStatus = 2 Then
                            Try
                                If Not fn_PDF.ToLower.IndexOf(".pdf") < 0 Then
                                    Call System.Diagnostics.Process.Start("WINWORD.EXE", """" & fn_PDF & """")
                                Else
                                    Call System.Diagnostics.Process.Start("WINWORD.EXE", """" & fn_PDF & ".pdf""")
                                End If
                            Catch ex1 As Exception
                                Dim st As New StackTrace()
                                Dim err As New Fehlermeldung(st, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ' If the fallback viewer also fails, the message names the configured
                    ' PDFVIEWER and the method exits. That skips the final L_OZ_LIST, so a
                    ' recoloured or shortened grid stays as it is.
                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "Die Datei '" & fn_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & _
                                   PDFVIEWER & vbNewLine & "eingestellt!")
                    Call PutItemID(ASKText, "T1", "")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                End Try

            End Try

        End If

        ' This runs when the cells were recoloured or the texts were shortened above.
        If tsm_SW.Checked = True Or tsm_EXART_PDF.Checked = True Then Call L_OZ_LIST()

    End Sub

    ''' <summary>
    ''' The info folder is read from the global KAVOR row, stored with this program's subfolder in
    ''' PROGRAMM_INFO, and then the ANZINFO window is opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        Dim CMD As New OdbcCommand

        With CMD
            .Parameters.Clear()
        End With

        Using CMD
            Try
                With CMD
                    .Connection = cnnPGMKAIBS
                    ' ODBC binds "?" markers by position, not by name, so the two Add calls must
                    ' stay in the order PROGRAMM, BENUTZER.
                    .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

                    .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
                    .Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

                    .CommandType = CommandType.Text

                End With

                daKAVOR.SelectCommand = CMD

                ' The shared table is cleared because Fill adds to the rows already there. Without
                ' it, rows from earlier calls would stay.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim root As String = ""
                ' With no global row the user gets an error and the method leaves. Using still
                ' disposes the command. If several rows match, only the first is read.
                If dtKAVOR.Rows.Count = 0 Then

                    ASKText = ""
                    Call PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                    Call PutItemID(ASKText, "T1", "")
                    Call PutItemID(ASKText, "T2", "")
                    Call PutItemID(ASKText, "T3", "")
                    Call PutItemID(ASKText, "T4", "")
                    Call PutItemID(ASKText, "T5", "")
                    Call PutItemID(ASKText, "B0", "OK")
                    Call PutItemID(ASKText, "B1", "")
                    Call PutItemID(ASKText, "B2", "")
                    Call PutItemID(ASKText, "B3", "")
                    Call PutItemID(ASKText, "B4", "")
                    Call PutItemID(ASKText, "B5", "")
                    Call PutItemID(ASKText, "BI", "F") ' Icon - F = Fehler
                    DollarStatus = 0
                    Call ASK()
                    Exit Sub
                Else
                    ' DRVOR holds an item string, and the INFO entry is taken out of it with
                    ' GetItemID.
                    root = CStr(dtKAVOR.Rows(0)("DRVOR"))
                End If

                ' The INFO entry is trimmed and the fixed program folder is appended, for example
                ' "<dir>" becomes "<dir>\305 Teilmengenfaktura".
                PROGRAMM_INFO = GLModule.iBSStr(GetItemID(root, "INFO")).Trim & "\305 Teilmengenfaktura"

            Catch ex As Exception

            End Try
        End Using

        'Aufruf der Maske
        Dim xANZINFO As New ANZINFO

        ' ANZINFO is an owned, non-modal window with its own taskbar button and this form's
        ' caption. Any earlier database error was swallowed above, so it opens with whatever
        ' PROGRAMM_INFO held before.
        AddOwnedForm(xANZINFO)
        xANZINFO.ShowInTaskbar = True
        xANZINFO.Text = Me.Text

        Try

            xANZINFO.Show()
            xANZINFO.Activate()

        Catch ex As Exception
            Dim st As New StackTrace
            Dim err As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Each click sets a font size and changes the caption to the next size: "Font 10" applies 10
    ''' and shows "Font 12", "Font 12" applies 12 and shows "Font 8". Any other caption applies 8
    ''' and shows "Font 10".
    ''' </summary>
    Private Sub B_FONT_Click(sender As Object, e As EventArgs) Handles B_FONT.Click

        If B_FONT.Text = "Font 10" Then
            KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            KURZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            LANG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub

    ''' <summary>
    ''' The form is disabled while KABPO113 runs modally, and Finally re-enables it even on error.
    ''' On error, Exit Sub skips the reload, and Dispose is skipped too when ShowDialog throws.
    ''' </summary>
    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click

        Cursor.Current = Cursors.WaitCursor

        Dim xKABPO113 As New KABPO113
        xKABPO113.ShowInTaskbar = False

        Try
            Me.Enabled = False
            xKABPO113.ShowDialog()
            xKABPO113.Dispose()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim err As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' The grid is reloaded and focused after the dialog, because KABPO113 may have changed
        ' data it shows.
        L_OZ_LIST()

        OZANZ.Focus()

    End Sub

    ''' <summary>
    ''' Reopening the options menu and its export submenu after a click keeps them open, so more
    ''' options can be set in one go.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Same as the Excel entry: the menus are reopened after the landscape option is toggled.
    ''' </summary>
    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        ' The minimise block applies only while the form is shown modally.
        If Not Me.Modal Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then

            ASKText = ""
            Call PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
            Call PutItemID(ASKText, "T1", "")
            Call PutItemID(ASKText, "T2", "")
            Call PutItemID(ASKText, "T3", "")
            Call PutItemID(ASKText, "T4", "")
            Call PutItemID(ASKText, "T5", "")
            Call PutItemID(ASKText, "B0", "OK")
            Call PutItemID(ASKText, "B1", "")
            Call PutItemID(ASKText, "B2", "")
            Call PutItemID(ASKText, "B3", "")
            Call PutItemID(ASKText, "B4", "")
            Call PutItemID(ASKText, "B5", "")
            Call PutItemID(ASKText, "BI", "I") ' Icon - I = Information
            DollarStatus = 0
            Call ASK()

            ' Restoring Normal raises SizeChanged again, but the state is then no longer
            ' Minimized, so no second message appears.
            Me.WindowState = FormWindowState.Normal

        End If


    End Sub
    ''' <summary>
    ''' While StartMerker is set, changes of the check state cause no action. Otherwise L_SCHRIST
    ''' runs and the options menu is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        If StartMerker = True Then
            Exit Sub
        End If

        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' On entry the status bar explains that the checkbox limits the list to positions with
    ''' existing quantities, and the box gets the highlight colour.
    ''' </summary>
    Private Sub CB_M0_Enter(sender As Object, e As EventArgs) Handles CB_M0.Enter
        iBS_SetStatusText("Aktiviert: Es werden nur Positionen mit vorhandenen Fakturmengen angezeigt.")
        CB_M0.BackColor = FARBE_AKT_H
    End Sub

    Private Sub CB_M0_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_M0.KeyDown

        ' Up, Down and Enter keep focus on the checkbox; the other listed keys cause no action.
        Select Case e.KeyValue
            Case 38 ' Pfeil auf
                CB_M0.Focus()
            Case 40 ' Pfeil ab
                CB_M0.Focus()
            Case 39 ' Pfeil rechts
            Case 37 ' Pfeil links
            Case 34 ' Pg dwn
            Case 36 ' Pos1
            Case 35 ' Ende
            Case 13 ' Enter
                CB_M0.Focus()
            Case 127 ' Entf
        End Select
    End Sub


    ''' <summary>
    ''' Leaving the box clears the status text and resets the back colour to light grey (ARGB 255,
    ''' 240, 240, 240), undoing the highlight set on entry.
    ''' </summary>
    Private Sub CB_M0_Leave(sender As Object, e As EventArgs) Handles CB_M0.Leave
        iBS_SetStatusText("")
        CB_M0.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

End Class
