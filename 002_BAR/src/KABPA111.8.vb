' Handles the user events of the position-type form: function keys, option-menu entries, the
' search box, exporting the grid PAANZ to Excel or PDF, the info window and hover styling of the
' function-key controls. Most actions end in a call to L_HOLE_PA, which reloads the grid, so menu
' choices and searches take effect through that one reload. StartMerker is shared by several
' handlers and blocks them while it is set, and SUEIN_AKTIV and SUEIN_AB control whether typing in
' SUEIN starts a search. Every user message follows the same order: ASKText is cleared, filled key
' by key with PutItemID, DollarStatus is set to 0 and ASK is called, and only then is DollarStatus
' read.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Text
Imports Infragistics.Documents.Reports.Report.Table
Imports Infragistics.Documents.Reports.Report.Section
Imports System.IO
Imports GL

Partial Friend Class KABPA111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' Funktionstasten '
    Private Sub F12_Click(sender As System.Object, e As System.EventArgs) Handles F12.Click
        ' The F12 key has no logic of its own and passes straight to L_LOESCHEN.
        Call L_LOESCHEN()
    End Sub

    ' Tool-Strip-Menüeinträge '
    ' Gradwanderung '
    Private Sub tsm_08_Click(sender As System.Object, e As System.EventArgs) Handles tsm_08.Click

        ' Projektpositionsarten  --> '
        If tsm_08.Checked = True Then
        Else
            ' If the entry is unchecked when the handler runs, it is checked again and the menus
            ' are reopened without a reload. This way one of the entries tsm_08 to tsm_12 always
            ' stays selected.
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        ' The other four entries are cleared, so tsm_08 to tsm_12 work as a group where only one
        ' is selected, and the grid is then reloaded for the new choice. The two menus are
        ' reopened afterwards so the user can keep working in the submenu without opening it
        ' again.
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_HOLE_PA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click: re-check if unchecked, otherwise clear the other four entries,
    ''' reload and reopen the menus.
    ''' </summary>
    Private Sub tsm_09_Click(sender As System.Object, e As System.EventArgs) Handles tsm_09.Click

        ' Projektpositionsarten im Teilprojekt --> '
        If tsm_09.Checked = True Then
        Else
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        Call L_HOLE_PA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click for tsm_10. An unchecked entry is re-checked; otherwise the
    ''' others are cleared and the grid is reloaded.
    ''' </summary>
    Private Sub tsm_10_Click(sender As System.Object, e As System.EventArgs) Handles tsm_10.Click

        ' Projektpositionsarten --> '
        If tsm_10.Checked = True Then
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
        Call L_HOLE_PA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click for tsm_11, with the other four entries cleared before
    ''' L_HOLE_PA runs.
    ''' </summary>
    Private Sub tsm_11_Click(sender As System.Object, e As System.EventArgs) Handles tsm_11.Click

        ' Anforderungen --> '
        If tsm_11.Checked = True Then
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
        Call L_HOLE_PA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Exit Sub

    End Sub
    ''' <summary>
    ''' Same pattern as tsm_08_Click for tsm_12, the last entry of the group.
    ''' </summary>
    Private Sub tsm_12_Click(sender As System.Object, e As System.EventArgs) Handles tsm_12.Click

        ' Anforderungsregeln --> '
        If tsm_12.Checked = True Then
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
        Call L_HOLE_PA()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
        Exit Sub

    End Sub

    ''' <summary>
    ''' The export entry's label is updated each time the mouse enters the functions menu, so it
    ''' names the formats currently checked. When neither format is checked, the text stays as it
    ''' was; B_Excel_Click then falls back to Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter

        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        Else
            If tsm_EXART_PDF.Checked = True Then
                tsm_EXCEL.Text = "Export --> PDF"
            Else
                If tsm_EXART_EXCEL.Checked = True Then
                    tsm_EXCEL.Text = "Export --> Excel"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The entered value is added to the SUEIN list once and then the grid is reloaded. The match
    ''' uses an exact, case-sensitive string comparison against every item, so searching for "abc"
    ''' twice adds only one entry. Nothing happens while StartMerker is set.
    ''' </summary>
    Private Sub B_SUCH_Click(sender As System.Object, e As System.EventArgs) Handles B_SUCH.Click

        Dim wert As String
        Dim vorhanden As Boolean
        If StartMerker = True Then Exit Sub

        wert = SUEIN.Value
        vorhanden = False
        For merk0 = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(merk0).ToString = wert Then vorhanden = True : Exit For
        Next

        If vorhanden = False Then SUEIN.Items.Add(wert)

        StartMerker = False
        Call L_HOLE_PA()

    End Sub

    ''' <summary>
    ''' Live search runs only while SUEIN_AKTIV is set and the text is at least SUEIN_AB characters
    ''' long. For example, with SUEIN_AB = 3, typing "a" and "ab" does nothing, but "abc" and every
    ''' longer text trigger a search.
    ''' </summary>
    Private Sub SUEIN_TextChanged(sender As Object, e As System.EventArgs) Handles SUEIN.TextChanged

        If SUEIN_AKTIV = False Then Exit Sub

        Dim merksll As Integer
        merksll = SUEIN.TextLength
        If SUEIN_AB > merksll Then Exit Sub

        B_SUCH.PerformClick()

        ' After the search, focus returns to the box with the caret at the end, so further typing
        ' appends to the search text.
        SUEIN.Focus()
        SUEIN.SelectionStart = SUEIN.TextLength

    End Sub
    Private Sub SUEIN_Enter(sender As Object, e As System.EventArgs) Handles SUEIN.Enter

        ' Both branches set the same green text and lowercase input. Only the background differs:
        ' Wheat marks active live search and WhiteSmoke marks it as off. Because input is forced
        ' to lowercase, search terms stored in the list are lowercase too.
        If SUEIN_AKTIV = True Then
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.Wheat
            SUEIN.CharacterCasing = CharacterCasing.Lower
        Else
            SUEIN.Appearance.ForeColor = Color.Green
            SUEIN.Appearance.BackColor = Color.WhiteSmoke
            SUEIN.CharacterCasing = CharacterCasing.Lower
        End If

    End Sub
    Private Sub SUEIN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SUEIN.KeyDown

        If StartMerker = True Then Exit Sub
        ' The navigation keys are listed with empty branches and do nothing, just like any
        ' unlisted key. Only Enter starts a search, through the same path as clicking B_SUCH.
        Select Case e.KeyValue

            Case Keys.Up
            Case Keys.Down
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.PageUp
            Case Keys.Home
            Case Keys.Enter
                B_SUCH.PerformClick()
            Case Keys.End

        End Select

    End Sub
    Private Sub SUEIN_Leave(sender As Object, e As System.EventArgs) Handles SUEIN.Leave
        ' Leaving the search box moves the focus to the search button.
        B_SUCH.Focus()
    End Sub

    Private Sub tsb_380_Click(sender As System.Object, e As System.EventArgs) Handles tsb_380.Click
        ' This toolbar button, F11 and the menu entry all run the same export through
        ' B_Excel_Click.
        B_Excel.PerformClick()
    End Sub
    Private Sub F11_Click(sender As System.Object, e As System.EventArgs) Handles F11.Click
        B_Excel.PerformClick()
    End Sub
    Private Sub tsm_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXCEL.Click
        B_Excel.PerformClick()
    End Sub

    ''' <summary>
    ''' Exports PAANZ to a file named after the user in TMPDIR: &lt;TMPDIR&gt;&lt;BENUTZER&gt;.xls
    ''' and/or .pdf. No separator is inserted, so TMPDIR = C:\Temp\ and BENUTZER = USR1 give
    ''' C:\Temp\USR1.xls. This means TMPDIR must already end with a backslash.
    ''' </summary>
    Private Sub B_Excel_Click(sender As Object, e As System.EventArgs) Handles B_Excel.Click

        ' TMP-Verzeichnis '
        If TMPDIR = "" Then
            ' Only an empty TMPDIR stops the export here; whether the directory exists is not
            ' checked.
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

        Dim PFAD As String
        Dim EXNAME As String
        Dim PDFNAME As String

        PFAD = TMPDIR & BENUTZER

        EXNAME = ""
        PDFNAME = ""

        ' The wait cursor stays on for the whole export and is reset to the arrow near the end of
        ' the method.
        Cursor.Current = Cursors.WaitCursor

        ' Grüne Farbe entfernen '
        If tsm_SW.Checked = True Then
            ' Cell colours are forced to black on white so the export does not carry the grid
            ' colouring. The colours come back from an L_HOLE_PA reload before the method returns.
            For Each Row As UltraGridRow In PAANZ.Rows
                For Each Cell As UltraGridCell In Row.Cells
                    Cell.Appearance.ForeColor() = Color.Black
                    Cell.Appearance.BackColor() = Color.White
                Next
            Next
        End If


        ' If neither format is checked, Excel is chosen and stays checked in the menu for later
        ' exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            EXNAME = PFAD & ".xls"

            ' TESTEN OB DIE DATEI GESCHLOSSEN WERDEN KANN '
            Try
                ' Deleting an existing file is used to test whether it is locked. If that fails,
                ' the message is shown but the method carries on to the export, which then meets
                ' the same file.
                If File.Exists(EXNAME) Then File.Delete(EXNAME)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXNAME & "'kann nicht geöffnet werden!")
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

            ' Starten von Excel und Datei anzeigen   '
            Try

                ' The status text is shown and the form refreshed before the export starts,
                ' because the export blocks the UI thread. The file name is quoted for Excel so
                ' paths with spaces open correctly.
                Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXNAME & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(PAANZ, EXNAME)
                Process.Start("excel.exe", ControlChars.Quote & EXNAME & ControlChars.Quote)

            Catch ex As Exception
                Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            End Try

        End If

        If tsm_EXART_PDF.Checked = True Then

            PDFNAME = PFAD & ".pdf"

            ' TESTEN OB DIE PDF-DATEI GESCHLOSSEN WERDEN KANN '
            Try
                If File.Exists(PDFNAME) Then File.Delete(PDFNAME)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFNAME & "'kann nicht geöffnet werden!")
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

            ' nichts_machen stays True only while the PDF is built and shown, and is reset after
            ' the outer Try.
            nichts_machen = True

            Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFNAME & "]")
            Me.Refresh()

            Dim pdfBericht As Report = New Report
            Dim section0 As ISection = pdfBericht.AddSection
            Dim pn As Infragistics.Documents.Reports.Report.Section.PageNumbering = section0.PageNumbering

            ' The footer shows the current page, the total page count, today's date and
            ' PROJEKT_ANZ. Numbering starts at 1 and includes the first page.
            pn.Template = "Projektpositionsarten - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            pn.SkipFirst = False
            pn.Alignment.Vertical = Alignment.Middle
            pn.Alignment.Horizontal = Alignment.Left
            pn.First = 1

            ' The page is always A4; tsm_QUER chooses landscape, otherwise portrait.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape Else UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait

            ' The grid is written into the section in memory; nothing is on disk until Publish
            ' writes the file.
            UltraGridDocumentExporter.Export(PAANZ, section0)

            ' Speichern und anzeigen der Datei
            Try
                pdfBericht.Publish(PDFNAME, FileFormat.PDF)

                ' After the PDF is shown, the user may be offered to open it in Word if
                ' WORD_Aufruf is set. The code treats DollarStatus = 2 as the answer on button B1,
                ' "Ja".
                Call PDF_Anzeige("A", PDFNAME)

                ' Word Aufruf
                If WORD_Aufruf = True And tsm_EXART_PDF.Checked = True Then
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
                            If PDFNAME.ToLower.IndexOf(".pdf") >= 0 Then
                                Process.Start("WINWORD.EXE", ControlChars.Quote & PDFNAME & ControlChars.Quote)
                            Else
                                Process.Start("WINWORD.EXE", ControlChars.Quote & PDFNAME & ".pdf" & ControlChars.Quote)
                            End If
                        Catch ex As Exception
                            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                ' Fehler anzeigen  '
                Try
                    ' Reached when Publish or PDF_Anzeige throws. The file is then opened directly
                    ' with AcroRd32.exe, and the Word question is repeated. The tsm_EXART_PDF
                    ' check is left out because this whole block runs only when PDF is checked.
                    Process.Start("AcroRd32.exe", ControlChars.Quote & PDFNAME & ControlChars.Quote)

                    ' Word Aufruf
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
                                If PDFNAME.ToLower.IndexOf(".pdf") >= 0 Then
                                    ' Same suffix rule as in the normal path: the name is passed
                                    ' unchanged if it contains ".pdf", otherwise the extension is
                                    ' appended.
                                    Process.Start("WINWORD.EXE", ControlChars.Quote & PDFNAME & ControlChars.Quote)
                                Else
                                    Process.Start("WINWORD.EXE", ControlChars.Quote & PDFNAME & ".pdf" & ControlChars.Quote)
                                End If
                            Catch exc1 As Exception
                                Dim fm As New Fehlermeldung(New StackTrace, exc1, False, "")
                            End Try
                        End If

                    End If
                Catch exc As Exception
                    ' This path means the file could not be opened at all. The message names the
                    ' configured PDFVIEWER; the status text, cursor and colours are then reset as
                    ' after a successful export.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFNAME & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
            ' Reset here so the flag is cleared whether Publish succeeded or one of the fallbacks
            ' ran.
            nichts_machen = False

        End If

        ' Status text and cursor are reset for both formats. This also happens when an export step
        ' failed and was reported.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' Grüne Farbe wiederherstellen '
        If tsm_SW.Checked = True Then Call L_HOLE_PA()

    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click
        ' The handler only reopens the menus so more options can be set in one go. The checked
        ' states are read later by B_Excel_Click and tsm_FUNKTIONEN_MouseEnter.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        ' Tooltips are switched on or off to match the entry's checked state.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click

        ' Looks up the info directory in the global settings: the KAVOR row with PROGRAMM =
        ' "GLOBAL" and BENUTZER = "ALLE", the DRVOR value, and its INFO item.
        ' "\Projektpositionsarten" is then appended and the result stored in PROGRAMM_INFO.
        Dim cmd As New OdbcCommand

        cmd.Parameters.Clear()

        Try

            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmd
            dtKAVOR.Clear()

            ' Datatable füllen '
            daKAVOR.Fill(dtKAVOR)

            Dim attrval As String = ""
            ' With no settings row, a message is shown and the window is not opened. If there are
            ' several rows, only the first one is used.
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
                attrval = dtKAVOR.Rows(0)("DRVOR")
            End If

            ' The INFO item is trimmed before the subfolder is appended. For example, an INFO of "
            ' D:\Info " becomes D:\Info\Projektpositionsarten.
            PROGRAMM_INFO = (iBSStr(GetItemID(attrval, "INFO"))).Trim

            ' Pfad hinzufügen '
            PROGRAMM_INFO = PROGRAMM_INFO & "\" & "Projektpositionsarten"

        Catch ex As Exception

        Finally

            ' Any query error is swallowed by the empty Catch. The command is disposed here, and
            ' the window below still opens with whatever PROGRAMM_INFO held before.
            If (Not cmd Is Nothing) Then
                cmd.Dispose()
            End If

        End Try

        ' As an owned form, the info window is minimized and closed together with this form. It
        ' still appears in the taskbar as its own entry.
        Dim InfoAnzeige As New ANZINFO
        Me.AddOwnedForm(InfoAnzeige)
        InfoAnzeige.ShowInTaskbar = True
        InfoAnzeige.Text = "Projektpositionsarten"
        Try
            InfoAnzeige.Show()
            InfoAnzeige.Activate()

        Catch ex As Exception
            ' Fehlermeldung mit Parametern ( StackTrace, Ex, Mesgbox (true), Fehlertext zusätzlich (optional, muss aber als VAR Parameter mit "" übergeben werden '
            Dim fm As New Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally

        End Try

    End Sub
    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        ' The entry only forwards to KAS111.KAS111_FASTVIEWER_CLIENT.
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' Like the PDF entry, this only reopens the menus; the Excel flag is read when exporting.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUER.Click
        ' The orientation flag is only read when a PDF is built. Clicking the entry just keeps the
        ' menus open.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged

        ' Events raised while StartMerker is set, for example when the checked state is set in
        ' code, do not trigger the font change.
        If StartMerker = True Then Exit Sub

        ' ArbeitsCode Schriftart '
        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' ''' CONTROL MIT GRAFIK ALS BUTTON VERWENDEN '''''''''''''''''''''''''''''
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub F5_MouseEnter(sender As Object, e As System.EventArgs) Handles F5.MouseEnter
        ' The hover effect uses colour FTAbs and a new bold 8-point font of family FTAfx, and also
        ' moves the focus to the control. MouseLeave restores FTAbi and FTAf0. A new Font object
        ' is created on every mouse entry.
        Me.F5.ForeColor = FTAbs
        Me.F5.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As System.EventArgs) Handles F5.MouseLeave
        Me.F5.ForeColor = FTAbi
        Me.F5.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover styling as F5, for F6.
    ''' </summary>
    Private Sub F6_MouseEnter(sender As Object, e As System.EventArgs) Handles F6.MouseEnter
        Me.F6.ForeColor = FTAbs
        Me.F6.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As Object, e As System.EventArgs) Handles F6.MouseLeave
        Me.F6.ForeColor = FTAbi
        Me.F6.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover styling as F5, for F7.
    ''' </summary>
    Private Sub F7_MouseEnter(sender As Object, e As System.EventArgs) Handles F7.MouseEnter
        Me.F7.ForeColor = FTAbs
        Me.F7.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As System.EventArgs) Handles F7.MouseLeave
        Me.F7.ForeColor = FTAbi
        Me.F7.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover styling as F5, for F8.
    ''' </summary>
    Private Sub F8_MouseEnter(sender As Object, e As System.EventArgs) Handles F8.MouseEnter
        Me.F8.ForeColor = FTAbs
        Me.F8.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As System.EventArgs) Handles F8.MouseLeave
        Me.F8.ForeColor = FTAbi
        Me.F8.Font = FTAf0
    End Sub

    ''' <summary>
    ''' Same hover styling as F5, for F11.
    ''' </summary>
    Private Sub F11_MouseEnter(sender As Object, e As System.EventArgs) Handles F11.MouseEnter
        Me.F11.ForeColor = FTAbs
        Me.F11.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As Object, e As System.EventArgs) Handles F11.MouseLeave
        Me.F11.ForeColor = FTAbi
        Me.F11.Font = FTAf0
    End Sub
    ''' <summary>
    ''' Same hover styling and focus move as the other function keys, for F12.
    ''' </summary>
    Private Sub F12_MouseEnter(sender As Object, e As System.EventArgs) Handles F12.MouseEnter
        Me.F12.ForeColor = FTAbs
        Me.F12.Font = New Font(FTAfx, 8, System.Drawing.FontStyle.Bold)
        Me.F12.Focus()
    End Sub

End Class
