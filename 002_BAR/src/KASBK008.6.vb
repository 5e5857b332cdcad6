' Event handlers for the KASBK008 form: the function keys, the toolbar and menu items, a grid
' export to Excel and/or PDF, an info window and an incremental search box over the BKANZ grid.
' The form works on two levels kept in the shared field ebene; F7 and F8 bring it back from level
' 2 to level 1 and re-enable the header fields H_JAHR and H_BKR via L_SCHALTEN. Messages go
' through one pattern: ASKText is cleared, filled with text keys T0–T5, button keys B0–B5 and BI
' through PutItemID, then ASK is called. Callers reset DollarStatus to 0 before ASK and read it
' afterwards.
Imports CYLARIA.ENTW.iBS
Imports System.Threading
Imports System.IO
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Documents.Reports.Report
Imports Infragistics.Documents.Reports.Report.Section
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports GL

Partial Class KASBK008
    Inherits iBSForm

    ''' <summary>
    ''' Starts the calculator by executable name, so the program is found through the process's
    ''' normal search path.
    ''' </summary>
    Private Sub cnm218_Rechner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Rechner.Click
        System.Diagnostics.Process.Start("calc.exe")
    End Sub
    Private Sub cnm218_Editor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnm218_Editor.Click
        System.Diagnostics.Process.Start("notepad.exe")
    End Sub
    ''' <summary>
    ''' Acts as a layered back key: it first hides the search box, then steps back from level 2 to
    ''' level 1, and only closes the form when neither applies.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        ' Flashes the key for 100 ms. Refresh forces a repaint before the sleep blocks the UI
        ' thread, otherwise the colour change would never be seen.
        F7.BackColor = F7Farbe
        Me.Refresh()
        Thread.Sleep(100)
        F7.BackColor = F7_FARBE_H
        Me.Refresh()

        ' Either leftover text or a visible box counts as an open search, so a box emptied but
        ' still shown is also closed by this branch.
        If SUEIN.Value <> "" Or SUEIN.Visible = True Then
            SUEIN.Value = ""
            SUEIN.Visible = False
            H_BKR.Focus()
        Else
            If ebene = 2 Then
                ebene = 1
                L_SCHALTEN()
                ' Reloads the display for the year and Belegkreis now in the header, converted
                ' through iBSInt.
                L_ANZ(iBSInt(H_JAHR.Value), iBSInt(H_BKR.Value))
                DollarStatus = 0
                H_JAHR.Focus()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike F7, the highlight stays on for the whole of L_SPEICHERN and L_SCHALTEN and is removed
    ''' only after they return.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click
        F8.BackColor = F8Farbe
        Me.Refresh()
        Thread.Sleep(100)
        L_SPEICHERN()
        ' Sets level 1 whatever L_SPEICHERN did, so L_SCHALTEN always switches to the header state
        ' and focus then moves to the year field.
        ebene = 1

        L_SCHALTEN()
        F8.BackColor = F8_FARBE_H
        Me.Refresh()


        H_JAHR.Focus()
    End Sub
    Private Sub tsm_ENDE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_ENDE.Click
        Me.Close()
    End Sub
    Private Sub tsb_CALC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_CALC.Click
        RECHNER()
    End Sub
    Private Sub tsb_EDITOR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_EDITOR.Click
        EDITOR()
    End Sub
    Private Sub tsbHardCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub
    ''' <summary>
    ''' Routes through F12's click so that the toolbar button and the function key share one
    ''' handler, L_LOESCHEN.
    ''' </summary>
    Private Sub tsb_LOESCHEN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_LOESCHEN.Click
        F12.PerformClick()
    End Sub
    Private Sub tsb_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    Private Sub tsm_NORM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_NORM.Click

        ' Does nothing while StartMerker is set, so the layout reset cannot run during start-up.
        If StartMerker = True Then Exit Sub

        ' Puts the window at the top-left of the desktop at 1050×750 with the vertical splitter at
        ' 300 pixels; SetDesktopBounds is applied after WindowState is set to Normal, so a
        ' maximised window is also resized.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1050
        Me.Height = 750
        SPLITTER_VER.SplitterDistance = 300
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)
        ' Clicks tsb_PANRELI only when PanReLi is 1, sending it back to its other state before
        ' L_SETZE_VG runs.
        If PanReLi = 1 Then tsb_PANRELI.PerformClick()
        L_SETZE_VG()
    End Sub
    Private Sub KASBK008_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Dim obenposi As Integer
        Dim seitenposi As Integer
        obenposi = Me.Location.X
        seitenposi = Me.Location.Y
        ' Each move of the window clears the status bar text.
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

