' Exports the OZANZ grid to Excel or PDF and handles the form's menu and toolbar actions:
' resetting the window layout, showing the info window, toggling tooltips and highlighting
' function buttons on hover. The F8 export reads the check states of tsm_SW, tsm_EXART_EXCEL,
' tsm_EXART_PDF and tsm_QUER. It writes a per-user file under TMPDIR, opens it in a viewer, and
' calls L_OZ_LIST again when the grid was recoloured. Every message box follows one pattern:
' ASKText is cleared, entries keyed T0–T5, B0–B5 and BI are put into it, DollarStatus is set to 0,
' and ASK is called. StartMerker stops handlers that must not run while it is True.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Data.Odbc
Imports System.IO
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinToolTip

Partial Class KABSA113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs the export chosen in the options menu. Before exporting, it can change cell colours and
    ''' shorten KURZ values in the grid itself, not in a copy, so the grid shows these edits after
    ''' the export.
    ''' </summary>
    Private Sub F8_Click(sender As Object, e As EventArgs) Handles F8.Click
        ' Only an empty TMPDIR is rejected here, so the message shows empty quotes; a non-empty
        ' path is used without checking that the directory exists.
        If TMPDIR = "" Then
            ASKText = ""
            GL.PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" + TMPDIR + "' existiert nicht!")
            GL.PutItemID(ASKText, "T1", "")
            GL.PutItemID(ASKText, "T2", "")
            GL.PutItemID(ASKText, "T3", "")
            GL.PutItemID(ASKText, "T4", "")
            GL.PutItemID(ASKText, "T5", "")
            GL.PutItemID(ASKText, "B0", "OK")
            GL.PutItemID(ASKText, "B1", "")
            GL.PutItemID(ASKText, "B2", "")
            GL.PutItemID(ASKText, "B3", "")
            GL.PutItemID(ASKText, "B4", "")
            GL.PutItemID(ASKText, "B5", "")
            GL.PutItemID(ASKText, "BI", "F")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        ' No separator is inserted, so TMPDIR must already end with one: TMPDIR "C:\TMP\" and
        ' BENUTZER "USER1" give "C:\TMP\USER1", which becomes "C:\TMP\USER1.xls" or
        ' "C:\TMP\USER1.pdf".
        Dim ExcelPath As String = TMPDIR + AppVar.BENUTZER
        Dim File As String = ""
        Dim PDF_File As String = ""

        ' Set back to the arrow at the end of the method, after both exports.
        Cursor.Current = Cursors.WaitCursor

        ' Black on white for every cell, so the export prints without the grid's colouring;
        ' L_OZ_LIST is called at the end when the same option is checked.
        If tsm_SW.Checked = True Then
            For Each ROW As UltraGridRow In OZANZ.Rows
                For Each CELL As UltraGridCell In ROW.Cells
                    CELL.Appearance.ForeColor = Color.Black
                    CELL.Appearance.BackColor = Color.White
                Next
            Next
        End If

        If tsm_EXART_PDF.Checked = True Then
            ' Stays True while KURZ cells are rewritten and is set False right after the loop.
            nichts_machen = True
            For Each ROW As UltraGridRow In OZANZ.Rows
                ' Line breaks become spaces first, so a value keeps its content on one line before
                ' the length cut below.
                ROW.Cells("KURZ").Value = ROW.Cells("KURZ").Value.replace(vbCrLf, " ")
                Try
                    ' Keeps the first 40 characters, so a 55-character text loses its last 15; the
                    ' Try swallows any error from reading or cutting a value.
                    If ROW.Cells("KURZ").Value.Length > 40 Then
                        ROW.Cells("KURZ").Value = ROW.Cells("KURZ").Value.Substring(0, 40)
                    End If
                Catch ex As Exception
                End Try
            Next
            nichts_machen = False
        End If

        ' With neither kind checked, Excel is forced on, so one export always runs.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If

        If tsm_EXART_EXCEL.Checked = True Then
            File = ExcelPath + ".xls"

            ' A failed delete only shows a message; the export still writes to the same name, and
            ' its errors are reported by the Catch below.
            Try
                If IO.File.Exists(File) = True Then
                    IO.File.Delete(File)
                End If
            Catch ex As Exception
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Datei '" + File + "'kann nicht geöffnet werden!")
                GL.PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try

            Try
                iBS_SetStatusText("Starten von Excel aktiv...[-->" + File + "]")
                Me.Refresh()
                ' The file is written first, then Excel is started with the path in quotes so
                ' paths with spaces stay one argument; a failure in either step is reported
                ' through GL.Fehlermeldung.
                UltraGridExcelExporter.Export(OZANZ, File)
                System.Diagnostics.Process.Start("excel.exe", """" + File + """")
            Catch ex As Exception
                Dim F As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            End Try
        End If

        If tsm_EXART_PDF.Checked = True Then
            PDF_File = ExcelPath + ".pdf"

            Try
                If IO.File.Exists(PDF_File) = True Then
                    IO.File.Delete(PDF_File)
                End If
            Catch ex As Exception
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "Die Datei '" + PDF_File + "'kann nicht geöffnet werden!")
                GL.PutItemID(ASKText, "T1", "[Eventuell ist sie schon geöffnet?]")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
            End Try

            ' Stays True through the whole PDF export and viewer launch and is set False at the
            ' end of this block.
            nichts_machen = True

            iBS_SetStatusText("Export-->PDF aktiv...[-->" + PDF_File + "]")
            Me.Refresh()

            Dim MyReport As Infragistics.Documents.Reports.Report.Report = New Infragistics.Documents.Reports.Report.Report()
            Dim MySec As Infragistics.Documents.Reports.Report.Section.ISection = MyReport.AddSection()
            Dim HEADER As Infragistics.Documents.Reports.Report.Section.PageNumbering = MySec.PageNumbering

            ' [Page #] and [TotalPages] are page-numbering placeholders filled per page, so a
            ' three-page report shows "Seite 1 von 3" in the middle of the form title, today's
            ' date and the A_PROJEKT value.
            HEADER.Template = Me.Text & " - " & "Seite [Page #] von [TotalPages] - " & Date.Today & " - " & A_PROJEKT.Value

            HEADER.SkipFirst = False
            HEADER.Alignment.Vertical = CType(4, Infragistics.Documents.Reports.Report.Alignment)
            HEADER.Alignment.Horizontal = CType(0, Infragistics.Documents.Reports.Report.Alignment)
            ' Numbering starts at 1, and SkipFirst False lets the first page carry it too.
            HEADER.First = 1

            ' Paper is always A4; only the orientation depends on tsm_QUER.
            UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
            If tsm_QUER.Checked = True Then
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
            Else
                UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
            End If
            ' The grid is rendered into the section that carries the page-numbering template, and
            ' the report is only written to disk by Publish below.
            UltraGridDocumentExporter.Export(OZANZ, MySec)

            Try
                ' If Publish or PDF_Anzeige throws, the Catch retries by starting AcroRd32.exe
                ' with the same path, whether or not the file was written.
                MyReport.Publish(PDF_File, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", PDF_File)
                ' The Word prompt appears only when WORD_Aufruf is True, and only a DollarStatus
                ' of 2 after ASK starts Word.
                If WORD_Aufruf = True Then
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                    GL.PutItemID(ASKText, "T1", "")
                    GL.PutItemID(ASKText, "T2", "")
                    GL.PutItemID(ASKText, "T3", "")
                    GL.PutItemID(ASKText, "T4", "")
                    GL.PutItemID(ASKText, "T5", "")
                    GL.PutItemID(ASKText, "B0", "Nein")
                    GL.PutItemID(ASKText, "B1", "Ja")
                    GL.PutItemID(ASKText, "B2", "")
                    GL.PutItemID(ASKText, "B3", "")
                    GL.PutItemID(ASKText, "B4", "")
                    GL.PutItemID(ASKText, "B5", "")
                    GL.PutItemID(ASKText, "BI", "?")
                    DollarStatus = 0
                    ASK()

                    If DollarStatus = 2 Then
                        Try
                            ' A case-insensitive search for ".pdf" anywhere in the path decides
                            ' whether it is passed as is or gets ".pdf" appended.
                            If PDF_File.ToLower.IndexOf(".pdf") >= 0 Then
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" + PDF_File + """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" + PDF_File + ".pdf" + """")
                            End If
                        Catch ex As Exception
                            Dim F As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                        End Try
                    End If
                End If

            Catch ex As Exception
                Try
                    ' Same Word follow-up as above, but reached after the first attempt failed and
                    ' the fallback viewer started.
                    System.Diagnostics.Process.Start("AcroRd32.exe", """" + PDF_File + """")
                    If WORD_Aufruf = True Then
                        ASKText = ""
                        GL.PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        GL.PutItemID(ASKText, "T1", "")
                        GL.PutItemID(ASKText, "T2", "")
                        GL.PutItemID(ASKText, "T3", "")
                        GL.PutItemID(ASKText, "T4", "")
                        GL.PutItemID(ASKText, "T5", "")
                        GL.PutItemID(ASKText, "B0", "Nein")
                        GL.PutItemID(ASKText, "B1", "Ja")
                        GL.PutItemID(ASKText, "B2", "")
                        GL.PutItemID(ASKText, "B3", "")
                        GL.PutItemID(ASKText, "B4", "")
                        GL.PutItemID(ASKText, "B5", "")
                        GL.PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()

                        If DollarStatus = 2 Then
                            Try
                                If PDF_File.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" + PDF_File + """")
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", """" + PDF_File + ".pdf" + """")
                                End If
                            Catch ex1 As Exception
                                Dim F As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex1, False, "")
                            End Try
                        End If
                    End If

                Catch ex1 As Exception
                    ASKText = ""
                    ' Shown only when the fallback viewer could not be started; it names the
                    ' configured PDFVIEWER, though the fallback started AcroRd32.exe.
                    GL.PutItemID(ASKText, "T0", "Die Datei '" + PDF_File + "' ist nicht vorhanden oder es ist ein falscher PDF Viewer" + vbCrLf + PDFVIEWER + vbCrLf + "eingestellt!")
                    GL.PutItemID(ASKText, "T1", "")
                    GL.PutItemID(ASKText, "T2", "")
                    GL.PutItemID(ASKText, "T3", "")
                    GL.PutItemID(ASKText, "T4", "")
                    GL.PutItemID(ASKText, "T5", "")
                    GL.PutItemID(ASKText, "B0", "OK")
                    GL.PutItemID(ASKText, "B1", "")
                    GL.PutItemID(ASKText, "B2", "")
                    GL.PutItemID(ASKText, "B3", "")
                    GL.PutItemID(ASKText, "B4", "")
                    GL.PutItemID(ASKText, "B5", "")
                    GL.PutItemID(ASKText, "BI", "F")
                    DollarStatus = 0
                    ASK()
                End Try
            End Try
            nichts_machen = False
        End If
        iBS_SetStatusText("")
        Me.Refresh()
        Cursor.Current = Cursors.Arrow

        ' Runs after both exports, so the grid is only refilled once the black-on-white colours
        ' are no longer needed.
        If tsm_SW.Checked = True Then
            L_OZ_LIST()
        End If

    End Sub

    Private Sub tsm_ZEBRA_Click(sender As Object, e As EventArgs)
        L_OZ_LIST()
    End Sub

    Private Sub tsb_NORM_Click(sender As Object, e As EventArgs) Handles tsb_NORM.Click
        ' Forwards to the menu item, so the toolbar button and the menu item run the same handler.
        tsm_NORM.PerformClick()
    End Sub

    Private Sub tsm_NORM_Click(sender As Object, e As EventArgs) Handles tsm_NORM.Click
        ' Skipped while StartMerker is True, so the layout is not reset during startup.
        If StartMerker = True Then Exit Sub

        X_POS = 0
        Y_POS = 0

        ' The form is sized to 1280 × 998, placed at 0,0 and the splitter set to 820; WindowState
        ' goes to Normal before SetDesktopBounds, because a maximized window would not show the
        ' new bounds.
        Me.Width = 1280
        Me.Height = 998

        SPLITTER.SplitterDistance = 820

        Me.WindowState = FormWindowState.Normal
        Me.SetDesktopBounds(X_POS, Y_POS, Me.Width, Me.Height)

        L_SETZE_VG()
    End Sub

    Private Sub tsm_SAANZ_Click(sender As Object, e As EventArgs) Handles tsm_SAANZ.Click
        L_HOLE_SA("")

        ' Set after L_HOLE_SA returns, so that call still runs with the previous SAANZ_ZH value.
        SAANZ_ZH = 36
    End Sub

    Private Sub tsm_TT_Click(sender As Object, e As EventArgs) Handles tsm_TT.Click
        ' Tooltips follow the check state of the menu item.
        If tsm_TT.Checked = True Then
            UTOOLTIP.Enabled = True
        Else
            UTOOLTIP.Enabled = False
        End If

        ' Reopens the options drop-down, which closes when an item is clicked, so the user can
        ' keep setting options.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub tsm_EXART_PDF_Click(sender As Object, e As EventArgs) Handles tsm_EXART_PDF.Click
        ' Reopens the parent menu first and then the export submenu, so the submenu is visible
        ' again after choosing PDF.
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click
        Dim PRGINFOAnzeige As ANZINFO
        Dim cmdDRVOR As OdbcCommand

        cmdDRVOR = New OdbcCommand

        cmdDRVOR.Parameters.Clear()
        Try
            cmdDRVOR.Connection = cnnPGMKAIBS
            ' The two ? markers are bound in the order the parameters are added: PROGRAMM
            ' "GLOBAL", then BENUTZER "ALLE".
            cmdDRVOR.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDRVOR.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            cmdDRVOR.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"
            cmdDRVOR.CommandType = CommandType.Text
            daKAVOR.SelectCommand = cmdDRVOR
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            Dim DRVORL As String = ""
            ' Without a matching row the method stops before the info window opens; the Finally
            ' still disposes the command on this Exit Sub.
            If dtKAVOR.Rows.Count = 0 Then
                ASKText = ""
                GL.PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
                GL.PutItemID(ASKText, "T1", "")
                GL.PutItemID(ASKText, "T2", "")
                GL.PutItemID(ASKText, "T3", "")
                GL.PutItemID(ASKText, "T4", "")
                GL.PutItemID(ASKText, "T5", "")
                GL.PutItemID(ASKText, "B0", "OK")
                GL.PutItemID(ASKText, "B1", "")
                GL.PutItemID(ASKText, "B2", "")
                GL.PutItemID(ASKText, "B3", "")
                GL.PutItemID(ASKText, "B4", "")
                GL.PutItemID(ASKText, "B5", "")
                GL.PutItemID(ASKText, "BI", "F")
                DollarStatus = 0
                ASK()
                Exit Sub
            Else
                ' Only the first row's DRVOR is used when several rows match.
                DRVORL = dtKAVOR.Rows(0).Item("DRVOR")
            End If
            ' The INFO entry of DRVOR is trimmed and joined with a fixed subfolder name, e.g.
            ' "X:\INFO" gives "X:\INFO\Sammeländerung Positionen".
            PROGRAMM_INFO = GL.iBSStr(GL.GetItemID(DRVORL, "INFO")).Trim + "\" + "Sammeländerung Positionen"
        Catch ex2 As Exception
        Finally
            If Not (cmdDRVOR Is Nothing) Then
                cmdDRVOR.Dispose()
            End If
        End Try
        PRGINFOAnzeige = New ANZINFO
        ' Owning the window ties it to this form, so it closes and minimizes with it, while
        ' ShowInTaskbar still gives it its own taskbar entry.
        Me.AddOwnedForm(PRGINFOAnzeige)
        PRGINFOAnzeige.ShowInTaskbar = True
        PRGINFOAnzeige.Text = Me.Text
        Try
            PRGINFOAnzeige.Show()
            PRGINFOAnzeige.Activate()
        Catch ex As Exception
            Dim F As GL.Fehlermeldung = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
        End Try
    End Sub

    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click
        KAS111.KAS111_FASTVIEWER_CLIENT()
    End Sub

    Private Sub tsm_EXART_EXCEL_Click(sender As Object, e As EventArgs) Handles tsm_EXART_EXCEL.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_QUER_Click(sender As Object, e As EventArgs) Handles tsm_QUER.Click
        tsm_OPTIONEN.ShowDropDown()
        tsm_EXART.ShowDropDown()
    End Sub

    Private Sub tsm_SCHRIST_CheckedChanged(sender As Object, e As EventArgs) Handles tsm_SCHRIST.CheckedChanged
        ' Check changes during startup do not trigger L_SCHRIST.
        If StartMerker = True Then Exit Sub
        L_SCHRIST()
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        ' MitStufen is set before L_OZ_LIST runs and is not reset in this handler.
        MitStufen = True
        L_OZ_LIST()
    End Sub

#Region "Funktion Tasten"

    Private Sub F3_MouseEnter(sender As Object, e As EventArgs) Handles F3.MouseEnter
        ' On hover each function button switches to colour FTAbs and a new bold 8-point font of
        ' family FTAfx, and takes focus; on leave it gets FTAbi and the shared font FTAf0 back.
        F3.ForeColor = FTAbs
        F3.Font = New System.Drawing.Font(FTAfx, 8.0!, FontStyle.Bold)
        F3.Focus()
    End Sub

    Private Sub F3_MouseLeave(sender As Object, e As EventArgs) Handles F3.MouseLeave
        F3.ForeColor = FTAbi
        F3.Font = FTAf0
    End Sub

    Private Sub F5_MouseEnter(sender As Object, e As EventArgs) Handles F5.MouseEnter
        F5.ForeColor = FTAbs
        F5.Font = New System.Drawing.Font(FTAfx, 8.0!, FontStyle.Bold)
        F5.Focus()
    End Sub

    Private Sub F5_MouseLeave(sender As Object, e As EventArgs) Handles F5.MouseLeave
        F5.ForeColor = FTAbi
        F5.Font = FTAf0
    End Sub

    Private Sub F7_MouseEnter(sender As Object, e As EventArgs) Handles F7.MouseEnter
        F7.ForeColor = FTAbs
        F7.Font = New System.Drawing.Font(FTAfx, 8.0!, FontStyle.Bold)
        F7.Focus()
    End Sub

    Private Sub F7_MouseLeave(sender As Object, e As EventArgs) Handles F7.MouseLeave
        F7.ForeColor = FTAbi
        F7.Font = FTAf0
    End Sub

    Private Sub F8_MouseEnter(sender As Object, e As EventArgs) Handles F8.MouseEnter
        F8.ForeColor = FTAbs
        F8.Font = New System.Drawing.Font(FTAfx, 8.0!, FontStyle.Bold)
        F8.Focus()
    End Sub

    Private Sub F8_MouseLeave(sender As Object, e As EventArgs) Handles F8.MouseLeave
        F8.ForeColor = FTAbi
        F8.Font = FTAf0
    End Sub

#End Region

End Class
