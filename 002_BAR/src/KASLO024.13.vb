' Exports the grid LOANZ to a per-user Excel and/or PDF file and opens it, and handles the form's
' menu items and the "new number" button. L_EXCEL builds one file name from TMPDIR and the user
' name, deletes any old file, exports the grid and starts the matching program. Every user message
' uses one pattern: ASKText is filled through PutItemID with text lines T0–T5, button captions
' B0–B5 and the BI entry, DollarStatus is reset to 0, then ASK shows it and leaves the answer in
' DollarStatus. The dialog handlers disable this form while a modal form is open and reload their
' lists only when the dialog did not throw.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports Infragistics.Win.UltraWinGrid

Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_EXCEL()
        ' Only an empty TMPDIR is caught here, so the message is shown with an empty name between
        ' the quotes. A TMPDIR that is set but does not exist passes this check and fails later at
        ' the delete or export.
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
        ' The user name is appended with no separator, so TMPDIR must end with a path separator
        ' for the file to land inside it. For example, "C:\tmp\" with user "ABC" gives
        ' "C:\tmp\ABC", and the export adds ".xls" or ".pdf". The name is the same on every run,
        ' so each export overwrites the previous one.
        Dim PFADU = TMPDIR & AppVar.BENUTZER
        Dim EXCEL_NAM As String = ""
        Dim PDF_NAM As String = ""
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' In black-and-white mode every cell of every row is forced to black on white before
        ' exporting, so the files carry no colours. The grid keeps these colours on screen, and
        ' each exit after this point calls L_HOLE_LO when the option is on.
        If tsm_SW.Checked = True Then
            Dim row As UltraGridRow
            For Each row In LOANZ.Rows
                Dim objCellEnumerator As System.Collections.IEnumerator
                objCellEnumerator = row.Cells.GetEnumerator()
                Do While objCellEnumerator.MoveNext()
                    Dim oCell As UltraGridCell
                    oCell = objCellEnumerator.Current
                    oCell.Appearance.ForeColor = Color.Black
                    oCell.Appearance.BackColor = Color.White
                Loop
            Next row
        End If

        ' At least one format is always produced: with neither checked, Excel is checked and stays
        ' checked in the menu. With both checked, both files are written, Excel first.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then tsm_EXART_EXCEL.Checked = True
        If tsm_EXART_EXCEL.Checked = True Then
            EXCEL_NAM = PFADU & ".xls"
            Try
                ' The old file is deleted first. If the file is locked, for example because it is
                ' still open from a previous export, the exception lands in the catch below, which
                ' reports it and ends the method.
                If IO.File.Exists(EXCEL_NAM) Then
                    IO.File.Delete(EXCEL_NAM)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & EXCEL_NAM & "'kann nicht geöffnet werden!")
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
                If tsm_SW.Checked = True Then
                    L_HOLE_LO()
                End If
                Exit Sub
            End Try
            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" & EXCEL_NAM & "]")
                Me.Refresh()
                ' Errors from the export or from starting Excel are reported here.
                UltraGridExcelExporter.Export(LOANZ, EXCEL_NAM)
                ' The path is wrapped in quote characters so that a path with spaces reaches Excel
                ' as one argument.
                System.Diagnostics.Process.Start("excel.exe", Chr(34) & EXCEL_NAM & Chr(34))
            Catch ex As Exception
                ' A failed export or Excel start is only reported. Execution continues with the
                ' PDF step and the cleanup at the end.
                Dim MyST As New StackTrace
                Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            End Try
        End If
        If tsm_EXART_PDF.Checked = True Then
            PDF_NAM = PFADU & ".pdf"
            Try
                If IO.File.Exists(PDF_NAM) Then
                    IO.File.Delete(PDF_NAM)
                End If
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Datei '" & PDF_NAM & "'kann nicht geöffnet werden!")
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
                If tsm_SW.Checked = True Then
                    L_HOLE_LO()
                End If
                Exit Sub
            End Try

            ' nichts_machen stays True for the whole PDF step and is set back to False on both
            ' ways out of it: the normal end of the block and the exit after the viewer error.
            nichts_machen = True
            iBS_SetStatusText("Export-->PDF aktiv...[-->" & PDF_NAM & "]")
            Me.Refresh()
            Dim report As New Infragistics.Documents.Reports.Report.Report
            Dim section1 As Infragistics.Documents.Reports.Report.Section.ISection = report.AddSection()
            With section1.PageNumbering
                ' [Page #] and [TotalPages] are placeholders that the report engine fills per
                ' page. The rest of the footer is the selected catalogue, today's date and
                ' PROJEKT_ANZ.
                .Template = "Lohnstamm [Katalog=" & DD_KAT.Value & "] - Seite [Page #] von [TotalPages] - " & Date.Today & " - " & PROJEKT_ANZ
                .SkipFirst = False
                .Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
                .Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
                .First = 1
            End With
            ' Paper size is always A4. Orientation follows the landscape menu item and is set
            ' before the export, because the exporter lays out the grid for that page.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' The grid is rendered into section1, which belongs to report. Nothing is written to
            ' disk until Publish.
            UltraGridDocumentExporter.Export(Me.LOANZ, section1)
            Try
                ' Publish, PDF_Anzeige and the Word prompt share one Try. Any failure among them
                ' falls to the catch, which tries to open the file directly in AcroRd32.exe
                ' instead.
                report.Publish(PDF_NAM, Infragistics.Documents.Reports.Report.FileFormat.Pdf)
                PDF_Anzeige("A", PDF_NAM)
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
                    ' The code takes 2 as the second button, captioned "Ja". Any other answer
                    ' skips Word.
                    If DollarStatus = 2 Then
                        Try
                            ' A name containing ".pdf" anywhere, in any case, is passed unchanged;
                            ' otherwise ".pdf" is appended before starting Word.
                            If PDF_NAM.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_NAM & Chr(34))
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_NAM & ".pdf" & Chr(34))
                            End If
                        Catch ex As Exception
                            Dim MyST As New StackTrace
                            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' This is the fallback viewer path. It opens the file in AcroRd32.exe and then
                ' asks the same Word question as the normal path.
                Try
                    Process.Start("AcroRd32.exe", Chr(34) & PDF_NAM & Chr(34))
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
                                If PDF_NAM.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_NAM & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDF_NAM & ".pdf" & Chr(34))
                                End If
                            Catch ex1 As Exception
                                Dim MyST As New StackTrace
                                Dim MyFE As New Fehlermeldung(MyST, ex1, False, "")
                            End Try
                        End If
                    End If
                Catch ex2 As Exception
                    ASKText = ""
                    ' Reached only when AcroRd32.exe or the Word prompt also fails. The message
                    ' names the configured PDFVIEWER setting.
                    PutItemID(ASKText, "T0", "Die Datei '" & PDF_NAM & "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" & vbCrLf & PDFVIEWER & vbCrLf & "eingestellt!")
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
                    ' Leaving here skips the cursor and status steps at the end of the
                    ' method.
                    nichts_machen = False
                    If tsm_SW.Checked = True Then
                        L_HOLE_LO()
                    End If
                    Exit Sub
                End Try
            End Try
            nichts_machen = False
        End If
        ' The normal ending clears the status text and restores the arrow cursor. Only this path
        ' and the Excel export-failure path reach it.
        iBS_SetStatusText("")
        Me.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        If tsm_SW.Checked = True Then
            L_HOLE_LO()
        End If

    End Sub

    ''' <summary>
    ''' Reopening the Options menu and its export-type submenu after a click keeps the menu visible,
    ''' so several export options can be set in one go.
    ''' </summary>
    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' The tooltip component simply follows the menu item's checked state.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The form is disabled while the modal dialog is open and re-enabled in Finally even if
    ''' showing it throws. On an error the method exits before L_HOLE_KA, so the catalogue list is
    ''' not reloaded. Dispose is reached only when ShowDialog returns normally.
    ''' </summary>
    Private Sub tsm_KASKA010_Click(sender As Object, e As EventArgs) Handles tsm_KASKA010.Click
        Dim MYF As New KASKA010
        MYF.ShowInTaskbar = False
        Try
            Enabled = False
            MYF.ShowDialog()
            MYF.Dispose()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
        L_HOLE_KA()
        H_NUMMER.Focus()
    End Sub

    Private Sub tsm_KASGW006_Click(sender As Object, e As EventArgs) Handles tsm_KASGW006.Click
        Dim MYF As New KASGW006
        MYF.ShowInTaskbar = False
        ' GRUPPEN_TYP is set before ShowDialog so the dialog has it from the start.
        MYF.GRUPPEN_TYP = "L"
        Try
            Enabled = False
            MYF.ShowDialog()
            MYF.Dispose()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
        L_HOLE_WG()
        H_NUMMER.Focus()
    End Sub

    ''' <summary>
    ''' Same modal pattern as above, but without ShowInTaskbar or a focus change afterwards.
    ''' L_HOLE_SM runs only when the dialog closed without an exception.
    ''' </summary>
    Private Sub tsm_KASSM025_Click(sender As Object, e As EventArgs) Handles tsm_KASSM025.Click
        Dim MYF As New KASSM025
        Try
            Enabled = False
            MYF.ShowDialog()
            MYF.Dispose()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            Enabled = True
        End Try
        L_HOLE_SM()
    End Sub

    ''' <summary>
    ''' Reads the global settings row (PROGRAMM "GLOBAL", BENUTZER "ALLE") from KAVOR. It takes the
    ''' INFO item from its DRVOR string and stores the info path in PROGRAMM_INFO before opening the
    ''' ANZINFO window.
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim CMD_SEL As New Odbc.OdbcCommand
        Dim cnnPGMK As Odbc.OdbcConnection = cnnPGMKAIBS
        CMD_SEL.Parameters.Clear()
        Try
            CMD_SEL.Connection = cnnPGMK
            CMD_SEL.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            CMD_SEL.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
            CMD_SEL.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
            CMD_SEL.CommandType = CommandType.Text
            daKAVOR.SelectCommand = CMD_SEL
            dtKAVOR.Clear()
            Dim XYZ As Integer = daKAVOR.Fill(dtKAVOR)
            Dim DRVOR As String = ""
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
                ' Only the first matching row is used. For example, an INFO item "X:\info "
                ' becomes "X:\info\024 Lohngruppen" after Trim and the appended folder name.
                DRVOR = dtKAVOR.Rows(0)("DRVOR")
                PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim & "\" & "024 Lohngruppen"
            End If
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
            ' Only the command is disposed. The connection cnnPGMKAIBS is shared and stays as it
            ' is.
            If Not CMD_SEL Is Nothing Then CMD_SEL.Dispose()
        End Try
        Dim MyF As New ANZINFO
        ' As an owned form, the info window stays in front of this form and closes with it. It is
        ' shown modelessly, so this handler returns at once.
        AddOwnedForm(MyF)
        MyF.ShowInTaskbar = True
        MyF.Text = "Lohngruppen"
        Try
            MyF.Show()
            MyF.Activate()
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111_FASTVIEWER_CLIENT()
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
    ''' F1 goes through B_NEU.PerformClick, so both triggers run the same code.
    ''' </summary>
    Private Sub F1_Click(sender As Object, e As EventArgs) Handles F1.Click
        B_NEU.PerformClick()
    End Sub

    ''' <summary>
    ''' The next number is the current numeric value plus SCHRITT, zero-padded to the current text
    ''' length. For example, "007" with step 1 gives 8, formatted "000", which is "008". A result
    ''' with more digits than the old length is not cut: "99" plus 1 gives "100". For a length of 0
    ''' or above 15, no branch matches and H_NUMMER keeps its old text.
    ''' </summary>
    Private Sub B_NEU_Click(sender As Object, e As EventArgs) Handles B_NEU.Click
        Dim NR_LEN As Integer = CInt(H_NUMMER.Value.length)
        Dim NEU_NUM As Integer = iBSInt(H_NUMMER.Value) + SCHRITT.Value
        If NR_LEN = 1 Then
            H_NUMMER.Value = NEU_NUM.ToString("0")
        ElseIf NR_LEN = 2 Then
            H_NUMMER.Value = NEU_NUM.ToString("00")
        ElseIf NR_LEN = 3 Then
            H_NUMMER.Value = NEU_NUM.ToString("000")
        ElseIf NR_LEN = 4 Then
            H_NUMMER.Value = NEU_NUM.ToString("0000")
        ElseIf NR_LEN = 5 Then
            H_NUMMER.Value = NEU_NUM.ToString("00000")
        ElseIf NR_LEN = 6 Then
            H_NUMMER.Value = NEU_NUM.ToString("000000")
        ElseIf NR_LEN = 7 Then
            H_NUMMER.Value = NEU_NUM.ToString("0000000")
        ElseIf NR_LEN = 8 Then
            H_NUMMER.Value = NEU_NUM.ToString("00000000")
        ElseIf NR_LEN = 9 Then
            H_NUMMER.Value = NEU_NUM.ToString("000000000")
        ElseIf NR_LEN = 10 Then
            H_NUMMER.Value = NEU_NUM.ToString("0000000000")
        ElseIf NR_LEN = 11 Then
            H_NUMMER.Value = NEU_NUM.ToString("00000000000")
        ElseIf NR_LEN = 12 Then
            H_NUMMER.Value = NEU_NUM.ToString("000000000000")
        ElseIf NR_LEN = 13 Then
            H_NUMMER.Value = NEU_NUM.ToString("0000000000000")
        ElseIf NR_LEN = 14 Then
            H_NUMMER.Value = NEU_NUM.ToString("00000000000000")
        ElseIf NR_LEN = 15 Then
            H_NUMMER.Value = NEU_NUM.ToString("000000000000000")
        End If
        ' The number of the record shown so far is taken from the first row of the current
        ' dtKASLON, so a row must be loaded. It is read before dtKASLON is replaced below.
        Dim OLD_KT_NUM As String = iBSStr(dtKASLON.Rows(0)("NUMMER")).Trim
        Dim CMD_SEL As New Odbc.OdbcCommand
        CMD_SEL.Parameters.Clear()
        Try
            CMD_SEL.Connection = cnnPGMKAIBS
            CMD_SEL.CommandText = "SELECT * FROM KASLON " &
                "WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
            CMD_SEL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            CMD_SEL.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DD_KAT.Value
            CMD_SEL.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = H_NUMMER.Value
            CMD_SEL.CommandType = CommandType.Text
            daKASLON.SelectCommand = CMD_SEL
            ' dtKASLON is replaced by a new table holding the lookup result. From here on it
            ' describes the new number, not the old record.
            dtKASLON = New DataTable
            dtKASLON.Clear()
            Dim xxx As Integer = daKASLON.Fill(dtKASLON)
            ' If no record exists for firm, catalogue and new number, L_ANL_NEU creates one,
            ' receiving the old number. If it sets DollarStatus negative, the status is reset and
            ' the method ends without moving focus to BEZ. An existing record is displayed through
            ' L_ANZ instead.
            If dtKASLON.Rows.Count = 0 Then
                L_ANL_NEU(OLD_KT_NUM)
                If DollarStatus < 0 Then
                    DollarStatus = 0
                    Exit Sub
                End If
            Else
                L_ANZ()
            End If
        Catch ex As Exception
            Dim MyST As New StackTrace
            Dim MyFE As New Fehlermeldung(MyST, ex, False, "")
        Finally
            If Not CMD_SEL Is Nothing Then CMD_SEL.Dispose()
        End Try
        BEZ.Focus()
    End Sub

    Private Sub tsm_TON_Click(sender As Object, e As EventArgs) Handles tsm_TON.Click
        ' With sound disabled at login, the user is told so first. SOUND is still called
        ' afterwards either way.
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

End Class
