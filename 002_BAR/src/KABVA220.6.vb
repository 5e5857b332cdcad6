' Handles the menu and function-key events of KABVA220: option toggles, the normal-size layout,
' the info window and, above all, exporting the OZANZ grid. The export runs from F8, which the
' Export menu item also triggers; it writes TMPDIR plus the user name with .xls and/or .pdf, first
' optionally stripping cell colours and, for PDF, flattening and shortening the KURZ texts in the
' grid itself. Messages share one pattern: ASKText gets texts T0–T5, buttons B0–B5 and a kind BI,
' DollarStatus is zeroed and ASK shows it, leaving the answer in DollarStatus. The option handlers
' reopen tsm_OPTIONEN and a submenu so the menu stays open after a click.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Threading.Thread
Imports GL

Partial Class KABVA220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '#Region " zugefügt "

    '#End Region


    Private Sub tsm_12_Click(sender As Object, e As EventArgs) Handles tsm_12.Click
        ' If the item arrives here unchecked it is checked again and the menus reopened without
        ' reloading, so after this handler tsm_12 is checked in every case.
        If tsm_12.Checked Then
        Else
            tsm_12.Checked = True
            tsm_OPTIONEN.ShowDropDown()
            tsm_GRAD.ShowDropDown()
            Exit Sub
        End If

        ' The sibling options 08 to 11 are cleared so that tsm_12 is the only one of the group
        ' left checked before L_OZ_LIST rebuilds the list with it.
        tsm_08.Checked = False
        tsm_09.Checked = False
        tsm_10.Checked = False
        tsm_11.Checked = False

        L_OZ_LIST()
        tsm_OPTIONEN.ShowDropDown()
        tsm_GRAD.ShowDropDown()
    End Sub

    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        ' Relabels the export item to match the chosen formats when the menu is entered; with
        ' neither format checked the previous label stays.
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        ElseIf tsm_EXART_PDF.Checked Then
            tsm_EXCEL.Text = "Export --> PDF"
        ElseIf tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel"
        End If
    End Sub

    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        ' The menu entry has no export logic of its own; everything runs through the F8 handler.
        F8.PerformClick()
    End Sub

    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' With an empty TMPDIR no file name can be built, so only a message is shown and nothing
        ' is exported.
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

            Call ASK()
        Else
            ' TMPDIR is concatenated without a separator, so it must end in a backslash for the
            ' file to land inside it; for example TMPDIR "C:\Temp\" and BENUTZER "U1" give
            ' C:\Temp\U1.xls and C:\Temp\U1.pdf.
            Dim TMPFILE As String = TMPDIR & AppVar.BENUTZER
            Dim SERGEBNIS As String = ""
            Dim PERGEBNIS As String = ""
            Dim FERGEBNIS As String = ""

            Cursor.Current = Cursors.WaitCursor

            ' Resets every cell to black on white so the exported file carries no highlight
            ' colours; L_OZ_LIST at the end of the handler rebuilds the list when this option is
            ' set.
            If tsm_SW.Checked = True Then
                'Remarkierungen deaktivieren
                Dim RowEnum3 As RowEnumerator = OZANZ.Rows.GetEnumerator()
                While RowEnum3.MoveNext() = True
                    With RowEnum3.Current
                        Dim CellEnum5 As CellEnumerator = .Cells.GetEnumerator()
                        While CellEnum5.MoveNext()
                            Dim CellX As UltraGridCell = CellEnum5.Current
                            With CellX
                                .Appearance.ForeColor = Color.Black
                                .Appearance.BackColor = Color.White
                            End With
                        End While
                    End With
                End While
            End If

            ' The KURZ edits change the cell values in OZANZ itself and happen before either
            ' export, so when Excel and PDF are both chosen the Excel file also gets the shortened
            ' texts; nichts_machen is held True during the edits and cleared after.
            If tsm_EXART_PDF.Checked = True Then
                nichts_machen = True
                'Zeilenumbruch aus den Kurztexten entfernen
                Dim RowEnum4 As RowEnumerator = OZANZ.Rows.GetEnumerator()
                While RowEnum4.MoveNext() = True
                    With RowEnum4.Current
                        ' Line breaks become spaces first so a text does not wrap over several
                        ' lines in the PDF table.
                        .Cells("KURZ").Value = .Cells("KURZ").Value.replace(vbNewLine, " ")
                        Try
                            ' Keeps at most 40 characters: a 55-character text is cut to its first
                            ' 40, one of 30 stays unchanged; any failure here is ignored and the
                            ' row keeps its flattened text.
                            If .Cells("KURZ").Value.Length > 40 Then
                                .Cells("KURZ").Value = .Cells("KURZ").Value.Substring(0, 40)
                            End If
                        Catch ex As Exception

                        End Try
                    End With
                End While
                nichts_machen = False
            End If

            ' Falls back to Excel when no format is checked, so F8 always produces at least one
            ' file.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
                tsm_EXART_EXCEL.Checked = True
            End If

            If tsm_EXART_EXCEL.Checked = True Then
                ' An existing file from an earlier export is deleted first; if that fails, for
                ' example because it is still open, a message is shown but the export still
                ' continues.
                SERGEBNIS = TMPFILE & ".xls"
                Try
                    If File.Exists(SERGEBNIS) = True Then
                        File.Delete(SERGEBNIS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & SERGEBNIS & "'kann nicht geöffnet werden!")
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

                    Call ASK()

                End Try

                Try
                    ' The status text is set and the form refreshed before the export, which can
                    ' take a while, so the message is visible during it.
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & SERGEBNIS & "]")
                    Me.Refresh()

                    UltraGridExcelExporter.Export(OZANZ, SERGEBNIS)
                    ' Excel is started with the written file; any failure in export or start is
                    ' reported through GL.Fehlermeldung with the current stack trace.
                    System.Diagnostics.Process.Start("excel.exe", SERGEBNIS)
                Catch ex As Exception
                    Dim X As New StackTrace
                    Dim FEHLER As New GL.Fehlermeldung(X, ex, False, "")
                End Try
            End If

            If tsm_EXART_PDF.Checked = True Then

                ' The PDF path follows the same delete-first rule as the Excel file.
                FERGEBNIS = TMPFILE & ".pdf"

                Try
                    If File.Exists(FERGEBNIS) = True Then
                        File.Delete(FERGEBNIS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & FERGEBNIS & "'kann nicht geöffnet werden!")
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

                    Call ASK()
                End Try

                ' nichts_machen stays True for the whole PDF build and is reset after both the
                ' success and the failure paths.
                nichts_machen = True
                iBS_SetStatusText("Export-->PDF aktiv...[-->" & FERGEBNIS & "]")
                Me.Refresh()

                Dim report As New Infragistics.Documents.Reports.Report.Report

                Dim section As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()

                ' Configure the paging for the section
                Dim paging As Infragistics.Documents.Reports.Report.Section.PageNumbering = section.PageNumbering
                ' Note you can use any markup to display the data
                paging.Template = (Me.Text & " - Seite [Page #] von [TotalPages] - " & CStr(Date.Today) & " - " & A_PROJEKT.Value)
                ' The footer template holds the report markup [Page #] and [TotalPages], filled in
                ' per page, plus the form title, today's date and the project value; numbering
                ' starts at 1 on the first page.
                paging.SkipFirst = False
                paging.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Bottom
                paging.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                paging.First = 1

                ' Paper size and orientation must be set on the exporter before Export, because
                ' Export lays the grid into the section using them; tsm_QUER selects landscape.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If
                ' The grid is written into the section first, and only Publish writes the PDF file
                ' to disk.
                UltraGridDocumentExporter.Export(OZANZ, section)
                Try
                    report.Publish(FERGEBNIS, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    ' On success the file is shown through PDF_Anzeige; the Word question below is
                    ' asked only when WORD_Aufruf is True.
                    Call PDF_Anzeige("A", FERGEBNIS)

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

                        Call ASK()
                        ' DollarStatus 2 is the answer this code treats as the request to open
                        ' Word.
                        If DollarStatus = 2 Then
                            Try
                                If FERGEBNIS.ToLower.IndexOf(".pdf") >= 0 Then
                                    ' The path is wrapped in Chr(34) quotes so a path with spaces
                                    ' reaches Word as one argument.
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FERGEBNIS & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FERGEBNIS & ".pdf" & Chr(34))
                                End If
                            Catch ex As Exception
                                Dim X As New StackTrace
                                Dim FEHLER As New GL.Fehlermeldung(X, ex, False, "")
                            End Try
                        End If
                    End If

                Catch exPDF As Exception
                    Try
                        ' If publishing or showing failed, the file path is handed to AcroRd32.exe
                        ' instead, followed by the same Word question as on the success path.
                        System.Diagnostics.Process.Start("AcroRd32.exe", FERGEBNIS)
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

                            Call ASK()
                            If DollarStatus = 2 Then
                                Try
                                    If FERGEBNIS.ToLower.IndexOf(".pdf") >= 0 Then
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FERGEBNIS & Chr(34))
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & FERGEBNIS & ".pdf" & Chr(34))
                                    End If
                                Catch ex As Exception
                                    Dim X As New StackTrace
                                    Dim FEHLER As New GL.Fehlermeldung(X, ex, False, "")
                                End Try
                            End If
                        End If
                    Catch ex As Exception
                        ' Reached when even the AcroRd32 start fails; the message names the file
                        ' and the configured PDFVIEWER.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & FERGEBNIS & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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

                        Call ASK()

                    End Try
                End Try
                nichts_machen = False
            End If
            ' Status text and cursor are reset after any export path has finished.
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow

            ' Rebuilding the list restores the look that the black-on-white reset removed for the
            ' export.
            If tsm_SW.Checked = True Then
                L_OZ_LIST()
            End If
        End If
    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()
    End Sub