#Region "Funktionstasten"

    ''' <summary>
    ''' Shows a one-line usage hint with a single OK button; the unused text and button keys are
    ''' still written as empty strings so no value from an earlier dialog remains in ASKText.
    ''' </summary>
    Private Sub F1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F1.Click
        ASKText = ""
        PutItemID(ASKText, "T0", "Geben Sie ein neues 'Jahr' und/oder einen neuen 'Belegkreis' ein.")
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
        H_JAHR.Focus()
    End Sub
    Private Sub F5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F5.Click
        ' PerformAction with both modifier flags set to False acts as if no Shift or Ctrl were
        ' held; F6 below is the matching call to enter edit mode.
        BKANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
    End Sub
    Private Sub F6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F6.Click
        BKANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub
    Private Sub F12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F12.Click
        L_LOESCHEN()
    End Sub
    ''' <summary>
    ''' tsm_08 to tsm_12 act as one choice group. If the clicked item reads unchecked on entry it is
    ''' only re-checked and nothing reloads, so one item stays selected. Otherwise the other four
    ''' are cleared and L_HOLE_BK reloads.
    ''' </summary>
    Private Sub tsm_08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_08.Click
        If tsm_08.Checked = False Then
            tsm_08.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_BK()
        ' Reopens the Options menu and its Grad submenu so the menu stays open after the click;
        ' the same is done in each handler of this group.
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_09.Click
        If tsm_09.Checked = False Then
            tsm_09.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_BK()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_10.Click
        If tsm_10.Checked = False Then
            tsm_10.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_11.Checked = False
        tsm_12.Checked = False
        L_HOLE_BK()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_11.Click
        If tsm_11.Checked = False Then
            tsm_11.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_12.Checked = False
        L_HOLE_BK()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub
    Private Sub tsm_12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_12.Click
        If tsm_12.Checked = False Then
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False
        L_HOLE_BK()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

#End Region

#Region "Optionenmenü Export"

    ''' <summary>
    ''' Labels the export entry with the formats chosen when the menu opens. If neither format is
    ''' ticked, the label stays as it was, and L_EXCEL then falls back to Excel.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked = True And tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked = True Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub
    Private Sub F11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F11.Click
        L_EXCEL()
    End Sub
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        L_EXCEL()
    End Sub
    ''' <summary>
    ''' Exports the BKANZ grid to TMPDIR plus BENUTZER with the extension .xls and/or .pdf, then
    ''' opens the result. When tsm_SW is ticked the grid is recoloured for the export and restored
    ''' at the end through L_HOLE_BK, and the PDF error path also does this before it returns early.
    ''' </summary>
    Private Sub L_EXCEL()
        Dim ExcelDatei As String
        ' An empty TMPDIR stops the export before any grid colours are changed, so nothing needs
        ' to be restored on this path.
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
        Else
            ' No separator is inserted, so TMPDIR has to end with one; with TMPDIR "C:\tmp\" and
            ' BENUTZER "abc" the Excel file becomes "C:\tmp\abc.xls".
            ExcelDatei = TMPDIR & BENUTZER

            Dim DruckTitel As String = ""
            Dim DruckTitel_PDF As String = ""
            Cursor.Current = Cursors.WaitCursor

            ' Forces black text on white in every cell, so only the rows of the top band are
            ' recoloured.
            If tsm_SW.Checked = True Then
                Dim row As UltraGridRow
                For Each row In BKANZ.Rows
                    Dim cell As UltraGridCell
                    For Each cell In row.Cells
                        cell.Appearance.ForeColor = System.Drawing.Color.Black
                        cell.Appearance.BackColor = System.Drawing.Color.White
                    Next
                Next
            End If

            ' With no format ticked the Excel option is ticked here, so at least one export always
            ' runs.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
            If tsm_EXART_EXCEL.Checked = True Then
                DruckTitel = ExcelDatei & ".xls"
                Try
                    ' An earlier file is deleted first. If the delete fails, only a message is
                    ' shown; the export below still runs, and if it fails too the error goes to
                    ' Fehlermeldung.
                    If File.Exists(DruckTitel) Then
                        File.Delete(DruckTitel)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DruckTitel & "' kann nicht geöffnet werden!")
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
                    Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & DruckTitel & "]")
                    Me.Refresh()
                    UltraGridExcelExporter.Export(BKANZ, DruckTitel)
                    ' The path is wrapped in double quotes so that a path with spaces reaches
                    ' Excel as one argument.
                    System.Diagnostics.Process.Start("excel.exe", """" & DruckTitel & """")

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim f As New Fehlermeldung(st, ex, False, "")
                End Try
            End If
            If tsm_EXART_PDF.Checked = True Then
                DruckTitel_PDF = ExcelDatei & ".pdf"

                Try
                    If File.Exists(DruckTitel_PDF) Then
                        File.Delete(DruckTitel_PDF)
                    End If

                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & DruckTitel_PDF & "' kann nicht geöffnet werden!")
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
                ' nichts_machen stays True for the whole PDF export; it is set back to False on
                ' the normal path and on the early exit in the error handler.
                nichts_machen = True
                Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & DruckTitel_PDF & "]")
                Me.Refresh()

                Dim Report = New Report()
                Dim Sektion = Report.AddSection()
                ' The page numbering of the section is set before the grid is exported into that
                ' section.
                Dim seitenzahlen = Sektion.PageNumbering
                'Seitenzahl in PDF Ausdruck; "TotalPages" erzeugt die Gesamtanzahl, !!!MUSS groß sein!!!
                seitenzahlen.Template = "Belegkreise" & " - Seite [Page #] von [TotalPages]" & " - " & Date.Today & " - " & PROJEKT_ANZ

                ' With SkipFirst False and First set to 1, the first page also carries a number
                ' and the count starts at 1.
                seitenzahlen.SkipFirst = False
                seitenzahlen.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                seitenzahlen.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                seitenzahlen.First = 1

                ' Paper is always A4; only the orientation follows the tsm_QUER option.
                UltraGridDocumentExporter.TargetPaperSize = PageSizes.A4

                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = PageOrientation.Portrait
                End If

                ' Only after the grid has been written into the section does Publish below produce
                ' the file.
                UltraGridDocumentExporter.Export(BKANZ, Sektion)

                Try
                    Report.Publish(DruckTitel_PDF, FileFormat.PDF)
                    ' If Publish or PDF_Anzeige throws, the catch below retries by opening the
                    ' file in AcroRd32.exe; errors from the Word launch are caught in their own
                    ' inner handler and do not trigger that fallback.
                    PDF_Anzeige("A", DruckTitel_PDF)
                    ' The Word prompt appears only when WORD_Aufruf is set, and Word is started
                    ' only when ASK leaves DollarStatus at 2.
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
                                If DruckTitel_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & DruckTitel_PDF & """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" & DruckTitel_PDF & ".pdf" & """")
                                End If
                            Catch ex As Exception
                                Dim st As New StackTrace
                                Dim f As New Fehlermeldung(st, ex, False, "")
                            End Try
                        End If
                    End If

                Catch ex As Exception
                    Try
                        ' Fallback viewer: it is started by executable name with the quoted path,
                        ' and the same Word prompt follows.
                        System.Diagnostics.Process.Start("AcroRd32.exe", """" & DruckTitel_PDF & """")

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
                                    If DruckTitel_PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & DruckTitel_PDF & """")
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", """" & DruckTitel_PDF & ".pdf" & """")
                                    End If
                                Catch exword As Exception
                                    Dim st As New StackTrace
                                    Dim f As New Fehlermeldung(st, exword, False, "")
                                End Try
                            End If
                        End If

                    Catch exx As Exception
                        ' Both display routes failed. The message names the PDFVIEWER setting, and
                        ' the cleanup is repeated here because Exit Sub skips the shared cleanup
                        ' at the end of the method.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & DruckTitel_PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                        Me.iBS_SetStatusText("")
                        Cursor.Current = Cursors.Arrow
                        If tsm_SW.Checked = True Then L_HOLE_BK()
                        Exit Sub
                    End Try
                End Try
                nichts_machen = False
            End If
            ' Shared cleanup for the Excel and PDF paths: clears the status text, restores the
            ' cursor and reloads the grid if it was recoloured for the export.
            Me.iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow
            If tsm_SW.Checked = True Then L_HOLE_BK()
        End If
    End Sub
    ''' <summary>
    ''' Reopens Options and its export-type submenu so several formats can be ticked without the
    ''' menu closing.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

