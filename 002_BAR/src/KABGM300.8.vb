' Exports the grid OZANZ to Excel and/or PDF, and handles several menu and button events of the
' form. L_EXCEL picks the target path first: the temp directory, or a timestamped file in the
' project folder. It can then blank the cell colours, write the Excel file, and rewrite the texts
' for the PDF. When colours or texts were overwritten, it finishes with L_OZ_LIST to rebuild the
' list. Every message box uses the same shared protocol: clear ASKText, fill the keys T0–T5 (text
' lines), B0–B5 (button captions) and BI via PutItemID, reset DollarStatus to 0, then call ASK and
' read DollarStatus afterwards. nichts_machen is held True while grid cells are rewritten and set
' back to False afterwards.
Option Explicit On
Imports System.Data.Odbc
Imports GL
Imports Infragistics.Win.UltraWinGrid
Imports CI = System.Globalization.CultureInfo
Partial Public Class KABGM300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '----
    '----

    Private Sub L_EXCEL(ByVal _ba As String)
        'Gibt es ein TMP Verzeichnis?
        '----------------------------
        If TMPDIR = "" Then
            ' An empty TMPDIR ends the method after the message, before any grid change or export.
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
        ' No separator is inserted, so TMPDIR must already end with a backslash for the file to
        ' land inside that directory. The extension is added later per format.
        Dim DATEI As String = TMPDIR & AppVar.BENUTZER

        Dim DATEI_EXCEL As String = ""
        Dim DATEI_PDF As String = ""
        If _ba = "" Then
            'do nothing
        Else
            ' The status text and Refresh make the message visible before the slower file work
            ' starts.
            iBS_SetStatusText("Erzeugen Eintrag in Bauakte aktiv...")
            Me.Refresh()

            'BA erzeugen...
            '--------------
            Dim sDATUM As String
            Dim sDATUM1 As String
            Dim sZeit As String
            Dim DS As Integer
            DS = 0
            ' Each part is a number turned into a string by implicit conversion, and one-digit
            ' results get a leading "0". For example, month 3 becomes "03" and minute 5 becomes
            ' "05", giving year_03_…__…_05.
            sDATUM = Date.Now.Month
            DS = sDATUM.Length()
            ' The numeric 0 is concatenated as the text "0".
            If DS = 1 Then sDATUM = 0 & sDATUM
            sDATUM1 = Date.Now.Day
            DS = sDATUM1.Length()
            If DS = 1 Then sDATUM1 = 0 & sDATUM1
            sZeit = Date.Now.Hour
            DS = sZeit.Length()
            If DS = 1 Then sZeit = 0 & sZeit
            Dim sZeit1 As String = Date.Now.Minute
            DS = sZeit1.Length()
            If DS = 1 Then sZeit1 = 0 & sZeit1
            Dim SJETZT As String = Date.Now.Year & "_" & sDATUM & "_" & sDATUM1 & "__" & sZeit & "_" & sZeit1
            ' The name joins the timestamp, the fixed word and the user in brackets. This keeps
            ' files of different users and minutes apart in the same folder.
            DATEI = BAUAKTE_PROJEKT & "\" & SJETZT & "_Schnellfaktura_[" & AppVar.BENUTZER & "]"
            If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                ' CreateDirectory also creates any missing parent folders of the project path.
                System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If
        End If


        'Der Anwender will sein Werk ausdrucken...
        '-----------------------------------------
        Cursor.Current = Cursors.WaitCursor
        ' Status Rauslöschen...
        '----------------------
        If tsm_SW.Checked = True Then
            ' In the black-and-white mode every cell is forced to black on white so coloured
            ' status markings do not appear in the export. L_OZ_LIST at the end brings the
            ' original colours back.
            nichts_machen = True
            For Each einRow As UltraGridRow In OZANZ.Rows
                For Each Zelle As UltraGridCell In einRow.Cells
                    Zelle.Appearance.ForeColor = Color.Black
                    Zelle.Appearance.BackColor = Color.White
                Next
            Next
            nichts_machen = False
        End If

        ' If neither format is checked, Excel becomes the default, so every call exports
        ' something.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        'Soll es Excel sein?
        '-------------------
        If tsm_EXART_EXCEL.Checked = True Then
            ' Runs before the PDF branch, so when both formats are checked the Excel file still
            ' holds the full, untruncated texts.
            DATEI_EXCEL = DATEI & ".xls"
            Try
                ' An old file is deleted so the export starts fresh. If the delete fails, the
                ' message is shown but the method goes on and still tries the export below.
                If System.IO.File.Exists(DATEI_EXCEL) Then System.IO.File.Delete(DATEI_EXCEL)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DATEI_EXCEL & "'kann nicht geöffnet werden!")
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
            'Excel etwas ausgeben...
            '-----------------------
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEI_EXCEL & "]")
                Me.Refresh()
                ' The path is wrapped in Chr(34) quotes so Excel receives it as one argument even
                ' when it contains spaces. A failure in either the export or the start of Excel
                ' shows the same message.
                UltraGridExcelExporter.Export(OZANZ, DATEI_EXCEL)
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & DATEI_EXCEL & Chr(34))
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DATEI_EXCEL & "'kann nicht geöffnet werden!")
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
        End If
        'Soll es pdf sein?
        '-----------------
        If tsm_EXART_PDF.Checked = True Then
            DATEI_PDF = DATEI & ".pdf"

            ' These edits change the grid's own cell values, not a copy made for printing. That is
            ' why the list is reloaded at the end of the method.
            nichts_machen = True

            'Vorher noch die Langtexte rausschmeissen...
            For Each einRow As UltraGridRow In OZANZ.Rows
                ' Line breaks in KURZ become spaces, LTEX is emptied, and KURZ is cut to 40
                ' characters. For example, a 55-character text keeps its first 40. Value is an
                ' Object, so Replace, Length and Substring are called late-bound. The inner Try
                ' swallows any error from the truncation.
                einRow.Cells("KURZ").Value = einRow.Cells("KURZ").Value.replace(Chr(13) & Chr(10), " ")
                einRow.Cells("LTEX").Value = ""
                Try
                    If einRow.Cells("KURZ").Value.Length() > 40 Then einRow.Cells("KURZ").Value = einRow.Cells("KURZ").Value.Substring(0, 40)
                Catch ex As Exception

                End Try
            Next

            nichts_machen = False

            Try
                ' As with Excel, a failed delete only shows a message, and the report is still
                ' built.
                If System.IO.File.Exists(DATEI_PDF) Then System.IO.File.Delete(DATEI_PDF)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DATEI_PDF & "'kann nicht geöffnet werden!")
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
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & DATEI_PDF & "]")
            Me.Refresh()
            ' The report gets one section that receives the grid. Its footer shows the form
            ' caption, the page number and total pages, today's date and the project value.
            ' Numbering starts at 1 and also appears on the first page.
            Dim rep As New Infragistics.Documents.Reports.Report.Report
            Dim Section1 As Infragistics.Documents.Reports.Report.Section.ISection = rep.AddSection()
            Dim PAGENUMBER As Infragistics.Documents.Reports.Report.Section.PageNumbering = Section1.PageNumbering
            PAGENUMBER.Template = Me.Text & " - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value
            PAGENUMBER.SkipFirst = False
            PAGENUMBER.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
            PAGENUMBER.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            PAGENUMBER.First = 1
            ' These settings stay on the shared exporter component, so each call sets both size
            ' and orientation again before exporting.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            'Querformat?
            '------------
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' Export fills the section in memory; nothing is written to disk until Publish.
            UltraGridDocumentExporter.Export(OZANZ, Section1)
            'Export+ Anzeige durchführen
            '---------------------------
            Try
                ' If Publish or PDF_Anzeige throws, the Catch below tries to open the file
                ' directly in Acrobat Reader instead.
                rep.Publish(DATEI_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                'OK...dann jetzt auch anzeigen...
                '--------------------------------
                PDF_Anzeige("A", DATEI_PDF)
                ' Only with WORD_Aufruf set does the user get the offer to open the PDF in Word.
                ' Buttons are "Nein" then "Ja", and a DollarStatus of 2 is treated as "Ja".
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
                            If DATEI_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_PDF & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' A failure to start Word is only reported through Fehlermeldung; the
                            ' PDF itself is already written.
                            Dim FEHLER As New Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                Try
                    ' Fallback viewer path. The same Word offer follows as in the main path, so
                    ' both routes behave alike after the file is shown.
                    System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & DATEI_PDF & Chr(34))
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
                                If DATEI_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_PDF & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_PDF & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim FEHLER As New Fehlermeldung(New StackTrace, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ' This message is reached only when both the normal display path and the
                    ' Acrobat Reader launch have failed.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DATEI_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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
        End If


        ' The list is reloaded only when the colours or the PDF texts were overwritten above.
        If tsm_SW.Checked Or tsm_EXART_PDF.Checked Then
            L_OZ_LIST()
        End If
    End Sub


    ''' <summary>
    ''' Reads the global settings row from KAVOR, builds the help folder path into PROGRAMM_INFO,
    ''' and then opens ANZINFO. A missing row or a query error ends the method before the form is
    ''' created.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdDRVOR As New OdbcCommand
        cmdDRVOR.Parameters.Clear()
        Try
            'KAVOR....
            '----------
            cmdDRVOR.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, so the parameters must be added in the same
            ' order as in the SQL. Their names are not used for matching.
            cmdDRVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDRVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDRVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdDRVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDRVOR
            ' Clearing first keeps rows from earlier fills out of dtKAVOR, so Rows(0) below really
            ' comes from this query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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
            Else
                ' Only the first matching row is read. DRVOR holds keyed items, and the value
                ' under key "INFO" is trimmed before the fixed subfolder is appended.
                DRVOR = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\300 Schnellfaktura"
            End If
        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block disposes the command on every path, including the Exit Sub
            ' branches inside the Try.
            If cmdDRVOR IsNot Nothing Then cmdDRVOR.Dispose()
        End Try

        ' Errors from the query are reported above and the info form is not opened.
        Dim MyForm As ANZINFO = New ANZINFO()
        ' As an owned form, the info window stays tied to this form in the WinForms sense. Show is
        ' non-modal, so this method returns at once.
        Me.AddOwnedForm(MyForm)
        MyForm.ShowInTaskbar = True
        MyForm.Text = Me.Text
        Try
            MyForm.Show()
            MyForm.Activate()
        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub B_FONT_Click(sender As System.Object, e As System.EventArgs) Handles B_FONT.Click

        ' The caption always names the next size to apply. Clicking "Font 10" sets 10 and shows
        ' "Font 12"; "Font 12" sets 12 and shows "Font 8". Any other caption, including "Font 8",
        ' sets 8 and shows "Font 10". The cycle is 10→12→8.
        If B_FONT.Text = "Font 10" Then
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular)
            B_FONT.Text = "Font 12"
        ElseIf B_FONT.Text = "Font 12" Then
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Regular)
            B_FONT.Text = "Font 8"
        Else
            KURZ.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            LANG.Font = New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            B_FONT.Text = "Font 10"
        End If
    End Sub

    Private Sub tsm_KABPO113_Click(sender As Object, e As EventArgs) Handles tsm_KABPO113.Click
        Cursor.Current = Cursors.WaitCursor
        ' The dialog is modal, and this form is disabled while it is open.
        Dim AUFRUFP_NEU As New KABPO113
        AUFRUFP_NEU.ShowInTaskbar = False
        Try
            Me.Enabled = False
            AUFRUFP_NEU.ShowDialog()
            AUFRUFP_NEU.Dispose()
        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Finally re-enables the form even when the dialog throws. In that case Exit Sub skips
            ' the reload below.
            Me.Enabled = True
        End Try
        ' After the dialog closes normally, the list is rebuilt and focus returns to the grid.
        L_OZ_LIST()
        OZANZ.Focus()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Opening the parent menu and then the sub-menu again keeps the export options visible
        ' after a click, so the user can toggle more than one option in a row.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        ' Only hands control to KAS111_FASTVIEWER_CLIENT; nothing on the form is changed here.
        Call KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        'Warum ist Ton aus?
        '------------------
        If SoundOnOff = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Sie haben die Tonausgabe im Login deaktiviert!")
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
        Call SOUND(TonProgrammEnde, 1000)
        ' Reopens the options menu so it stays open after the click.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Only a modally shown form is kept from minimizing. After the message it is put back to
        ' Normal; a non-modal form may be minimized freely.
        If Me.Modal = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Maske kann in dieser Umgebung nicht 'minimiert' werden!")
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
                Me.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' While StartMerker is True, checked-state changes do not run L_SCHRIST or reopen the
        ' menu. Setting the item's state in code during that phase therefore has no side effects.
        If StartMerker = False Then
            L_SCHRIST()
            tsm_OPTIONEN.ShowDropDown()
        End If
    End Sub
End Class