#Region " Normalbildschirm "
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click

        ' The toolbar button only forwards to the menu item, so both run the same layout code.
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' StartMerker blocks the resize while it is True, so handlers fired during startup do not
        ' override the form layout.
        If StartMerker = True Then
            Exit Sub
        End If

        ' The form goes to the top-left corner at a fixed 1280 by 998 with the splitter at 1000,
        ' then L_SETZE_VG runs on the new sizes.
        X_POS = 0
        Y_POS = 0

        Me.Width = 1280
        Me.Height = 998
        Me.SPLITTER.SplitterDistance = 1000
        ' The normal state is set before SetDesktopBounds so the bounds apply to the visible
        ' window rather than a maximized one.
        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub
#End Region


    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Tooltips are switched on or off to match the item's checked state after the click.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens the options menu and the export-type submenu so several formats can be toggled
        ' in a row; the checked state is read later by the F8 export.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim INFO_CMD As New Odbc.OdbcCommand
        With INFO_CMD
            .Parameters.Clear()
        End With

        Try
            With INFO_CMD
                .Connection = cnnPGMKAIBS
                ' The two "?" placeholders are ODBC positional parameters, bound in the order they
                ' are added: PROGRAMM "GLOBAL" and BENUTZER "ALLE".
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = INFO_CMD
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim INFODIR As String = ""

            ' Without a global settings row there is no info directory, so the user is told and
            ' the info window is not opened.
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

                Call ASK()
                Exit Sub
            Else
                ' Only the first matching row is used; its DRVOR column holds the settings text
                ' from which the INFO item is read.
                INFODIR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' The info path is the trimmed INFO item plus a backslash and the form title, for
            ' example "D:\INFO" and "KABVA220" give "D:\INFO\KABVA220".
            PROGRAMM_INFO = iBSStr(GetItemID(INFODIR, "INFO")).Trim & "\" & Me.Text
        Catch ex As Exception
            Dim X As New StackTrace
            Dim FEHLER As New GL.Fehlermeldung(X, ex, False, "")
            Exit Sub
        Finally
            ' The Finally runs on both paths, so the command is disposed even when the Catch
            ' leaves the method early.
            If IsNothing(INFO_CMD) = False Then INFO_CMD.Dispose()
        End Try
        ' This is reached only when the query above succeeded and set PROGRAMM_INFO.
        Dim F As ANZINFO
        F = New ANZINFO

        ' ANZINFO is added as an owned form so it is tied to this form; its caption is set to the
        ' same title used in PROGRAMM_INFO.
        Me.AddOwnedForm(F)
        F.ShowInTaskbar = True
        F.Text = Me.Text
        Try
            F.Show()
            F.Activate()
        Catch ex As Exception
            Dim X As New StackTrace
            Dim FEHLER As New GL.Fehlermeldung(X, ex, False, "")
            Exit Sub
        Finally

        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        ' Starts the remote support client through KAS111_FASTVIEWER_CLIENT.
        Call KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        ' Reopens the menus so the orientation can be changed without closing them; tsm_QUER is
        ' read when the PDF is built.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' Changes fired while StartMerker is True, such as during startup, do not run L_SCHRIST.
        If StartMerker = True Then
            Exit Sub
        End If
        Call L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

#Region " Funktionstasten "
    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        ' Hover highlight: colour FTAbs and a new bold 8-point FTAfx font, with focus moved to the
        ' key.
        F7.ForeColor = FTAbs
        F7.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        ' Leaving restores the normal colour FTAbi and the stored font FTAf0.
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub


    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        ' Same hover highlight as F7, here for the export key.
        F8.ForeColor = FTAbs
        F8.Font = New Font(FTAfx, 8, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        ' Restores F8 to the same normal look as F7.
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub


#End Region

End Class
