' Exports the KTANZ grid to Excel or PDF in the user's temp folder and handles the form's smaller
' menu, toolbar and key actions: option toggles, the info window, the QUICKY dialog, a hint for
' new records and a block on minimizing. Every message goes through the same steps: ASKText is
' cleared, then filled by PutItemID with text lines T0–T5, button captions B0–B5 and BI, then
' DollarStatus is reset to 0 and ASK is called. After ASK, the code reads DollarStatus to see
' which choice was made. The PDF export keeps nichts_machen True while it runs and clears it on
' both exit paths.
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Diagnostics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports GL

Partial Friend Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '--> Adapter 
    '--> Tabellen ! 


    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click

        ' The F11 key, the menu entry and the button all run through B_EXCEL_Click, so the export
        ' logic exists only once.
        B_EXCEL.PerformClick()

    End Sub


    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click

        ' Menu entry for the same export, sent through the button's click handler.
        B_EXCEL.PerformClick()

    End Sub

    Private Sub B_EXCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_EXCEL.Click

        ' Without a temp directory there is nowhere to write, so the method shows a message and
        ' returns before any cursor, colour or file change.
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
            ' DollarStatus is reset before each ASK so that a value left over from an earlier
            ' dialog is not read afterwards.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' The user name is appended straight onto TMPDIR with no separator, so TMPDIR must end in
        ' a backslash. For example, "C:\Temp\" and user "USER1" give "C:\Temp\USER1", which later
        ' gets ".xls" or ".pdf".
        Dim DATEI As String = TMPDIR & AppVar.BENUTZER

        '--> Excel kann aus 'Sicherheitsgründen' nur mit einer .xls Dateiendung 
        '    geöffnet werden! 

        Dim DATEI_xls As String = ""
        Dim DATEI_pdf As String = ""

        ' The wait cursor is reset to the arrow at the normal end and also on the early PDF error
        ' exit.
        Cursor.Current = Cursors.WaitCursor

        '--> Format so anpassen, dass wieder gleiche anzeige ! 
        If tsm_SW.Checked Then
            ' When tsm_SW is checked, every cell of the live grid is forced to black on white so
            ' the export looks the same. L_HOLE_KT is called at the end because these colours stay
            ' on the displayed grid.
            For Each RX As UltraGridRow In KTANZ.Rows
                For Each CX As UltraGridCell In RX.Cells
                    CX.Appearance.ForeColor = Color.Black
                    CX.Appearance.BackColor = Color.White
                Next
            Next
        End If

        '--> Excel eingestellt? 
        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then
            ' If no export type is chosen, Excel becomes the default, and the menu check stays set
            ' for later clicks.
            tsm_EXART_EXCEL.Checked = True
        End If

        ' Excel and PDF are not exclusive, so one click can produce both files, Excel first.
        If tsm_EXART_EXCEL.Checked Then
            '--> Excel 
            DATEI_xls = DATEI & ".xls"
            '--> Datei gegebenenfalls löschen 
            Try
                '--> Existiert Datei bereits ? 
                If (IO.File.Exists(DATEI_xls)) Then
                    '--> Die Datei soll gelöscht werden 
                    IO.File.Delete(DATEI_xls)
                End If
            Catch ex As Exception
                ' If the old file cannot be deleted (for example, because it is open), only a
                ' message appears. Execution still goes on to the export attempt below.
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DATEI_xls & "'kann nicht geöffnet werden!")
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

            ' Errors from the export or from starting Excel are caught here without any message,
            ' so the method goes on to the PDF branch and cleanup.
            Try
                '--> Excel 
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & DATEI_xls & "]")
                ' Refresh repaints the form so the status text shows before the export blocks the
                ' UI thread.
                Refresh()
                '--> Excel Aufruf ! 
                UltraGridExcelExporter.Export(KTANZ, DATEI_xls)
                ' Excel is started only after the exporter has written the .xls file.
                Process.Start("excel.exe", DATEI_xls)
            Catch zzzzexcel As Exception
            End Try

        End If

        ' The PDF path builds an Infragistics report section, exports the grid into it, publishes
        ' it, then shows it and optionally hands it to Word.
        If Me.tsm_EXART_PDF.Checked Then

            Dim pagenum As PageNumbering

            '--> PDF 
            DATEI_pdf = DATEI & ".pdf"
            '--> Datei gegebenenfalls löschen 
            Try
                '--> Existiert Datei bereits ? 
                If (IO.File.Exists(DATEI_pdf)) Then

                    '--> Die Datei soll gelöscht werden 
                    System.IO.File.Delete(DATEI_pdf)
                End If
            Catch exdel As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & DATEI_pdf & "'kann nicht geöffnet werden!")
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

            ' Stays True until the PDF work ends, and is set back to False on the normal path and
            ' on the failure exit below.
            nichts_machen = True

            '--> PDF 
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & DATEI_pdf & "]")
            Refresh()
            Dim reportV As Report
            reportV = New Report
            Dim out As ISection
            out = reportV.AddSection()

            '--> Seitennummierung vorneweg sonst klappt es nicht ! 
            pagenum = out.PageNumbering
            ' The footer template combines the current and total page numbers, today's date and
            ' PROJEKT_ANZ. It is set on the section before the grid is exported into it.
            pagenum.Template = "Kataloge - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            pagenum.SkipFirst = False
            pagenum.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            pagenum.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
            ' Numbering starts at 1 and includes the first page because SkipFirst is False.
            pagenum.First = 1

            ' The paper is always A4. The orientation follows the tsm_QUER menu check, which is
            ' read at export time.
            UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4
            If Me.tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
            End If

            '--> Exportieren des Grids 
            UltraGridDocumentExporter.Export(KTANZ, out)

            '--> PDF 
            Try
                '--> Darstellung ! 
                reportV.Publish(DATEI_pdf, FileFormat.PDF)
                '--> PDF Anzeige ! 
                PDF_Anzeige("A", DATEI_pdf)

                '--> Bearbeitung in "WORD" ? 
                If WORD_Aufruf Then

                    '--> Öffnen 
                    ASKText = ""
                    ' This Word question is asked only when WORD_Aufruf is set, after the PDF has
                    ' been published and shown.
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

                    '--> Use Word? 
                    If DollarStatus = 2 Then

                        '--> Datei wurde ausgesucht 
                        Try
                            '--> Welche Datei wurde denn nun ausgesucht ? 
                            Dim FNR As Integer
                            ' DATEI_pdf was built with the ".pdf" ending, so the index is
                            ' non-negative and the first branch passes the path unchanged. Chr(34)
                            ' quotes keep a path with spaces as one argument.
                            FNR = DATEI_pdf.ToLower.IndexOf(".pdf")

                            If Not FNR < 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_pdf & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_pdf & ".pdf" & Chr(34))
                            End If
                        Catch exx As Exception
                            ' Word start failures are passed to Fehlermeldung with the current
                            ' stack trace. The object is created only for that effect, and the
                            ' export still ends normally.
                            Dim ST As New StackTrace()
                            Dim FNR As New Fehlermeldung(ST, exx, False, "")
                        End Try
                    End If
                End If
            Catch unterpdferteZeile As Exception

                '--> Datei wurde ausgesucht 
                Try
                    ' Reached when publishing, PDF_Anzeige or the Word step throws. It tries to
                    ' open the file with AcroRd32.exe and then repeats the same Word question.
                    System.Diagnostics.Process.Start("AcroRd32.exe", DATEI_pdf)
                    '--> Bearbeitung in "WORD" ? 
                    If WORD_Aufruf Then

                        '--> Öffnen 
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
                        '--> Use Word? 
                        If DollarStatus = 2 Then

                            '--> Datei wurde ausgesucht 
                            Try
                                '--> Welche Datei wurde denn nun ausgesucht ? 
                                Dim FNR As Integer
                                FNR = DATEI_pdf.ToLower.IndexOf(".pdf")

                                If Not FNR < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_pdf & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & DATEI_pdf & ".pdf" & Chr(34))
                                End If
                            Catch exx As Exception
                                Dim ST As New StackTrace()
                                Dim FNR As New Fehlermeldung(ST, exx, False, "")
                            End Try
                        End If
                    End If
                Catch unterpdfvonvorhin As Exception
                    ASKText = ""
                    ' If the fallback viewer also fails, the message names the PDF file and the
                    ' configured PDFVIEWER on separate lines (Chr(13) & Chr(10)).
                    PutItemID(ASKText, "T0", "Die Datei '" & DATEI_pdf & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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
                    ' This exit skips the shared cleanup at the end of the method, so the flag,
                    ' status text, cursor and grid reload are repeated here.
                    nichts_machen = False
                    iBS_SetStatusText("")
                    Refresh()
                    Cursor.Current = Cursors.Arrow
                    If tsm_SW.Checked Then
                        L_HOLE_KT()
                    End If
                    Exit Sub
                End Try
            End Try

            nichts_machen = False


        End If


        ' Shared cleanup for the Excel-only, PDF and combined paths.
        iBS_SetStatusText("")
        Refresh()

        Cursor.Current = Cursors.Arrow

        ' Redraws the grid after the black-on-white recolouring from the start of the method.
        If tsm_SW.Checked Then
            L_HOLE_KT()
        End If


    End Sub

    ''' <summary>
    ''' Reopens the Options menu and its export-type submenu after a click, so the user can keep
    ''' setting options without reopening them.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The tooltip component simply follows the check state of the menu item. The menu is reopened
    ''' afterwards.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        '--> Soll der Tooltip aktiviert werde ? 
        If tsm_TT.Checked Then
            Me.UTOOLTIP.Enabled = True
        Else
            Me.UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click

        ' Reads the global settings row from KAVOR to find the info directory, then opens the
        ' ANZINFO window.
        Dim cmd As OdbcCommand = New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, so the parameters must be added in the
            ' same order as they appear in the SQL. Their names are not used for matching.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE " & _
                              "PROGRAMM = ? and " & _
                              "BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            cmd.CommandType = CommandType.Text

            '--> neues DataSet für Tabelle KAVOR erzeugen 
            daKAVOR.SelectCommand = cmd
            ' The table is cleared before Fill so rows from an earlier click do not pile up and
            ' Rows(0) is the fresh result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim TI As String = ""

            ' With no settings row, a message is shown and the method returns. The Finally block
            ' still disposes the command.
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
            ' DRVOR holds item-coded text. The INFO item is extracted, trimmed and given this
            ' program's subfolder; for example, INFO "X:\Info" becomes "X:\Info\015 Kataloge".
            ' Only the first row is used.
            TI = CStr(dtKAVOR.Rows(0)("DRVOR"))
            PROGRAMM_INFO = iBSStr(GetItemID(TI, "INFO")).Trim & "\015 Kataloge"

        Catch ex As Exception
            ' Any database or read error is reported and the info window is not opened.
            Dim ST As New StackTrace()
            Dim FNR As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try


        '--> ANZINFO ! 
        Dim ANZ_Maske As ANZINFO = New ANZINFO
        ' The window is owned by this form and shown modeless with Show, so both stay usable. It
        ' also appears in the taskbar.
        Me.AddOwnedForm(ANZ_Maske)
        ANZ_Maske.ShowInTaskbar = True
        ANZ_Maske.Text = "Kataloge"
        Try
            '--> Maske anzeigen 
            ANZ_Maske.Show()
            ANZ_Maske.Activate()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FNR As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try


    End Sub

    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        ' Only delegates to KAS111_FASTVIEWER_CLIENT, with no checks here.
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub


    Private Sub tsm_EXART_EXCEL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub


    Private Sub tsm_QUER_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsb_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button and the menu entry share one handler.
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click
        ' QUICKY is shown modally while this form is disabled. The Finally block re-enables the
        ' form even if the dialog throws.
        Dim MYM As New QUICKY

        MYM.QUICKY_NAM = Me.Name

        ' The caption is split over two lines with a CR/LF pair.
        MYM.QUICKY_BEZ = "015" & Chr(13) & Chr(10) & "K a t a l o g e"

        MYM.ShowInTaskbar = False

        Try
            Me.Enabled = False
            MYM.AutoScroll = True
            MYM.ShowInTaskbar = False
            MYM.ShowDialog()
            MYM.Dispose()
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FNR As New Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

            Me.Enabled = True

        End Try

        ' This follow-up runs only if the dialog closed without an exception. With no
        ' FolgeProgramm set, focus moves to F8; otherwise F7 is clicked.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If


    End Sub


    Private Sub F1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.Click

        '--> Neuen Satz anlegen 
        ASKText = ""
        ' The hint says the record currently shown is copied into the new number. Focus then moves
        ' to the number field where that is entered.
        PutItemID(ASKText, "T0", "Geben Sie eine neue 'Katalognummer' ein.")
        PutItemID(ASKText, "T1", "Lösen Sie dann mit 'Enter' aus und geben Sie die entsprechenden Daten ein.")
        PutItemID(ASKText, "T2", "Hinweis: Es wird der aktuell angezeigte Satz in die 'neue' Nummer kopiert!")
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
        '--> Nummer 
        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_TON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TON.Click

        '--> Ist der Ton ausgeschaltet ? 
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

        KASOUT.SOUND(TonProgrammEnde, 1000)

        ' Reopens the Options menu after the action.
        tsm_OPTIONEN.ShowDropDown()

    End Sub


    ''' <summary>
    ''' A modeless form may be minimized freely. For a modal form, a minimize is reported and
    ''' reverted.
    ''' </summary>
    Private Sub ME_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.SizeChanged

        '--> Nur wenn Maske als Modal aufgerufen wurde 

        If Me.Modal = False Then Exit Sub

        '--> Darf nicht minimiert werden in dieser Umgebung 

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

            ' Setting Normal raises SizeChanged again, but the state is then no longer Minimized,
            ' so no second message appears.
            Me.WindowState = FormWindowState.Normal
        End If


    End Sub


    ''' <summary>
    ''' While StartMerker is True, changes to the check state do nothing. Otherwise L_SCHRIST runs
    ''' and the Options menu is reopened.
    ''' </summary>
    Private Sub tsm_SCHRIST_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SCHRIST.CheckedChanged

        '--> Nur dann... 
        If StartMerker = True Then
            Exit Sub
        Else
            L_SCHRIST()
            tsm_OPTIONEN.ShowDropDown()
        End If

    End Sub


End Class
