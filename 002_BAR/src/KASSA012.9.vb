' Event handlers of the KASSA012 form: the export button writes the grid SAANZ to an Excel file, a
' PDF report or both under the temp directory and opens them, while menu items open an info window
' or a QUICKY dialog, switch tooltips and keep option menus open, and the function-key buttons
' change style on hover. Every user message follows one order: ASKText is cleared, PutItemID fills
' the text slots T0 to T5, the button slots B0 to B5 and a BI code, DollarStatus is set to 0, and
' then ASK() shows it. Where an answer matters, the code reads DollarStatus after ASK() returns,
' so this order must be kept.
Imports System.IO
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports GL

Partial Friend Class KASSA012
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Exports SAANZ in the formats checked under tsm_EXART; with both checked, Excel runs first
    ''' and PDF second, each with its own delete, export and launch steps. No part of the export
    ''' runs without a temp directory.
    ''' </summary>
    Private Sub B_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_EXCEL.Click
        ' An empty TMPDIR ends the handler after the message, before the cursor changes or any
        ' grid colors are touched.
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
        ' No separator is inserted, so TMPDIR must end with a backslash to put the files inside
        ' it: with TMPDIR "C:\TMP\" and BENUTZER "U1" the files become "C:\TMP\U1.xls" and
        ' "C:\TMP\U1.pdf". Each user thus overwrites only their own previous export.
        Dim DateiNameRoh As String = TMPDIR & BENUTZER
        Dim DateiName_EXCEL As String = "" : Dim DateiName_PDF As String = ""
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' With tsm_SW checked, every cell is forced to black text on white before export, so the
        ' files carry no grid coloring; L_HOLE_SA is called at the end under the same condition.
        If tsm_SW.Checked Then ' Farbe zurücksetzen
            For Each ROW As UltraGridRow In SAANZ.Rows ' alle Zeilen
                For Each cell As UltraGridCell In ROW.Cells ' alle Spalten
                    cell.Appearance.ForeColor = Color.Black : cell.Appearance.BackColor = Color.White
                Next cell
            Next ROW
        End If
        ' If neither format is chosen, Excel is selected, and this sets the menu check itself, so
        ' the choice stays for later exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
        If tsm_EXART_EXCEL.Checked Then ' EXCEL ausgeben
            ' An old file of the same name is removed first; if that fails (for example because
            ' the file is still open), the user is told and the code carries on.
            DateiName_EXCEL = DateiNameRoh & ".xls"
            Try ' alte Datei löschen
                If File.Exists(DateiName_EXCEL) Then
                    File.Delete(DateiName_EXCEL)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DateiName_EXCEL & "'kann nicht geöffnet werden!")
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
            ' A failed delete above does not stop the export. If Export or the Excel start fails
            ' here, the error is reported and the PDF branch still runs.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & DateiName_EXCEL & "]")
                ' Exceltabelle erzeugen und Use der verwendeten Datei ermöglichen
                Me.Refresh()
                ' The exporter writes the whole grid to the .xls path; Excel is then started with
                ' the path in quotes, so a temp path containing spaces reaches it as one argument.
                UltraGridExcelExporter.Export(SAANZ, DateiName_EXCEL)
                System.Diagnostics.Process.Start("excel.exe", ControlChars.Quote & DateiName_EXCEL & ControlChars.Quote)
            Catch ex As Exception
                ' Exceltabelle nicht erzeugt
                Dim nixx As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                ' Errors from export or launch are only reported through GL.Fehlermeldung, so the
                ' PDF branch below is still reached.
                Exit Try
            End Try
        End If
        If tsm_EXART_PDF.Checked Then ' PDF ausgeben
            DateiName_PDF = DateiNameRoh & ".pdf"
            Try ' alte Datei löschen
                If File.Exists(DateiName_PDF) Then
                    File.Delete(DateiName_PDF)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DateiName_PDF & "'kann nicht geöffnet werden!")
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
            ' nichts_machen stays True while the report is built, published and shown, and it is
            ' reset at the end of this branch.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & DateiName_PDF & "]")
            Me.Refresh()
            ' Open a new report
            Dim pdfReport As Report = New Report()

            ' Add a new empty section to it
            Dim sec1 As ISection = pdfReport.AddSection()

            ' And add a page number to it
            Dim pgNumbering As PageNumbering = sec1.PageNumbering
            ' The exporter fills in [Page #] and [TotalPages] per page; the footer also carries
            ' the current date and PROJEKT_ANZ.
            pgNumbering.Template = "Stammdatenarten - Seite [Page #] von [TotalPages] - " & DateTime.Today & " - " & PROJEKT_ANZ

            ' With SkipFirst False and First 1, numbering starts on page 1 and the first page
            ' shows its number too.
            pgNumbering.SkipFirst = False
            pgNumbering.Alignment.Vertical = Alignment.Middle
            pgNumbering.Alignment.Horizontal = Alignment.Left
            pgNumbering.First = 1
            ' export to section
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' This only fills sec1 in memory; nothing is on disk until Publish below.
            UltraGridDocumentExporter.Export(SAANZ, sec1)

            ' Save report to disk
            Try
                ' If publishing or PDF_Anzeige throws, the catch below tries AcroRd32.exe on the
                ' same path. The viewer message is shown only if that call fails as well; the
                ' export then ends as usual.
                pdfReport.Publish(DateiName_PDF, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                ' The viewer and the optional Word question are reached only after Publish
                ' returns, so they always see the freshly written file.
                PDF_Anzeige("A", DateiName_PDF)
                ' With WORD_Aufruf set, the user is offered "Nein" in B0 and "Ja" in B1; Word is
                ' started only when ASK leaves DollarStatus at 2.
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
                            ' The name is lower-cased before the search, so ".PDF" also counts; a
                            ' name without ".pdf" anywhere gets the extension appended for Word.
                            If DateiName_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", ControlChars.Quote & DateiName_PDF & ControlChars.Quote)
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", ControlChars.Quote & DateiName_PDF & ".pdf" & ControlChars.Quote)
                            End If
                        Catch ex2 As Exception
                            ' A failed Word start is only reported, so the export still finishes
                            ' normally.
                            Dim nixx As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex2, False, "")
                            Exit Try
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' The fallback starts AcroRd32.exe directly on the same file and then offers the
                ' same Word question as the main path.
                Try
                    ' AcroRd32.exe -> als PROCESS funktioniert es nur mit dem Viewer /t
                    System.Diagnostics.Process.Start("AcroRd32.exe", ControlChars.Quote & DateiName_PDF & ControlChars.Quote)
                    ' This block repeats the Word prompt of the main path, so a change to one
                    ' should be made in both.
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
                                If DateiName_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", ControlChars.Quote & DateiName_PDF & ControlChars.Quote)
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", ControlChars.Quote & DateiName_PDF & ".pdf" & ControlChars.Quote)
                                End If
                            Catch ex2 As Exception
                                Dim nixx As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex2, False, "")
                                Exit Try
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ' PDF-Datei nicht verfügbar
                    ASKText = ""
                    ' Shown only when the AcroRd32.exe start itself throws; the message names the
                    ' file and the configured PDFVIEWER.
                    PutItemID(ASKText, "T0", "Die Datei '" & DateiName_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
            ' Reached after both the success path and the fallback, because every error inside the
            ' Try above is caught.
            nichts_machen = False
        End If
        ' Status text and cursor are reset whichever formats ran.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
        If tsm_SW.Checked Then L_HOLE_SA()
    End Sub

    ''' <summary>
    ''' Clicking a format entry closes the menu, so both parent drop-downs are opened again to let
    ''' the user change further options at once.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' UTOOLTIP.Enabled simply follows the check state of tsm_TT, and the options menu is reopened
    ''' afterwards.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR, takes the
    ''' INFO entry out of its DRVOR item list and builds PROGRAMM_INFO from it, then opens the
    ''' ANZINFO window. Only a missing row stops the window from opening.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click ' 23102011
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            ' ODBC binds "?" placeholders by position, not by name, so these two Add calls must
            ' stay in the order of the placeholders in the SQL.
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            ' Fill appends to existing rows, so the table is cleared first; otherwise Rows(0)
            ' could be a row from an earlier query.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim GLOBAL_Drive As String = ""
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
            ' Only the first matching row is used. A DBNull in DRVOR makes CStr throw, which the
            ' empty Catch swallows, leaving PROGRAMM_INFO unchanged.
            GLOBAL_Drive = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
            ' The suffix is added after Trim: an INFO entry "I:\INFO " gives "I:\INFO\012
            ' Stammdatenarten".
            PROGRAMM_INFO = iBSStr(UFModule.GetItemID(GLOBAL_Drive, "INFO")).Trim & "\012 Stammdatenarten"
        Catch ex As Exception
        Finally
            ' The command is disposed whether the lookup worked or failed.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
        ' INFOANZ -- 23102011
        Dim ANZFORM As New ANZINFO
        ' As an owned form, ANZFORM stays in front of this form and is minimized and closed with
        ' it; Show opens it without blocking this form.
        Me.AddOwnedForm(ANZFORM)
        ANZFORM.ShowInTaskbar = True
        ANZFORM.Text = "Stammdatenarten"
        Try
            ANZFORM.Show()
            ANZFORM.Activate()
        Catch ex As Exception
            Dim nixx As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Try
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub
    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown() : tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The toolbar button forwards to the menu item, so both run the same QUICKY handler.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        Dim ZUS As New QUICKY
        ' QUICKY receives this form's Name and a two-line caption.
        ZUS.QUICKY_NAM = MyBase.Name : ZUS.QUICKY_BEZ = "012" & vbCrLf & "S t a m m d a t e n a r t e n"
        ZUS.ShowInTaskbar = False
        Try
            ' This form is disabled while the modal dialog is open; Finally enables it again, even
            ' on error.
            Me.Enabled = False
            ZUS.AutoScroll = True : ZUS.ShowInTaskbar = False
            ZUS.ShowDialog()
            If Not ZUS Is Nothing Then
                ZUS.Dispose()
            End If
        Catch ex As Exception
            Dim nixx As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' After an error, Exit Sub still runs the Finally, but the FolgeProgramm check is
            ' skipped.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' Once the dialog is closed, a non-empty FolgeProgramm makes the code simulate a click on
        ' F7.
        If FolgeProgramm = "" Then
        Else
            F7.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Shows input help for a new entry and then puts the focus in H_NUMMER.
    ''' </summary>
    Private Sub F1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Stammdatenart' ein.")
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

    ''' <summary>
    ''' The note appears only when SoundOnOff is False; SOUND is called in both cases with
    ''' TonProgrammEnde and 1000.
    ''' </summary>
    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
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
        SOUND(TonProgrammEnde, 1000)
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Only a modal instance reacts: minimizing it shows a note and sets the state back to Normal.
    ''' This raises SizeChanged once more, but the state is then no longer Minimized.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Me.Modal Then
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

    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' CheckedChanged also fires on changes made in code, so nothing happens while StartMerker
        ' is True.
        If StartMerker Then Exit Sub
        L_SCHRIST() : tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Each function-key button gets the FTAbs color and a new bold 8-point font of the FTAfx
    ''' family when the mouse enters; the F5 to F12 handlers below repeat this pattern.
    ''' </summary>
    Private Sub F1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.MouseEnter
        F1.ForeColor = FTAbs
        F1.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        ' The focus follows the mouse, so keyboard input goes to the hovered button.
        F1.Focus()
    End Sub
    ''' <summary>
    ''' Leaving restores the FTAbi color and the shared FTAf0 font; each pair of handlers keeps
    ''' these two states matched.
    ''' </summary>
    Private Sub F1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.MouseLeave
        F1.ForeColor = FTAbi
        F1.Font = FTAf0
    End Sub
    Private Sub F5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F5.Focus()
    End Sub
    Private Sub F5_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub
    Private Sub F6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F6.Focus()
    End Sub
    Private Sub F6_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub
    Private Sub F7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub
    Private Sub F7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub
    Private Sub F8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub
    Private Sub F8_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub
    Private Sub F11_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F11.Focus()
    End Sub
    Private Sub F11_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub
    ''' <summary>
    ''' F12 follows the same hover pattern; a new function-key button needs both an enter and a
    ''' leave handler of this shape.
    ''' </summary>
    Private Sub F12_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.MouseEnter
        F12.ForeColor = FTAbs
        F12.Font = New Drawing.Font(FTAfx, 8, FontStyle.Bold)
        F12.Focus()
    End Sub
    Private Sub F12_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.MouseLeave
        F12.ForeColor = FTAbi
        F12.Font = FTAf0
    End Sub

End Class
