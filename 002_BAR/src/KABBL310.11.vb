' Handles the menu and toolbar actions of the KABBL310 form: exporting the BLANZ grid to Excel
' and/or PDF, opening other program windows, showing an info window and filling a sum column per
' row. Exports go into TMPDIR under a file name made from the user name. Every message box follows
' the same steps: clear ASKText, fill the text slots T0–T5, the button slots B0–B5 and the icon
' slot BI with PutItemID, set DollarStatus to 0, then call ASK() and read DollarStatus afterwards.
' Several handlers only call PerformClick on another control, so each action's logic sits in one
' place.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Friend Class KABBL310
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Sets the export item's label to the formats ticked under the options when the menu is
    ''' opened. If neither format is ticked, the label keeps its previous text.
    ''' </summary>
    Private Sub tsm_FUNKTIONEN_MouseEnter(sender As Object, e As EventArgs) Handles tsm_FUNKTIONEN.MouseEnter
        If tsm_EXART_PDF.Checked And tsm_EXART_EXCEL.Checked Then
            tsm_EXCEL.Text = "Export --> Excel+PDF"
        Else
            If tsm_EXART_PDF.Checked Then
                tsm_EXCEL.Text = "Export --> PDF"
            Else
                If tsm_EXART_EXCEL.Checked Then
                    tsm_EXCEL.Text = "Export --> Excel"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' F11, the menu item and the toolbar button all run the same export, in tsb_380_Click.
    ''' </summary>
    Private Sub F11_Click(sender As Object, e As EventArgs) Handles F11.Click
        tsb_380.PerformClick()
    End Sub
    Private Sub tsm_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXCEL.Click
        tsb_380.PerformClick()
    End Sub

    ''' <summary>
    ''' Exports the grid to the formats ticked in the options menu. Excel runs first, then PDF, and
    ''' each is opened in a viewer afterwards. The file names are fixed per user, so each export
    ''' overwrites the previous one.
    ''' </summary>
    Private Sub tsb_380_Click(sender As Object, e As EventArgs) Handles tsb_380.Click
        ' Without a temp directory no file path can be built, so the method stops here, before the
        ' cursor or the grid colours are changed.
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

        ' TMPDIR and the user name are joined with no separator. For example, "C:\TMP\" and user
        ' "U1" give "C:\TMP\U1", and the files become "C:\TMP\U1.xls" and "C:\TMP\U1.pdf".
        Dim TMPNAME As String = TMPDIR & AppVar.BENUTZER

        Dim EXCELDATEI As String = ""
        Dim PDFDATEI As String = ""

        Cursor.Current = Cursors.WaitCursor

        ' Black-on-white mode overwrites the colour of every cell before the export. L_HOLE_BL is
        ' called again at the end of the method when this option is ticked.
        If tsm_SW.Checked Then
            For Each gRow As UltraGridRow In BLANZ.Rows
                For Each gCell As UltraGridCell In gRow.Cells
                    gCell.Appearance.ForeColor = Color.Black
                    gCell.Appearance.BackColor = Color.White
                Next
            Next
        End If

        ' With no format ticked, Excel becomes the default. This also ticks the menu item for
        ' later exports.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            EXCELDATEI = TMPNAME & ".xls"

            Try
                ' The old file is deleted first. If deletion fails, typically because the file is
                ' still open in another program, a message is shown, but the export below is still
                ' tried.
                If System.IO.File.Exists(EXCELDATEI) Then
                    IO.File.Delete(EXCELDATEI)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCELDATEI & "'kann nicht geöffnet werden!")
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

            ' An exception in the Excel export or the Excel start ends this block without a
            ' message, and the PDF branch still runs.
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCELDATEI & "]")
                Me.Refresh()
                UltraGridExcelExporter.Export(BLANZ, EXCELDATEI)

                System.Diagnostics.Process.Start("excel.exe", EXCELDATEI)
            Catch ex As Exception

            End Try

        End If

        If tsm_EXART_PDF.Checked = True Then
            PDFDATEI = TMPNAME & ".pdf"

            Try
                If System.IO.File.Exists(PDFDATEI) Then
                    IO.File.Delete(PDFDATEI)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEI & "'kann nicht geöffnet werden!")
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
            ' nichts_machen stays True while the PDF is being built and is reset to False at the
            ' end of this branch.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDFDATEI & "]")
            Me.Refresh()
            Dim col_Report As New Infragistics.Documents.Reports.Report.Report

            Dim Seite As Infragistics.Documents.Reports.Report.Section.ISection
            Seite = col_Report.AddSection()

            Dim obj As Infragistics.Documents.Reports.Report.Section.PageNumbering
            obj = Seite.PageNumbering
            ' The footer contains the page-number placeholders, today's date and PROJEKT_ANZ. The
            ' alignment settings below place it at the bottom start of each page, starting from
            ' page 1, with the first page included.
            obj.Template = "Aufmaßblatt - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
            obj.SkipFirst = False
            obj.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.End
            obj.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Start
            obj.First = 1

            ' Paper is always A4. Only the orientation depends on the landscape option.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4

            If tsm_QUER.Checked Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If

            ' The grid is rendered into the report section. Nothing is written to disk until
            ' Publish runs.
            UltraGridDocumentExporter.Export(BLANZ, Seite)

            ' If Publish or PDF_Anzeige throws, the Catch below tries to open the file directly in
            ' Acrobat Reader. Both paths then offer the same Word prompt.
            Try
                col_Report.Publish(PDFDATEI, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDFDATEI)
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
                    ' After the Nein/Ja prompt, Word is only started when ASK has left
                    ' DollarStatus at 2.
                    If DollarStatus = 2 Then
                        Try
                            ' Makes sure the argument ends in a PDF name. PDFDATEI is always built
                            ' with ".pdf" above, so the first branch is the one taken here.
                            ' Chr(34) puts quotes around the path so that paths with spaces reach
                            ' Word as one argument.
                            If Not PDFDATEI.ToLower.IndexOf(".pdf") < 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDATEI & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDATEI & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            ' Errors from starting Word are passed to Fehlermeldung together with
                            ' the current stack trace.
                            Dim st As New StackTrace
                            Dim F As New Fehlermeldung(st, ex)
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Fallback viewer, used when publishing or PDF_Anzeige failed.
                Try
                    System.Diagnostics.Process.Start("AcroRd32.exe", PDFDATEI)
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
                                If Not PDFDATEI.ToLower.IndexOf(".pdf") < 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDATEI & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDATEI & ".pdf" & Chr(34))
                                End If
                            Catch ex2 As Exception
                                Dim st As New StackTrace
                                Dim F As New Fehlermeldung(st, ex2)
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ' Reached only when the fallback viewer also fails to start. The message names
                    ' the configured PDFVIEWER setting.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Die Datei '" & PDFDATEI & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
            nichts_machen = False
        End If

        ' Clears the status text and restores the cursor once both export branches are done.
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' Calls L_HOLE_BL after a black-on-white export.
        If tsm_SW.Checked Then
            L_HOLE_BL()
        End If

    End Sub

    ''' <summary>
    ''' Reopens the options and format submenus after a click, so several format options can be
    ''' toggled one after another.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()

    End Sub

    ''' <summary>
    ''' The grid tooltips are switched on or off to match the menu tick, and the options menu is
    ''' reopened.
    ''' </summary>
    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Finds the directory of the info files and opens the info window. The directory comes from
    ''' the KAVOR row with PROGRAMM "GLOBAL" and BENUTZER "ALLE".
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim Cmd As New Data.Odbc.OdbcCommand
        Cmd.Parameters.Clear()
        Try
            Cmd.Connection = cnnPGMKAIBS
            Cmd.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            Cmd.Parameters.Add("PROGRAMM", Data.Odbc.OdbcType.Char).Value = "GLOBAL"
            Cmd.Parameters.Add("BENUTZER", Data.Odbc.OdbcType.Char).Value = "ALLE"
            Cmd.CommandType = CommandType.Text
            daKAVOR.SelectCommand = Cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim P_INFO As String = ""
            ' Without the global settings row there is no info directory, so a message is shown
            ' and the window is not opened.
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
            ' DRVOR holds tagged values, and GetItemID takes the "INFO" entry from it. The form
            ' title is cut at its first "[", and the part before it is used unchanged, including
            ' any trailing space. For example, "KABBL310 [X]" becomes "<infodir>\KABBL310 ".
            P_INFO = dtKAVOR.Rows(0).Item("DRVOR")
            Dim pos As String() = Me.Text.Split("["c)
            PROGRAMM_INFO = iBSStr(GetItemID(P_INFO, "INFO")).Trim & "\" & pos(0)
        Catch ex As Exception
        Finally
            If Cmd IsNot Nothing Then Cmd.Dispose()
        End Try
        ' This line is also reached when the query throws. PROGRAMM_INFO then keeps whatever value
        ' it held before.
        Dim ANZINFO1 As ANZINFO = New ANZINFO
        ' The info window is owned by this form and shown without blocking it, so both stay
        ' usable.
        Me.AddOwnedForm(ANZINFO1)
        ANZINFO1.ShowInTaskbar = True

        ANZINFO1.Text = "Aufmaßblatt"

        Try
            ANZINFO1.Show()
            ANZINFO1.Activate()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
        End Try


    End Sub
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens QUICKY as a modal dialog, passing this form's name and a title text.
    ''' </summary>
    Private Sub tsm_QUICKY_Click(sender As Object, e As EventArgs) Handles tsm_QUICKY.Click
        Dim QUICKY1 As QUICKY = New QUICKY
        QUICKY1.QUICKY_NAM = Me.Name
        QUICKY1.QUICKY_BEZ = "310" & vbCrLf & "M e n g e n e r m i t t l u n g"
        QUICKY1.ShowInTaskbar = False

        Try
            ' This form is disabled while the dialog is open. The Finally block turns it back on,
            ' even when the Catch leaves through Exit Sub.
            Me.Enabled = False
            QUICKY1.AutoScroll = True
            QUICKY1.ShowInTaskbar = False
            QUICKY1.ShowDialog()
            QUICKY1.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        ' After the dialog, F7 is triggered if FolgeProgramm is set. Otherwise F8 only gets the
        ' focus.
        If FolgeProgramm = "" Then
            F8.Focus()
        Else
            F7.PerformClick()
        End If

    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Opens KABKT111 as a modal dialog, with this form disabled meanwhile, and calls L_HOLE_KT
    ''' afterwards. If the dialog throws, Exit Sub skips L_HOLE_KT, while Finally still re-enables
    ''' the form.
    ''' </summary>
    Private Sub tsm_KABKT111_Click(sender As Object, e As EventArgs) Handles tsm_KABKT111.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KABKT111 As New KABKT111
        KABKT111.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KABKT111.ShowDialog()
            KABKT111.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        L_HOLE_KT()
    End Sub

    Private Sub tsb_KAL350_Click(sender As Object, e As EventArgs) Handles tsb_KAL350.Click
        tsm_KAL350.PerformClick()
    End Sub

    ''' <summary>
    ''' Opens KAL350 modally, following the same disable and Finally pattern as the other dialogs,
    ''' and then returns the focus to H_BLATT.
    ''' </summary>
    Private Sub tsm_KAL350_Click(sender As Object, e As EventArgs) Handles tsm_KAL350.Click
        Cursor.Current = Cursors.WaitCursor
        Dim KAL350 As New KAL350
        KAL350.ShowInTaskbar = False

        Try
            Me.Enabled = False
            KAL350.ShowDialog()
            KAL350.Dispose()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex)
            Exit Sub

        Finally
            Me.Enabled = True
        End Try

        H_BLATT.Focus()

    End Sub
    Private Sub tsb_KAL370_Click(sender As Object, e As EventArgs) Handles tsb_KAL370.Click
        tsm_KAL370.PerformClick()
    End Sub
    ''' <summary>
    ''' KAL370 is shown without blocking, unlike the other windows here. H_BLATT gets the focus
    ''' first, and the new window is activated afterwards, so it ends up in front.
    ''' </summary>
    Private Sub tsm_KAL370_Click(sender As Object, e As EventArgs) Handles tsm_KAL370.Click
        Cursor.Current = Cursors.WaitCursor

        H_BLATT.Focus()

        Dim KAL370 As New KAL370

        Try
            KAL370.Show()
            KAL370.Activate()
            KAL370.Focus()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim F As New Fehlermeldung(st, ex)
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the options menu open after the message option is toggled.
    ''' </summary>
    Private Sub tsm_MELDUNG_Click(sender As Object, e As EventArgs) Handles tsm_MELDUNG.Click
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' When the item is unticked at the time of the click, the SUM column is filled row by row.
    ''' When it is ticked, the grid is loaded again through L_HOLE_BL.
    ''' </summary>
    Private Sub tsm_KSUMME_Click(sender As Object, e As EventArgs) Handles tsm_KSUMME.Click
        If tsm_KSUMME.Checked = False Then
            Dim BNR As String
            Dim Summe As Decimal
            Dim Summe_var As Decimal
            Cursor.Current = Cursors.WaitCursor

            ' The progress bar is set up with the grid's row count and moves one step per row.
            L_PB_ANZ("EIN", BLANZ.Rows.Count)

            tsm_OPTIONEN.HideDropDown()
            Summe = 0.0
            Summe_var = 0.0

            For Each Row As UltraGridRow In BLANZ.Rows

                UPB.PerformStep()
                ' Each row's BNR is passed to L_HOLE_BS together with Summe and Summe_var. Only
                ' Summe is written to the grid.
                BNR = iBSStr(Row.Cells("BNR").Value).Trim

                L_HOLE_BS(BNR, Summe, Summe_var)

                ' The format uses the current culture's separators. For example, 1234567.5 is
                ' shown as "1.234.567,50" in German settings, and 0 as "0,00".
                Row.Cells("SUM").Value = Summe.ToString("###,###,##0.00")

            Next

            Cursor.Current = Cursors.Arrow
            L_PB_ANZ("AUS", 0)

            ' After all rows are done, the progress bar is hidden, L_HOLE_AK is called and the
            ' focus goes back to H_BLATT.
            L_HOLE_AK()

            H_BLATT.Focus()

        Else
            tsm_OPTIONEN.HideDropDown()
            L_HOLE_BL()
        End If

    End Sub

    ''' <summary>
    ''' Reopens the options menu and the row-sum submenu, so the choice can be made from there.
    ''' </summary>
    Private Sub tsm_GSUMME_Click(sender As Object, e As EventArgs) Handles tsm_GSUMME.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_KSUMME.ShowDropDown()
    End Sub

End Class
