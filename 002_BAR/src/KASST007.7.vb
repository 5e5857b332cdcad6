' Exports the STANZ grid and handles the form's menu, toolbar, function-key, hover and resize
' events. Several entry points forward to B_EXCEL_Click, which writes the grid to an Excel file, a
' PDF file or both under TMPDIR, named after the current user, and then opens them in external
' programs. Other handlers read an info directory from the KAVOR table before opening an info
' window, or run a modal QUICKY dialog while this form is disabled. Option handlers reopen menu
' drop-downs so that several items can be toggled in a row. Every message goes through the same
' sequence: fill ASKText with T0–T5 texts, B0–B5 button captions and a BI key, reset DollarStatus
' to 0, then call ASK.
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Friend Class KASST007
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Recomputes the export caption from the two format check items each time the menu is entered.
    ''' When neither item is checked, no branch matches and the caption keeps its previous text.
    ''' B_EXCEL_Click later treats that case as Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, _
                                       e As System.EventArgs) _
                               Handles tsm_FUNKTIONEN.MouseEnter

        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If

    End Sub

    ''' <summary>
    ''' The toolbar button, F11 and the menu entry all forward to B_EXCEL via PerformClick, so the
    ''' export logic exists only once. Button.PerformClick raises Click only when the button can be
    ''' selected, so a disabled or hidden B_EXCEL turns these entries into no-ops.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, _
                           e As System.EventArgs) _
                   Handles tsb_380.Click

        B_EXCEL.PerformClick()

    End Sub
    Private Sub F11_Click(ByVal sender As Object, _
                       ByVal e As System.EventArgs) _
               Handles F11.Click

        B_EXCEL.PerformClick()

    End Sub
    Private Sub tsm_EXCEL_Click(ByVal sender As Object, _
                       ByVal e As System.EventArgs) _
               Handles tsm_EXCEL.Click

        B_EXCEL.PerformClick()

    End Sub
    ''' <summary>
    ''' Runs the Excel branch first and then the PDF branch; both run when both formats are checked.
    ''' The status text and cursor are reset afterwards. Only the missing-TMPDIR guard leaves early,
    ''' and it does so before the wait cursor is set.
    ''' </summary>
    Private Sub B_EXCEL_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                   Handles B_EXCEL.Click


        ' The message puts TMPDIR into its text, which is empty at this point.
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

        ' No separator is inserted between the two parts. For example, TMPDIR "C:\Temp\" and user
        ' "U1" give the base name "C:\Temp\U1", which later becomes "C:\Temp\U1.xls" or
        ' "C:\Temp\U1.pdf". TMPDIR must therefore end with a separator for the files to land
        ' inside that directory.
        Dim IMPFILENAME As String = TMPDIR & AppVar.BENUTZER

        Dim EXPFILENAM As String = ""
        Dim exportPDF As String = ""
        Dim Format As String

        'Cursor Sanduhr/warten einblenden
        Cursor.Current = Cursors.WaitCursor

        ' In this mode every cell of every row is forced to black on white before exporting, so
        ' the exporters pick up those colours.
        If tsm_SW.Checked = True Then

            Dim Row As UltraGridRow
            Dim Cell As UltraGridCell
            For Each Row In STANZ.Rows
                For Each Cell In Row.Cells
                    Cell.Appearance.ForeColor = Color.Black
                    Cell.Appearance.BackColor = Color.White
                Next
            Next Row

        End If

        ' If neither format is checked, Excel is checked here, so an export always produces at
        ' least one file. The check is also visible in the menu afterwards.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True

        If tsm_EXART_EXCEL.Checked = True Then

            EXPFILENAM = IMPFILENAME & ".xls"

            ' The old file is deleted first so the exporter writes a new one. If the delete fails,
            ' for example because the file is open, the message is shown but the export below is
            ' still attempted.
            Try
                If File.Exists(EXPFILENAM) = True Then
                    File.Delete(EXPFILENAM)
                End If
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXPFILENAM & "'kann nicht geöffnet werden!")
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

            ' Any failure while exporting or starting Excel is caught and reported.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXPFILENAM & "]")
                Me.Refresh()

                UltraGridExcelExporter.Export(STANZ, EXPFILENAM)
                ' Chr(34) wraps the path in double quotes, so a path that contains spaces reaches
                ' Excel as a single argument.
                Process.Start("excel.exe", Chr(34) & EXPFILENAM & Chr(34))

            Catch ex As Exception

                ' Creating Fehlermeldung with the stack trace and the exception is the whole
                ' reporting step; the variable is not used afterwards.
                Dim DebugStackTrace As New System.Diagnostics.StackTrace
                Dim neuerFehler As New Fehlermeldung(DebugStackTrace, ex, False)

            End Try


        End If
        If tsm_EXART_PDF.Checked = True Then

            ' Uses the same base name as the Excel file, with a .pdf extension.
            exportPDF = IMPFILENAME & ".pdf"

            Try
                If File.Exists(exportPDF) = True Then
                    File.Delete(exportPDF)
                End If
            Catch ex As Exception

                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & exportPDF & "'kann nicht geöffnet werden!")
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

            ' Stays True for the whole PDF branch and is set back to False once publishing and the
            ' viewer handling have finished.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & exportPDF & "]")
            Me.Refresh()

            Dim doc As New Infragistics.Documents.Reports.Report.Report
            Dim sec As Infragistics.Documents.Reports.Report.Section.ISection = doc.AddSection
            With sec.PageNumbering
                ' Date.Today is turned into text with the current culture's date format, so the
                ' footer date follows the user's regional settings.
                .Template = "Projektstati - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
                ' SkipFirst False together with First = 1 puts a number on the first page as well,
                ' starting at 1.
                .SkipFirst = False
                .Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                .Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                .First = 1
            End With

            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            ' tsm_QUER selects landscape; otherwise the A4 page is portrait.
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' Fills the section that was added to doc. The document is written to disk only by
            ' Publish below.
            UltraGridDocumentExporter.Export(STANZ, sec)

            Try

                ' If Publish, PDF_Anzeige or the Word prompt throws, control moves to the Catch,
                ' which tries Acrobat Reader instead.
                doc.Publish(exportPDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)

                PDF_Anzeige("A", exportPDF)
                ' The Word prompt appears only when WORD_Aufruf is True. B0 is labelled "Nein" and
                ' B1 "Ja".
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
                    ' DollarStatus is cleared before ASK, so the test below reads only the result
                    ' of this dialog and not a value left by an earlier one.
                    DollarStatus = 0
                    ASK()
                    ' Word is started only when ASK leaves DollarStatus at 2; any other value
                    ' skips it.
                    If DollarStatus = 2 Then
                        Try
                            ' The lowercase search finds ".pdf" anywhere in the path. Only when it
                            ' is missing is the extension appended to the Word argument.
                            If exportPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", Chr(34) & exportPDF & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & exportPDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim DebugStackTrace As New System.Diagnostics.StackTrace
                            Dim neuerFehler As New Fehlermeldung(DebugStackTrace, ex, False)
                        End Try
                    End If
                End If

            Catch ex As Exception

                'Anzeige mit Acrobat Reader
                Try
                    ' A failure here leads to a message naming PDFVIEWER; the end steps still run.
                    Process.Start("AcroRd32.exe", Chr(34) & exportPDF & Chr(34))
                    ' Repeats the Word prompt of the success path. It is reached only after
                    ' Acrobat Reader has started without throwing.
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
                                If exportPDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & exportPDF & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & exportPDF & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim DebugStackTrace1 As New System.Diagnostics.StackTrace
                                Dim neuerFehler As New Fehlermeldung(DebugStackTrace1, ex1, False)
                            End Try
                        End If
                    End If

                Catch ex2 As Exception

                    ASKText = ""
                    ' vbCrLf splits the text so that the configured PDFVIEWER value stands on its
                    ' own line.
                    PutItemID(ASKText, "T0", "Die Datei '" & exportPDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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

            ' Reached after either the success path or the fallback, because both inner Catch
            ' blocks absorb their exceptions.
            nichts_machen = False

        End If

        ' Clears the status text set by either branch and repaints the form so the empty status
        ' shows at once.
        iBS_SetStatusText("")
        Me.Refresh()

        'Cursor Sanduhr/warten ausblenden
        Cursor.Current = Cursors.Arrow

        ' tsm_SW is read again here, and L_HOLE_ST is called only in that mode, after all exports
        ' have finished.
        If tsm_SW.Checked = True Then

            L_HOLE_ST()

        End If

    End Sub


    ''' <summary>
    ''' Clicking a menu item closes the drop-downs. Reopening both lets the user toggle further
    ''' export options without navigating the menu again.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, _
                            e As System.EventArgs) _
                    Handles tsm_EXART_PDF.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    Private Sub tsm_TT_Click(sender As Object, _
                          e As System.EventArgs) _
                  Handles tsm_TT.Click

        ' Keeps the tooltip component's Enabled in step with the check state.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Looks up the global settings row, stores the info path in PROGRAMM_INFO, and only then opens
    ''' ANZINFO. When no row exists or the query fails, the method returns before any window is
    ''' created.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, _
                         e As System.EventArgs) _
                 Handles tsm_INFO.Click

        Dim cmdINFO As New Odbc.OdbcCommand

        cmdINFO.Parameters.Clear()

        Try

            cmdINFO.Connection = cnnPGMKAIBS

            ' ODBC binds "?" placeholders by position, not by name, so the two Parameters.Add
            ' calls must stay in the same order as the placeholders.
            cmdINFO.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            cmdINFO.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmdINFO.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmdINFO.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmdINFO

            ' Fill appends to the rows already in the table. Clearing it first means rows from an
            ' earlier query cannot be counted or read here.
            dtKAVOR.Clear()


            daKAVOR.Fill(dtKAVOR)

            Dim kavordrive As String = ""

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


            End If

            ' Only the first row's DRVOR column is used. GetItemID takes its INFO entry, which is
            ' trimmed before the suffix is added; an entry of "X:\Info " becomes "X:\Info\007
            ' Projektstati". A DBNull in DRVOR makes CStr throw, and that is handled by the Catch
            ' below.
            kavordrive = CStr(dtKAVOR.Rows(0)("DRVOR"))
            PROGRAMM_INFO = iBSStr(GetItemID(kavordrive, "INFO")).Trim & "\007 Projektstati"

        Catch ex As Exception

            Dim DebugStackTrace As New System.Diagnostics.StackTrace
            Dim neuerFehler As New Fehlermeldung(DebugStackTrace, ex, False)
            Exit Sub

        Finally
            ' This Finally block also runs on the Exit Sub at 387, so the command is disposed on
            ' every path. If the query throws, the error is reported and the window is not opened.
            If Not cmdINFO Is Nothing Then cmdINFO.Dispose()
        End Try

        Dim FensterINFO As New ANZINFO
        ' The window becomes owned by this form, so it stays in front of its owner and is closed
        ' together with it.
        AddOwnedForm(FensterINFO)
        FensterINFO.ShowInTaskbar = True
        FensterINFO.Text = "Projektstati"

        Try
            FensterINFO.Show()
            FensterINFO.Activate()

        Catch ex As Exception

            Dim DebugStackTrace As New System.Diagnostics.StackTrace
            Dim neuerFehler As New Fehlermeldung(DebugStackTrace, ex, False)
            Exit Sub

        End Try

    End Sub


    Private Sub tsm_FAVI_Click(sender As Object, _
                           e As System.EventArgs) _
                   Handles tsm_FAVI.Click

        KAS111_FASTVIEWER_CLIENT()

    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, _
                           e As System.EventArgs) _
                   Handles tsm_EXART_EXCEL.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    Private Sub tsm_QUER_Click(sender As Object, _
                            e As System.EventArgs) _
                    Handles tsm_QUER.Click

        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    Private Sub tsb_QUICKY_Click(sender As Object, _
                           e As System.EventArgs) _
                   Handles tsb_QUICKY.Click

        tsm_QUICKY.PerformClick()

    End Sub
    ''' <summary>
    ''' Opens QUICKY modally with this form's name and a caption. F7 is clicked afterwards only when
    ''' FolgeProgramm is not empty.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, _
                             e As System.EventArgs) _
                     Handles tsm_QUICKY.Click

        Dim OBJ As New QUICKY

        OBJ.QUICKY_NAM = Me.Name
        OBJ.QUICKY_BEZ = "007" & vbCrLf & "P r o j e k t s t a t i"

        OBJ.ShowInTaskbar = False

        Try

            ' Disabled so the form cannot take input while the dialog is open.
            Me.Enabled = False

            OBJ.AutoScroll = True
            OBJ.ShowInTaskbar = False
            OBJ.ShowDialog()
            OBJ.Dispose()

        Catch ex As Exception

            Dim DebugStackTrace As New System.Diagnostics.StackTrace
            Dim ErrMessage As String = ""
            Dim neuerFehler As New Fehlermeldung(DebugStackTrace, ex, False, ErrMessage)
            Exit Sub


        Finally

            ' Runs on success and also after the Exit Sub in the Catch, so the form is never left
            ' disabled.
            Me.Enabled = True

        End Try

        If FolgeProgramm = "" Then Exit Sub

        F7.PerformClick()

    End Sub

    ''' <summary>
    ''' Shows the input hint first, then moves focus to H_NUMMER once ASK returns.
    ''' </summary>
    Private Sub F1_Click(ByVal sender As Object, _
                      ByVal e As System.EventArgs) _
              Handles F1.Click


        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Projektstatus' ein.")
        PutItemID(ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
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

        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_TON_Click(sender As Object, _
                          e As System.EventArgs) _
                  Handles tsm_TON.Click

        ' The notice appears only when sound was switched off at login.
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
            PutItemID(ASKText, "BI", "I")

            DollarStatus = 0
            ASK()

        End If

        ' SOUND is called whether or not the notice was shown. The drop-down is then reopened,
        ' just as for the other options.
        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub ME_SizeChanged(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
               Handles Me.SizeChanged

        ' Minimising is undone only when the form was opened modally. Windows that are not modal
        ' can be minimised normally.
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
                ' Setting WindowState raises SizeChanged again. The state is Normal by then, so
                ' the inner test fails and the handler does not loop.
                Me.WindowState = FormWindowState.Normal

            End If

        End If


    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, _
                           e As System.EventArgs) _
                   Handles tsm_SCHRIST.CheckedChanged

        ' While StartMerker is True, CheckedChanged is ignored, so L_SCHRIST and the drop-down
        ' reopen run only when the flag is False.
        If StartMerker = True Then Exit Sub

        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub F1_MouseEnter(ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
            Handles F1.MouseEnter

        ' Hover reuses one bold font on each entry, and Focus moves keyboard focus to the
        ' button.
        F1.ForeColor = FTAbs
        F1.Font = L_HOVERFONT()

        F1.Focus()

    End Sub
    Private Sub F1_MouseLeave(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                    Handles F1.MouseLeave

        ' Leaving restores the colour FTAbi and the font FTAf0, undoing the changes made on entry.
        F1.ForeColor = FTAbi
        F1.Font = FTAf0

    End Sub

    Private Sub F5_MouseEnter(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                Handles F5.MouseEnter

        ' Uses the same enter and leave pattern as F1: FTAbs with the hover font and focus on
        ' entry, FTAbi and FTAf0 on leave.
        F5.ForeColor = FTAbs
        F5.Font = L_HOVERFONT()

        F5.Focus()


    End Sub
    Private Sub F5_MouseLeave(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                Handles F5.MouseLeave


        F5.ForeColor = FTAbi
        F5.Font = FTAf0

    End Sub

    Private Sub F6_MouseEnter(ByVal sender As Object, _
                          ByVal e As System.EventArgs) _
                Handles F6.MouseEnter

        F6.ForeColor = FTAbs
        F6.Font = L_HOVERFONT()

        F6.Focus()


    End Sub
    Private Sub F6_MouseLeave(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                Handles F6.MouseLeave

        F6.ForeColor = FTAbi
        F6.Font = FTAf0

    End Sub

    Private Sub F7_MouseEnter(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                Handles F7.MouseEnter


        F7.ForeColor = FTAbs
        F7.Font = L_HOVERFONT()

        F7.Focus()


    End Sub
    Private Sub F7_MouseLeave(ByVal sender As Object, _
                            ByVal e As System.EventArgs) _
                Handles F7.MouseLeave

        F7.ForeColor = FTAbi
        F7.Font = FTAf0

    End Sub

    Private Sub F8_MouseEnter(ByVal sender As Object, _
                         ByVal e As System.EventArgs) _
                 Handles F8.MouseEnter

        F8.ForeColor = FTAbs
        F8.Font = L_HOVERFONT()

        F8.Focus()

    End Sub
    Private Sub F8_MouseLeave(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                     Handles F8.MouseLeave

        F8.ForeColor = FTAbi
        F8.Font = FTAf0

    End Sub

    Private Sub F11_MouseEnter(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) _
                            Handles F11.MouseEnter

        F11.ForeColor = FTAbs
        ' Uses the same entry steps as the other function buttons, including taking keyboard
        ' focus.
        F11.Font = L_HOVERFONT()

        F11.Focus()


    End Sub

End Class