#End Region

#Region "Optionenmeü Anzeigen"

    ''' <summary>
    ''' The tooltip component simply follows the checked state of the menu item.
    ''' </summary>
    Private Sub tsm_TT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
        Exit Sub
    End Sub

#End Region

#Region "Menüleiste"

    ''' <summary>
    ''' Reads the global settings row from KAVOR to build the path of the info files in
    ''' PROGRAMM_INFO, then opens an ANZINFO window. Any database error is reported through
    ''' Fehlermeldung, and the window is then not opened.
    ''' </summary>
    Private Sub tsm_INFO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_INFO.Click
        Dim Kommando_KAVOR As New Odbc.OdbcCommand
        Dim Parameter1 As String
        Dim Parameter2 As String
        Kommando_KAVOR.Parameters.Clear()
        Try

            Kommando_KAVOR.Connection = cnnPGMKAIBS
            ' ODBC binds the ? placeholders by position, not by name, so the two Add calls must
            ' stay in the order PROGRAMM, BENUTZER.
            Kommando_KAVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Parameter1 = "GLOBAL"
            Parameter2 = "ALLE"
            Kommando_KAVOR.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Parameter1
            Kommando_KAVOR.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = Parameter2
            Kommando_KAVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = Kommando_KAVOR
            ' The table is cleared before Fill so that rows from an earlier call are not merged
            ' with the new result.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim drvor As String = ""
            ' Without a settings row there is no path, so the method stops here; the Finally block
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
            drvor = dtKAVOR.Rows(0).Item("DRVOR")
            ' Takes the INFO item out of the DRVOR column of the first row, trims it and adds the
            ' subfolder; for example an INFO value of "X:\Info " becomes "X:\Info\008
            ' Belegkreise".
            PROGRAMM_INFO = iBSStr(GetItemID(drvor, "INFO")).Trim & "\008 Belegkreise"

        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Kommando_KAVOR IsNot Nothing Then
                Kommando_KAVOR.Dispose()
            End If
        End Try

        Dim frmf As New ANZINFO
        ' As an owned form, the info window is closed together with this form and stays in front
        ' of it.
        Me.AddOwnedForm(frmf)
        frmf.ShowInTaskbar = True
        frmf.Text = "Belegkreise"
        Try
            frmf.Show()
            frmf.Activate()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim f As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub
    Private Sub tsm_FAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    Private Sub tsm_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_N.Click
        BKANZ.Focus()
    End Sub
    Private Sub tsm_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F.Click
        ' Shows the search box, which F7 hid; it stays visible until F7 or Escape-style handling
        ' clears it.
        SUEIN.Show()
        SUEIN.Focus()
    End Sub
    Private Sub tsm_X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_X.Click
        H_JAHR.Focus()
    End Sub
    ''' <summary>
    ''' Searches dvKASBKR on each change of text. A leading "#" is removed and sets streu to True,
    ''' other input is passed on unchanged with streu False; for example "#12" searches "12" with
    ''' True and "12" searches "12" with False.
    ''' </summary>
    Private Sub SUEIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SUEIN.TextChanged
        Dim Bstab As String
        Dim streu As Boolean
        Bstab = iBSStr(SUEIN.Value).Trim
        streu = True
        If Bstab = "" Then
            Exit Sub
        End If
        ' Empty input after trimming has already returned above, so taking the first character
        ' here is safe from an out-of-range error.
        If Bstab.Substring(0, 1) = "#" Then
            Dim lBs As Integer
            lBs = Bstab.Length
            ' A lone "#" would leave an empty search term, so nothing is searched until a
            ' character follows it.
            If lBs = 1 Then
                Exit Sub
            End If
            streu = True
            Bstab = Bstab.Substring(1, lBs - 1)
        Else
            streu = False
        End If
        SUCHEN(dvKASBKR, Bstab, streu)
    End Sub
    ''' <summary>
    ''' Each time the box gets focus, the status bar shows how to use the search and the "#" prefix.
    ''' </summary>
    Private Sub SUEIN_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles SUEIN.Enter
        Me.iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit Enter oder Strg+N in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
        Me.Refresh()
    End Sub

#End Region

End Class
