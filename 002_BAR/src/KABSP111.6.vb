' Exports the SPEIN grid as an Excel sheet, a PDF report or both into the temp directory, and
' offers to open the result in Excel, a PDF viewer or Word. It also handles saving with F8, menu
' options that reopen their dropdowns, and a supplier search that fills BIANZ from KABPRI. Every
' prompt follows the same steps: reset ASKText, fill T0–T5 and B0–B5 with PutItemID, set BI, zero
' DollarStatus, then call ASK and read DollarStatus afterwards. The export clears the SWITCH cell
' colouring first and restores it through L_ANZ on each normal or early return.
Option Strict Off
Option Explicit On
Imports System.IO
Imports BAR.BAR_Global
Imports BAR.BAR_Subs
Imports GL
Imports GL.UFModule
Imports System.Math
Imports GL.GLModule
Imports System.Net.Mail
Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid
Partial Friend Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The export needs a temp directory, so an empty TMPDIR stops it here with an OK-only notice,
    ''' before the cursor or any grid colours are changed.
    ''' </summary>
    Private Sub L_EXCEL()


        '*************************************************************
        'Wenn Tempverzeichnis leer---> dann eine Meldung und raus!!!!
        '*************************************************************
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

        ' The file name joins TMPDIR and the user name without adding a separator, so TMPDIR must
        ' end with one: "C:\Tmp\" and "MUELLER" give "C:\Tmp\MUELLER", and later ".xls" or ".pdf"
        ' is appended. Each user therefore overwrites their own previous export.
        Dim sFile As String = TMPDIR & AppVar.BENUTZER
        Dim XL As String = ""
        Dim PDF As String = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        '***********************************************************
        'Merker SWITCH Hinterlegungen wegnehmen------------
        '***********************************************************
        If tsm_SW.Checked Then
            Dim r As UltraGridRow
            Dim c As UltraGridCell
            For Each r In SPEIN.Rows
                For Each c In r.Cells
                    c.Appearance.ForeColor = Color.Black
                    c.Appearance.BackColor = Color.White
                Next
            Next
        End If
        ' SUBM is used only in the PDF page header; an empty dtKABPRO, a missing SUBMISSION column
        ' or a failed iBSDate conversion all fall back to today.
        Dim SUBM As Date = Date.Today
        Try
            SUBM = iBSDate(dtKABPRO.Rows(0)("SUBMISSION"))
        Catch ex As Exception
            SUBM = Date.Today
        End Try

        '***********************************************************
        'Excel  ----------------------> Bieterliste
        '***********************************************************
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If
        If tsm_EXART_EXCEL.Checked = True Then
            XL = sFile & ".xls"
            Try
                ' If the delete fails, the message is shown but the export still runs. Errors from
                ' the export or from starting Excel are reported.
                If File.Exists(XL) Then File.Delete(XL)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & XL & "'kann nicht geöffnet werden!")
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
                ' The status text is set and the form repainted before the export, which blocks
                ' the UI thread while it runs.
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & XL & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(SPEIN, XL)
                ' The path is wrapped in quote characters (Chr(34)) so a temp directory containing
                ' spaces reaches Excel as a single argument.
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & XL & Chr(34))
            Catch ex As Exception
                Dim Mess As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")

            End Try
        End If

        '***********************************************************
        'In PDF-Datei exportieren  - ---> Bieterliste
        '***********************************************************
        If tsm_EXART_PDF.Checked Then
            '################################################################################
            'PDF -Bereich Start ################################################################################
            '################################################################################

            PDF = sFile & ".pdf"

            ' The existing PDF is removed with the same handling as the Excel file; if the delete
            ' fails, the later Publish may fail too and fall into the viewer fallback.
            Try
                If File.Exists(PDF) Then File.Delete(PDF)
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

            '******************************************
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDF & "]")
            Me.Refresh()

            ' The report gets one section; the grid is exported into that section, and the whole
            ' report is published to the PDF file afterwards.
            Dim undfertig As New Infragistics.Documents.Reports.Report.Report

            Dim sec_undfertig As Infragistics.Documents.Reports.Report.Section.ISection = undfertig.AddSection
            Dim pag_undfertig As Infragistics.Documents.Reports.Report.Section.PageNumbering = sec_undfertig.PageNumbering

            ' Both header variants contain SUBM, PROJEKT_ANZ and A_AG.Value joined by " · "; only
            ' the leading label depends on CB_SUB.
            If CB_SUB.Checked Then
                pag_undfertig.Template = "Submission vom: " & SUBM & " · " & PROJEKT_ANZ & " · " & A_AG.Value
            Else
                pag_undfertig.Template = "Bieter: " & SUBM & " · " & PROJEKT_ANZ & " · " & A_AG.Value
            End If
            pag_undfertig.OffsetX = 15
            pag_undfertig.OffsetY = 10

            ' The default is 8 point, bold and underlined; the checks below test tsm_09 to tsm_12
            ' in that order, so only the first ticked size takes effect.
            pag_undfertig.Style.Font.Size = 8
            pag_undfertig.Style.Font.Bold = True
            pag_undfertig.Style.Font.Underline = True

            If tsm_09.Checked = True Then
                pag_undfertig.Style.Font.Size = 9
                pag_undfertig.Style.Font.Bold = True
                pag_undfertig.Style.Font.Underline = True

            ElseIf tsm_10.Checked = True Then
                pag_undfertig.Style.Font.Size = 10
                pag_undfertig.Style.Font.Bold = True
                pag_undfertig.Style.Font.Underline = True

            ElseIf tsm_11.Checked = True Then
                pag_undfertig.Style.Font.Size = 11
                pag_undfertig.Style.Font.Bold = True
                pag_undfertig.Style.Font.Underline = True

            ElseIf tsm_12.Checked = True Then
                pag_undfertig.Style.Font.Size = 12
                pag_undfertig.Style.Font.Bold = True
                pag_undfertig.Style.Font.Underline = True

            End If

            ' SkipFirst = False puts the header on page one as well, First = 1 starts the count at
            ' one, and Far/Left anchors it to the bottom-left using the offsets set above.
            pag_undfertig.SkipFirst = False

            pag_undfertig.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
            pag_undfertig.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
            pag_undfertig.First = 1

            ' Paper size and orientation are set on the shared exporter component, so they must be
            ' assigned before Export lays out the grid.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is written into the section only at this point; until then the report holds
            ' nothing but the page-numbering setup.
            UltraGridDocumentExporter.Export(SPEIN, sec_undfertig)

            Try
                ' Any exception here, from PDF_Anzeige or from the Word prompt, falls to the
                ' Acrobat Reader attempt below. That viewer is only started if the file
                ' exists; otherwise the error is reported.
                undfertig.Publish(PDF, Infragistics.Documents.Reports.Report.FileFormat.Pdf)

                ' The file is handed to PDF_Anzeige with the mode "A" before any Word prompt
                ' appears.
                PDF_Anzeige("A", PDF)
                ' The Word prompt appears only when WORD_Aufruf is set, and Word is launched only
                ' if ASK leaves DollarStatus at 2.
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

                            ' The check looks for ".pdf" anywhere in the lower-cased path; a path
                            ' built above, such as "C:\Tmp\MUELLER.pdf", contains it and is passed
                            ' unchanged.
                            If PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim Mess As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        End Try

                    End If
                End If
            Catch ex As Exception
                ' This fallback runs after any failure of Publish, PDF_Anzeige or the prompt. If
                ' the file was never written, the original exception is reported and Exit Try
                ' leaves only this inner block, so execution continues at the reset after the
                ' outer Try.
                Try
                    If Not File.Exists(PDF) Then
                        Dim MessP As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Try
                    End If
                    ' Acrobat Reader is started directly by executable name as a second viewer,
                    ' and the same optional Word hand-off follows.
                    System.Diagnostics.Process.Start("AcroRd32.exe", Chr(34) & PDF & Chr(34))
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

                                If PDF.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF & ".pdf" & Chr(34))
                                End If
                            Catch exs As Exception
                                Dim Mess As New Fehlermeldung(New System.Diagnostics.StackTrace, exs, False, "")
                            End Try

                        End If
                    End If
                Catch exx As Exception
                    ' Reached only when the Reader fallback itself throws; the message shows the
                    ' configured PDFVIEWER on its own line between CR/LF pairs.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF & "' ist nicht vorhanden" & " oder es ist ein falscher PDF Viewer" & Chr(13) & Chr(10) & PDFVIEWER & Chr(13) & Chr(10) & "eingestellt!")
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

                    ' nichts_machen, the cursor and status text and the SWITCH colours are
                    ' restored before this return.
                    nichts_machen = False
                    iBS_SetStatusText("")
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
                    If tsm_SW.Checked Then L_ANZ()
                    Exit Sub


                End Try
            End Try


            ' On the normal path nichts_machen is cleared here, and the shared reset below
            ' restores the status text and cursor and reapplies the SWITCH colouring.
            nichts_machen = False

            '################################################################################
            'PDF -Bereich ENDE ################################################################################
            '################################################################################
        End If


        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow

        '*****************************
        'Merker SWITCH nun reaktivieren!--->
        If tsm_SW.Checked Then L_ANZ()

    End Sub
    ''' <summary>
    ''' The button takes the F8Farbe colour and is repainted, and the 100 ms pause keeps that colour
    ''' visible before the save starts.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)

        ' Saving runs before the redisplay, so L_ANZ shows the data as just saved; the button then
        ' returns to F8_FARBE_H.
        L_SPEICHERN()
        L_ANZ()

        F8.BackColor = F8_FARBE_H

    End Sub

    ''' <summary>
    ''' The tooltip component follows the menu tick, and reopening the options dropdown keeps the
    ''' menu in view after the click closes it.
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
    ''' The parent menu is reopened first and then the export-format submenu inside it, so the user
    ''' can keep choosing formats.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub SUEIN_Enter(sender As Object, e As EventArgs) Handles SUEIN.Enter
        SUEIN.Appearance.ForeColor = Color.Green
        SUEIN.Appearance.BackColor = Color.WhiteSmoke
        ' Lower-case entry matches the search, which compares against LOWER(BIETER).
        SUEIN.CharacterCasing = CharacterCasing.Lower
    End Sub

    Private Sub SUEIN_KeyDown(sender As Object, e As KeyEventArgs) Handles SUEIN.KeyDown
        ' While StartMerker is True, key presses are ignored.
        If StartMerker = True Then Exit Sub

        ' The navigation keys have empty cases and any other key matches no case, so Enter is the
        ' only key that acts, by running the search button's click.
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

    Private Sub SUEIN_Leave(sender As Object, e As EventArgs) Handles SUEIN.Leave
        B_SUCH.Focus()
    End Sub

    Private Sub B_SUCH_Click(sender As Object, e As EventArgs) Handles B_SUCH.Click
        Dim Such As String
        Dim Gefunden As Boolean = False

        ' The search is skipped while StartMerker is True, so it cannot start again through this
        ' handler or through Enter.
        If StartMerker = True Then Exit Sub

        Such = SUEIN.Value

        Dim cmdKABPRI As Odbc.OdbcCommand
        ' The search text joins the dropdown history only if no existing item has exactly the same
        ' string, so repeated searches add no duplicates.
        For x As Integer = 0 To SUEIN.Items.Count - 1
            If SUEIN.Items.All(x).ToString = Such Then
                Gefunden = True
                Exit For
            End If
        Next
        If Gefunden = False Then SUEIN.Items.Add(Such)


        StartMerker = True

        cmdKABPRI = New Odbc.OdbcCommand
        cmdKABPRI.Parameters.Clear()
        cmdKABPRI.Connection = cnnPGMKAIBS
        ' ODBC binds the ? placeholders by position, not by parameter name, so FIRMA must be added
        ' before BIETER.
        cmdKABPRI.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ?  AND LOWER(BIETER) LIKE ? ORDER BY BIETER, NUMMER"
        cmdKABPRI.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        ' The text is wrapped for a substring match: "bau" becomes "%bau%" and finds any supplier
        ' containing it. An empty search gives "%%", which returns every row for the firm.
        cmdKABPRI.Parameters.Add("BIETER", Odbc.OdbcType.Char).Value = "%" & SUEIN.Value & "%"

        Try
            cmdKABPRI.CommandType = CommandType.Text
            daKABPRI.SelectCommand = cmdKABPRI
            ' A new table is created on each search so rows from an earlier search never carry
            ' over into the grid.
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)

            ' With no hits, the notice is shown and focus returns to the search box; the Finally
            ' block still disposes the command and resets the cursor and progress display.
            If dtKABPRI.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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

                SUEIN.Focus()

                Exit Sub
            End If
            ' The progress display is switched on with the hit count and is always switched off
            ' again in Finally with ("AUS", 0).
            L_PB_ANZ("EIN", dtKABPRI.Rows.Count)

            HITS = dtKABPRI.Rows.Count

            BIANZ.DataSource = dtKABPRI     '-> Grid mit Werten füllen <- 
            BIANZ.Show()
            ' The result grid takes the size of SPEIN, and the Excel button is shown only once
            ' results exist.
            BIANZ.Height = SPEIN.Height
            BIANZ.Width = SPEIN.Width
            B_Excel.Show()

            iBS_SetStatusText("Fertig")
            Me.Refresh()
        Catch ex As Exception
            ' A query or binding error is reported and the handler returns, with the grid left as
            ' it was; Finally still runs.
            Dim Mess As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABPRI Is Nothing Then cmdKABPRI.Dispose()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            L_PB_ANZ("AUS", 0)
        End Try
    End Sub

End Class
