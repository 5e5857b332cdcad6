' Partial form code that exports the EKANZ grid to Excel and/or PDF, opens a slide-in print panel,
' and handles the toolbar and menu clicks for window reset, row expansion, tooltips, the info
' window and the export-format choice. Every user message uses the same pattern: ASKText is filled
' field by field through PutItemID (text lines T0 to T5, buttons B0 to B5, and a one-letter BI
' code), DollarStatus is set to 0, ASK() is called, and DollarStatus is read afterwards where an
' answer matters. The export-format menu items, the F8 caption and L_EXCEL all keep the same rule:
' at least one format is always selected, with Excel as the fallback. Several handlers call
' L_EK_LIST to rebuild the grid after an option changes and then reopen the menu, so the user can
' keep changing options.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Writes the grid to TMPDIR &amp; AppVar.BENUTZER with ".xls" and/or ".pdf" added. TMPDIR is
    ''' joined to the user name with no separator, so it must end in one itself: TMPDIR "C:\tmp\"
    ''' and user "abc" give "C:\tmp\abc.xls". Each format runs on its own, so a failure in the Excel
    ''' part does not stop the PDF part.
    ''' </summary>
    Private Sub L_EXCEL()
        Dim Datei As String
        Dim Datei_X As String
        Dim Datei_P As String

        ' With an empty TMPDIR nothing is exported. Only the message is shown, and the path it
        ' contains is empty.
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
        Else
            Dim Zelle As UltraGridCell

            ' With tsm_SW checked, every cell is forced to black on white so the export carries no
            ' screen colours. L_EK_LIST is run again at the end of the sub to rebuild the grid.
            If tsm_SW.Checked = True Then
                For Each Zeile As UltraGridRow In EKANZ.Rows
                    For Each Zelle In Zeile.Cells
                        Zelle.Appearance.ForeColor = Color.Black
                        Zelle.Appearance.BackColor = Color.White
                    Next
                Next
            End If

            Datei = TMPDIR & AppVar.BENUTZER
            Datei_X = ""
            Datei_P = ""

            Cursor.Current = Cursors.WaitCursor

            ' Same rule as L_CHECK_F8: if neither format is ticked, Excel is switched on rather
            ' than exporting nothing.
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
                tsm_EXART_EXCEL.Checked = True
            End If

            ' 1. [EXCEL XSL ausgeben]
            ' #######################
            If tsm_EXART_EXCEL.Checked = True Then
                Datei_X = Datei & ".xls"
                Try
                    ' The old file is deleted first. If the delete throws, for example because the
                    ' file is still open, only a message is shown and the export below is still
                    ' attempted.
                    If System.IO.File.Exists(Datei_X) = True Then System.IO.File.Delete(Datei_X)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & Datei_X & "'kann nicht geöffnet werden!")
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

                ' Failures while exporting or starting Excel are shown, and the export goes on.
                Try
                    iBS_SetStatusText("Starten von Excel aktiv...[-->" & Datei_X & "]")
                    Me.Refresh()
                    ' Excel is started with the path in double quotes (ChrW(34)) so that paths
                    ' containing spaces stay one argument.
                    UltraGridExcelExporter.Export(EKANZ, Datei_X)
                    Process.Start("excel.exe", ChrW(34) & Datei_X & ChrW(34))
                Catch ex As Exception
                    ' Creating the Fehlermeldung from the current stack trace and the exception is
                    ' the whole error handling here. The object is not used afterwards.
                    Dim MyST As New StackTrace
                    Dim MyFM As New Fehlermeldung(MyST, ex, False, "")
                End Try
            End If

            ' 2. [PDF ausgeben]
            ' #################
            If tsm_EXART_PDF.Checked = True Then
                Datei_P = Datei & ".pdf"
                Try
                    If System.IO.File.Exists(Datei_P) = True Then System.IO.File.Delete(Datei_P)
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & Datei_P & "'kann nicht geöffnet werden!")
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
                ' KeineEvents stays True while the PDF is built and opened and is set back to
                ' False once the PDF part ends.
                KeineEvents = True

                iBS_SetStatusText("Export-->PDF aktiv...[-->" & Datei_P & "]")
                Me.Refresh()
                Dim xReport As New Infragistics.Documents.Reports.Report.Report
                Dim xSection As Infragistics.Documents.Reports.Report.Section.ISection = xReport.AddSection()

                Dim xNumbering As Infragistics.Documents.Reports.Report.Section.PageNumbering = xSection.PageNumbering

                ' "[Page #]" and "[TotalPages]" are tokens the report engine replaces on each
                ' page. With Me_Text "Liste" the header on page 2 of 3 reads "Liste - Seite 2 von
                ' 3 - " followed by today's date and the A_PROJEKT value.
                xNumbering.Template = Me_Text & " - Seite [Page #] von [TotalPages] - " & Date.Today() & " - " & A_PROJEKT.Value
                xNumbering.SkipFirst = False

                xNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Top
                xNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left

                ' Numbering starts at 1 and, because SkipFirst is False, also appears on the first
                ' page, top left.
                xNumbering.First = 1

                ' Paper is always A4. Orientation follows tsm_QUER at the moment of export, so
                ' toggling that menu item has no effect until the next export.
                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                ' The grid is first rendered into the section in memory. Only Publish below writes
                ' the file to disk.
                UltraGridDocumentExporter.Export(EKANZ, xSection)
                ' If publishing or opening the PDF fails, the file is opened with AcroRd32
                ' instead. If that fails too, a message is shown and the sub ends as below.
                Try
                    ' Publishing and opening through PDF_Anzeige share one Try, so a failure in
                    ' either one moves on to the AcroRd32 fallback in the Catch.
                    xReport.Publish(Datei_P, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                    PDF_Anzeige("A", Datei_P)
                    ' The Word question is asked only when WORD_Aufruf is set. Word is started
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
                                ' The file name is passed in quotes. ".pdf" is appended only when
                                ' the name does not already contain it.
                                If Datei_P.ToLower.IndexOf(".pdf") >= 0 Then
                                    Process.Start("WINWORD.EXE", ChrW(34) & Datei_P & ChrW(34))
                                Else
                                    Process.Start("WINWORD.EXE", ChrW(34) & Datei_P & ".pdf" & ChrW(34))
                                End If
                            Catch ex As Exception
                                Dim MyST As New StackTrace
                                Dim MyFM As New Fehlermeldung(MyST, ex, False, "")
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    ' Fallback path: AcroRd32.exe is started directly with the quoted path,
                    ' followed by the same optional Word question as above.
                    Try
                        Process.Start("AcroRd32.exe", ChrW(34) & Datei_P & ChrW(34))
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
                                    If Datei_P.ToLower.IndexOf(".pdf") >= 0 Then
                                        Process.Start("WINWORD.EXE", ChrW(34) & Datei_P & ChrW(34))
                                    Else
                                        Process.Start("WINWORD.EXE", ChrW(34) & Datei_P & ".pdf" & ChrW(34))
                                    End If
                                Catch exx As Exception
                                    Dim MyST As New StackTrace
                                    Dim MyFM As New Fehlermeldung(MyST, exx, False, "")
                                End Try
                            End If
                        End If
                    Catch exy As Exception
                        ' When the fallback viewer cannot be started either, the message names the
                        ' file and shows the configured PDFVIEWER value on its own line.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Datei '" & Datei_P & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbNewLine & PDFVIEWER & vbNewLine & "eingestellt!")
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
                KeineEvents = False
            End If

            ' The status text and cursor are reset whichever formats ran, including after errors
            ' that were caught and reported.
            iBS_SetStatusText("")
            Me.Refresh()
            Cursor.Current = Cursors.Arrow

            If tsm_SW.Checked = True Then L_EK_LIST()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid through L_EK_LIST, the same way the option handlers below do.
    ''' </summary>
    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_EK_LIST()
    End Sub
    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        tsm_NORM.PerformClick()
    End Sub
    ''' <summary>
    ''' While StartMerker is True the reset is ignored. Otherwise the form goes back to position 0,0
    ''' with a size of 1290 by 807, and L_SETZE_VG runs afterwards.
    ''' </summary>
    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        If StartMerker = True Then Exit Sub

        ' X_POS and Y_POS are form fields, not locals, so resetting them here also resets the
        ' stored position that SetDesktopBounds uses below.
        X_POS = 0
        Y_POS = 0
        Me.Width = 1290
        Me.Height = 807
        Me.WindowState = FormWindowState.Normal

        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub
    ''' <summary>
    ''' Changing this option rebuilds the grid and then reopens the Optionen menu, which closed on
    ''' the click, so further options can be set straight away.
    ''' </summary>
    Private Sub tsm_STAMM_Click(sender As Object, e As EventArgs) Handles tsm_STAMM.Click
        L_EK_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_UE_EKT_Click(sender As Object, e As EventArgs) Handles tsm_UEEKT.Click
        L_EK_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
    Private Sub tsm_KOF_Click(sender As Object, e As EventArgs) Handles tsm_KOF.Click
        L_EK_LIST()
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' EKTAnzeige records whether all rows are currently expanded. ExpandAll and CollapseAll with
    ''' True also include child rows.
    ''' </summary>
    Private Sub tsb_EXPAND_Click(sender As Object, e As EventArgs) Handles tsb_EXPAND.Click
        If EKTAnzeige = False Then
            EKANZ.Rows.ExpandAll(True)
            EKTAnzeige = True
            tsb_EXPAND.CheckState = CheckState.Checked
            ' The button briefly shows back_16 before its final arrow. Refresh paints that image
            ' before the 100 ms Sleep, which blocks the UI thread for that time.
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.up_16
            Me.Refresh()
        Else
            EKANZ.Rows.CollapseAll(True)
            EKTAnzeige = False
            tsb_EXPAND.CheckState = CheckState.Unchecked
            tsb_EXPAND.Image = My.Resources.back_16
            Me.Refresh()
            System.Threading.Thread.Sleep(100)
            tsb_EXPAND.Image = My.Resources.down_16
            Me.Refresh()
        End If
    End Sub
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' The tooltip component follows the checked state of the menu item, and the menu is
        ' reopened afterwards.
        If tsm_TT.Checked = True Then UTOOLTIP.Enabled = True Else UTOOLTIP.Enabled = False
        Me.tsm_OPTIONEN.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Builds the info path from the global settings row, then opens ANZINFO as an owned window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim cmdKAVOR As Odbc.OdbcCommand
        cmdKAVOR = New Odbc.OdbcCommand
        cmdKAVOR.Parameters.Clear()
        Try
            With cmdKAVOR
                ' ODBC parameters are positional "?" markers, so the two Add calls must stay in
                ' the same order as PROGRAMM and BENUTZER in the SQL text.
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                .Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                .CommandType = CommandType.Text
                daKAVOR.SelectCommand = cmdKAVOR
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)
                Dim Daten As String = ""
                ' With no matching row the info window is not opened. The Finally block still
                ' disposes the command, because Finally also runs on Exit Sub.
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
                    PutItemID(ASKText, "BI", "W")
                    DollarStatus = 0
                    ASK()
                    Exit Sub
                End If
                ' Only the first row is read. If DRVOR is DBNull, CStr throws, and the Catch
                ' reports the error and ends the sub.
                Daten = CStr(dtKAVOR.Rows(0)("DRVOR"))
                ' The INFO item is taken out of the DRVOR text, trimmed, and given the
                ' "\Preisaktualisierung" subfolder. Example: an INFO value of " X:\Info " gives
                ' "X:\Info\Preisaktualisierung".
                PROGRAMM_INFO = iBSStr(GetItemID(Daten, "INFO")).Trim & "\Preisaktualisierung"
            End With
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFM As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKAVOR Is Nothing Then cmdKAVOR.Dispose()
        End Try
        Dim Hinw_Frm As New ANZINFO
        ' As an owned form, the info window stays in front of this form and is minimized and
        ' closed along with it.
        Me.AddOwnedForm(Hinw_Frm)
        Hinw_Frm.ShowInTaskbar = True
        Hinw_Frm.Text = Me.Text
        Try
            Hinw_Frm.Show()
            Hinw_Frm.Activate()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFM As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub
    ''' <summary>
    ''' Both menu levels are reopened so the user sees the new tick, and L_CHECK_F8 updates the F8
    ''' caption to match.
    ''' </summary>
    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_EXART.ShowDropDown()

        L_CHECK_F8()
    End Sub
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_EXART.ShowDropDown()

        L_CHECK_F8()
    End Sub
    ''' <summary>
    ''' Only reopens the menus. The orientation itself is read by L_EXCEL when the export runs.
    ''' </summary>
    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        Me.tsm_OPTIONEN.ShowDropDown()
        Me.tsm_EXART.ShowDropDown()
    End Sub
    ''' <summary>
    ''' Sets the F8 caption from the two format ticks: both give "F8:Excel/PDF", one gives its own
    ''' name, and none turns Excel back on and shows "F8:Excel".
    ''' </summary>
    Private Sub L_CHECK_F8()
        If tsm_EXART_EXCEL.Checked = True And tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:Excel/PDF"
        ElseIf tsm_EXART_EXCEL.Checked = True Then
            F8.Text = "F8:Excel"
        ElseIf tsm_EXART_PDF.Checked = True Then
            F8.Text = "F8:PDF"
        Else
            tsm_EXART_EXCEL.Checked = True
            F8.Text = "F8:Excel"
        End If
    End Sub
    Private Sub tsb_DRUCK_Click(sender As Object, e As EventArgs) Handles tsb_DRUCK.Click
        L_DRUCKEN()
    End Sub
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        L_DRUCKEN()
    End Sub
    ''' <summary>
    ''' Has two roles. If the print panel is already open, another F11 or print-button press
    ''' confirms through DRUCK_OK. Otherwise the rows are checked and the panel is opened.
    ''' </summary>
    Private Sub L_DRUCKEN()
        If GB_DRUCK.Visible = True Then
            DRUCK_OK.PerformClick()
        Else
            Dim Anzahl As Integer = 0
            ' Counts the rows in the grid's Rows collection whose DRU cell is True. These are the
            ' records enabled for printing.
            For X As Integer = 0 To EKANZ.Rows.Count - 1
                If EKANZ.Rows(X).Cells("DRU").Value = True Then
                    Anzahl += 1
                End If
            Next

            Dim fehl As String = ""
            If Anzahl = 0 Then fehl = "Die vorhandenen Sätze sind 'Druck' deaktiviert worden!"
            ' This assignment comes after the one above, so an empty grid shows "Es gibt nichts zu
            ' drucken!" even though Anzahl is 0 as well.
            If EKANZ.Rows.Count = 0 Then fehl = "Es gibt nichts zu drucken!"

            If Anzahl = 0 Or EKANZ.Rows.Count = 0 Then
                PutItemID(ASKText, "T0", fehl)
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
            Else
                Cursor.Current = Cursors.WaitCursor

                PANEL_DRUCK.Location = New Point(0, 0)
                PANEL_DRUCK.Width = 0
                PANEL_DRUCK.Show()

                ' Slide-in effect: the panel widens from 0 to 600 pixels in steps of 20, which is
                ' 31 repaints.
                For X As Integer = 0 To 600 Step 20
                    PANEL_DRUCK.Width = X
                    Me.Refresh()
                Next

                ' While the panel is open, the F7 caption reads "F7: Abbruch".
                F7.Text = "F7: Abbruch"

                CB_PDF.Checked = True
                ' Drucker bekommen
                L_HOLE_DV()

                Dim pDoc As New Drawing.Printing.PrintDocument
                ' A new PrintDocument reports the system default printer. If that name is empty,
                ' the loop below takes the first installed printer instead.
                Dim DefaultDrucker As String = pDoc.PrinterSettings.PrinterName

                ' DefaultDrucker is the system default printer, else the first installed one.
                Dim InstalledPrinters As Drawing.Printing.PrinterSettings.StringCollection = Drawing.Printing.PrinterSettings.InstalledPrinters
                DD_DRU.Items.Clear()
                For Each Printer As String In InstalledPrinters
                    DD_DRU.Items.Add(Printer)
                    If DefaultDrucker = "" Then DefaultDrucker = Printer
                Next

                DD_DRU.ForeColor = FARBE_ANZ_V
                DD_DRU.BackColor = FARBE_ANZ_H

                ' The printer box is filled only when it is empty, so a printer chosen earlier is
                ' kept when the panel is opened again.
                If DD_DRU.Text = "" Then DD_DRU.Text = DefaultDrucker

                ' Es ist keine BAUAKTE vorhanden ->CB_BA raus
                If BAUAKTE = "" Then CB_BA.Enabled = False

                CB_ZUS.Focus()
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub
    Private Sub DRUCK_OK_Click(sender As Object, e As EventArgs) Handles DRUCK_OK.Click
        L_AUSGABE()
    End Sub
    ''' <summary>
    ''' A right click sets LLDesignerAufrufen before triggering DRUCK_OK, and a left click clears
    ''' it. Activation by keyboard or PerformClick leaves the flag at its last value.
    ''' </summary>
    Private Sub DRUCK_OK_MouseDown(sender As Object, e As MouseEventArgs) Handles DRUCK_OK.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                LLDesignerAufrufen = True
                DRUCK_OK.PerformClick()
            Case Windows.Forms.MouseButtons.Left
                LLDesignerAufrufen = False
                DRUCK_OK.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Cancel only hides the print panel. Nothing is printed or exported.
    ''' </summary>
    Private Sub DA11_AB_Click(sender As Object, e As EventArgs) Handles DRUCK_AB.Click
        PANEL_DRUCK.Hide()
    End Sub
End Class
