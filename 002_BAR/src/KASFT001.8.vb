' Event handlers of the company-tables form. The main handler exports the FAANZ grid to a per-user
' Excel file, a PDF file or both, depending on two menu check items, and then opens the result.
' Every user message uses one shared protocol: ASKText is rebuilt with PutItemID, DollarStatus is
' reset to 0, ASK shows the dialog, and DollarStatus is read afterwards for the chosen button. The
' other handlers keep option menus open after a toggle, load the info directory from KAVOR before
' opening ANZINFO, and run QUICKY with the form disabled. They also swap the two splitter panels
' and give the F-buttons one lazily created hover font that is disposed with the form.
Option Explicit On
Imports Infragistics
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Friend Class KASFT001
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Programmname & KURZBESCHREIBUNG '001 Firmentabellen'

    'Exportieren eines iBSuGrids auf eine Exceltabelle
    Private Sub B_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles B_EXCEL.Click
        ' Only an empty TMPDIR is caught here. The message then shows empty quotes as the
        ' directory name, and nothing is exported.
        If TMPDIR = "" Then
            ' ASKText is cleared first so no key from an earlier message carries over. Every
            ' message then sets all keys: T0 to T5 for text lines, B0 to B5 for button captions
            ' and BI for a one-letter code.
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
        'tmp Pfad + BENUTZER
        Dim Datei As String
        ' No separator is inserted. Example: TMPDIR "C:\Temp\" and BENUTZER "ABC" give
        ' "C:\Temp\ABC", later suffixed with .xls or .pdf, so each user reuses one fixed file per
        ' format on every export.
        Datei = TMPDIR + AppVar.BENUTZER
        Dim EXCEL As String = ""
        Dim PDF As String = ""

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim cell As Infragistics.Win.UltraWinGrid.UltraGridCell

        ' The wait cursor is set back to the arrow at the end of the sub, and also on each early
        ' exit in the PDF branch.
        Cursor.Current = Cursors.WaitCursor

        ' When tsm_SW is checked, every cell is forced to black on white before exporting. The
        ' same tsm_SW condition triggers L_HOLE_FA on each exit after this point.
        If tsm_SW.Checked = True Then
            For Each row In FAANZ.Rows
                For Each cell In row.Cells
                    cell.Appearance.ForeColor = Color.Black
                    cell.Appearance.BackColor = Color.White
                Next
            Next
        End If

        'Notausstieg
        If tsm_EXART_EXCEL.Checked = False And
            tsm_EXART_PDF.Checked = False Then
            ' Forcing Excel on also changes the visible menu state. If both items are checked,
            ' both exports run one after the other.
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            EXCEL = Datei + ".xls"
            'Gleichen Namen löschen
            Try
                ' The old file is deleted first. If that throws, for example because the file is
                ' open, the message is shown but the export below still runs.
                If IO.File.Exists(EXCEL) = True Then IO.File.Delete(EXCEL)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCEL & "'kann nicht geöffnet werden!")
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

            ' Any failure while exporting or starting Excel is reported through Fehlermeldung.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" + EXCEL + "]")
                ' Refresh repaints the form so the status text is visible before the export blocks
                ' the UI thread.
                Refresh()

                ' The grid is written to the .xls path, and Excel is then started with that path
                ' as its argument.
                UltraGridExcelExporter.Export(FAANZ, EXCEL)
                Process.Start("excel.exe", EXCEL)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            PDF = Datei + ".pdf"
            Try
                'Gleichen Namen löschen
                If IO.File.Exists(PDF) = True Then IO.File.Delete(PDF)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDF & "'kann nicht geöffnet werden!")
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

            ' nichts_machen stays True while the PDF is built and shown. It is reset on the
            ' Publish failure path, on the viewer-failure exit and at the end of this block.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" + PDF + "]")
            Refresh()

            Dim report As New Infragistics.Documents.Reports.Report.Report()
            Dim section = report.AddSection()

            'Section Pagenumbering
            section.PageNumbering.Template = "Firmentabellen - Seite [Page #] von [TotalPages] - " & Today & " - " & PROJEKT_ANZ
            section.PageNumbering.SkipFirst = False
            section.PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
            section.PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            section.PageNumbering.First = 1

            ' The paper is always A4, and the orientation follows tsm_QUER: landscape when it is
            ' checked, portrait otherwise.
            UltraGridDocumentExporter.TargetPaperSize = Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid export runs outside the Try below. A failure in Publish is reported; only a
            ' failure in PDF_Anzeige or the Word question falls back to AcroRd32.
            UltraGridDocumentExporter.Export(FAANZ, section)
            Try
                ' Publish writes the whole report, with the section the grid was exported into, to
                ' the PDF path.
                report.Publish(PDF, Documents.Reports.Report.FileFormat.Pdf)
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
                nichts_machen = False
                iBS_SetStatusText("")
                Cursor.Current = Cursors.Arrow
                ' This is the same cleanup as at the end of the sub: flag, status text, cursor and
                ' L_HOLE_FA. The PDF is not shown.
                If tsm_SW.Checked = True Then L_HOLE_FA()
                Exit Sub
            End Try
            Try
                ' PDF_Anzeige is called with mode "A". The Word question follows only if
                ' WORD_Aufruf is set.
                PDF_Anzeige("A", PDF)

                'Frage ob im WORD weiter bearbeitet werden kann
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
                    ' DollarStatus 2 is taken as the go-ahead to start Word. Any other result
                    ' skips Word.
                    If DollarStatus = 2 Then
                        Try
                            If PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                ' Chr(34) wraps the path in quotes so a directory containing
                                ' spaces stays one argument. A Word start failure is caught right
                                ' here, so it does not reach the AcroRd32 fallback.
                                Process.Start("WINWORD.EXE", Chr(34) & PDF & Chr(34))
                            Else
                                Process.Start("WINWORD.EXE", Chr(34) & PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim st As New StackTrace()
                            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                ' This is the fallback when showing the PDF fails. If AcroRd32
                ' cannot start either, the user gets the viewer message and the sub exits early.
                Try
                    'PDF altenativ starten 
                    Process.Start("AcroRd32.exe", PDF)
                    'Für Word aufrif
                    If WORD_Aufruf = True Then
                        ' This is the same Word question and quoting as in the main path. It is
                        ' asked after the fallback viewer has started.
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
                                If PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", Chr(34) & PDF & Chr(34))
                                Else
                                    Process.Start("WINWORD.EXE", Chr(34) & PDF & ".pdf" & Chr(34))
                                End If
                            Catch ex11 As Exception
                                Dim st As New StackTrace()
                                Dim Fehlermeldung As New GL.Fehlermeldung(st, ex11, False, "")
                            End Try
                        End If
                    End If

                Catch
                    ' This is reached when AcroRd32 cannot be started, or when the Word question
                    ' itself throws. The message names the configured PDFVIEWER.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbNewLine +
                             PDFVIEWER + vbNewLine + "eingestellt!")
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
                    Cursor.Current = Cursors.Arrow
                    If tsm_SW.Checked = True Then L_HOLE_FA()
                    Exit Sub
                End Try
            End Try

            ' On the normal path the flag is reset only after the viewer and the optional Word
            ' start.
            nichts_machen = False
        End If

        ' Clearing the status text and refreshing ends both export paths that did not leave early.
        iBS_SetStatusText("")
        Refresh()

        ' The arrow is restored here on paths that reach the end. The early Exit Sub in the viewer
        ' fallback restores it before returning.
        Cursor.Current = Cursors.Arrow

        ' This uses the same tsm_SW condition as the recolouring at the start, so L_HOLE_FA
        ' follows exactly when the cells were set to black on white.
        If tsm_SW.Checked = True Then L_HOLE_FA()

    End Sub

    ''' <summary>
    ''' Clicking a check item closes the menu. Reopening tsm_OPTIONEN and then tsm_EXART, in that
    ''' order, keeps it open so several options can be toggled in a row.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As System.Object, e As System.EventArgs) Handles tsm_TT.Click
        ' The tooltip component simply mirrors the check state. Only tsm_OPTIONEN is reopened
        ' afterwards.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As System.Object, e As System.EventArgs) Handles tsm_INFO.Click

        Dim cmd As New Odbc.OdbcCommand

        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the two parameters must be
            ' added in this order.
            cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmd.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"

            cmd.CommandType = CommandType.Text

            daKAVOR.SelectCommand = cmd

            dtKAVOR.Clear()
            ' The table is cleared before Fill so rows from an earlier click do not remain.
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""

            ' With no GLOBAL/ALLE row the user is told, and no info window opens. The Finally
            ' below still disposes the command.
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
                ' Only the first row is used. DRVOR is an item string read with GetItemID, the
                ' same way ASKText is built. Example: INFO "D:\INFO " becomes "D:\INFO\001
                ' Firmentabellen". A NULL DRVOR makes CStr throw, which lands in the Catch below.
                DRVOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\001 Firmentabellen"
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The command is disposed on every path. On a database error the error is reported and
            ' no info window opens.
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' The info window opens modeless and is owned by this form, so it stays in front of it and
        ' closes with it.
        Dim DLG As New ANZINFO
        Me.AddOwnedForm(DLG)
        DLG.ShowInTaskbar = True
        DLG.Text = "Firmentabellen"
        Try
            'Anzeigen des InfoTextes
            DLG.Show()
            DLG.Activate()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

    End Sub

    Private Sub tsm_FAVI_Click(sender As System.Object, e As System.EventArgs) Handles tsm_FAVI.Click
        ' All of the work is done in KAS111_FASTVIEWER_CLIENT.
        KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As System.Object, e As System.EventArgs) Handles tsm_EXART_EXCEL.Click
        ' This reopens the menus the same way as the PDF item does.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As System.Object, e As System.EventArgs) Handles tsm_QUER.Click
        ' Orientation is only read at PDF export time, so this handler just keeps the menus open.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsb_QUICKY.Click
        ' The toolbar button reuses the menu item handler, so both run the same code.
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click

        Dim DLG As New QUICKY

        DLG.QUICKY_NAM = Me.Name
        DLG.QUICKY_BEZ = "001" & vbNewLine & "F i r m e n t a b e l l e n"

        DLG.ShowInTaskbar = False
        Try
            ' The form is disabled while QUICKY runs modally. The Finally re-enables it even if
            ' the dialog throws.
            Me.Enabled = False
            DLG.AutoScroll = True
            DLG.ShowInTaskbar = False
            DLG.ShowDialog()
            DLG.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            ' On an error, the Exit Sub skips the follow-up below, but the Finally still
            ' re-enables the form.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
        ' After QUICKY closes, an empty FolgeProgramm returns focus to F8. Otherwise F7 is
        ' clicked, which continues to the follow-up.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If
    End Sub

    Private Sub ME_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        'FALLS MODAL AUSFÜHREN
        If Me.Modal = False Then Exit Sub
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
            ' Setting Normal raises SizeChanged again. That call finds the form not minimized and
            ' does nothing.
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' StartMerker suppresses L_SCHRIST while check states are set during startup.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsb_PANRELI_Click(sender As System.Object, e As System.EventArgs) Handles tsb_PANRELI.Click
        ' PanReLi 0 means Panel_LI is in Panel1 and Panel_RE in Panel2, and 1 means the reverse.
        ' Each panel is removed before it is added to the other side. The three sleeps block the
        ' UI thread for about 600 ms in total.
        If PanReLi = 0 Then
            SPLITTER_VER.Panel1.Controls.Remove(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_RE)
            Threading.Thread.Sleep(200)

            SPLITTER_VER.Panel2.Controls.Add(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel1.Controls.Add(Panel_RE)

            PanReLi = 1
        Else
            SPLITTER_VER.Panel1.Controls.Remove(Panel_RE)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Remove(Panel_LI)
            Threading.Thread.Sleep(200)

            SPLITTER_VER.Panel1.Controls.Add(Panel_LI)
            Threading.Thread.Sleep(200)
            SPLITTER_VER.Panel2.Controls.Add(Panel_RE)

            PanReLi = 0
        End If

        ' L_HOLE_FA runs after every swap, in either direction.
        L_HOLE_FA()

    End Sub

    ''' <summary>
    ''' This holds the shared hover font. It is created on first use by L_HoverFont and disposed
    ''' when the form is disposed.
    ''' </summary>
    Private FTAfHover As Font

    Private Function L_HoverFont() As Font
        ' The font is created once with the family from FTAfx, bold at size 8, and then reused by
        ' all five buttons.
        If FTAfHover Is Nothing Then FTAfHover = New Font(FTAfx, 8, FontStyle.Bold)
        Return FTAfHover
    End Function

    Private Sub KASFT001_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' This disposes the hover font only if a hover ever created it.
        If FTAfHover IsNot Nothing Then FTAfHover.Dispose()
    End Sub

    ''' <summary>
    ''' Hover also moves keyboard focus to the button. F6, F7, F8 and F11 follow the same pattern,
    ''' with one shared bold font of size 8 created on the first enter.
    ''' </summary>
    Private Sub F5_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = L_HoverFont()
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F5.MouseLeave
        ' Leaving the button restores FTAf0 and does not dispose the shared hover font, which
        ' other buttons may still be showing.
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F6_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F6.MouseEnter
        F6.ForeColor = FTAbs
        F6.Font = L_HoverFont()
        F6.Focus()
    End Sub

    Private Sub F6_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F6.MouseLeave
        F6.ForeColor = FTAbi
        F6.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = L_HoverFont()
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = L_HoverFont()
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

    Private Sub F11_MouseEnter(sender As System.Object, e As System.EventArgs) Handles F11.MouseEnter
        F11.ForeColor = FTAbs
        F11.Font = L_HoverFont()
        F11.Focus()
    End Sub

    Private Sub F11_MouseLeave(sender As System.Object, e As System.EventArgs) Handles F11.MouseLeave
        F11.ForeColor = FTAbi
        F11.Font = FTAf0
    End Sub

    Private Sub B_BAUAKTE_Click(sender As System.Object, e As System.EventArgs) Handles B_BAUAKTE.Click
        ' A click at ebene 1 first moves to ebene 2 through L_SCHALTEN. At any other level nothing
        ' is switched.
        If ebene = 1 Then
            ebene = 2
            L_SCHALTEN()
        End If

        ' An empty H_BAUAKTE opens the dialog rooted at the Desktop. Otherwise the dialog starts
        ' at the stored folder.
        If H_BAUAKTE.Value = "" Then
            FBD.RootFolder = System.Environment.SpecialFolder.Desktop
        Else
            FBD.SelectedPath = CStr(H_BAUAKTE.Value)
        End If

        ' Only OK stores the chosen folder. Cancel leaves H_BAUAKTE unchanged, although a level
        ' switch made above stays in effect.
        If FBD.ShowDialog() = Windows.Forms.DialogResult.OK Then
            H_BAUAKTE.Value = FBD.SelectedPath
        End If

    End Sub

End Class
