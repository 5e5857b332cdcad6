' Handles closing and exporting for a form built on iBSForm, plus its startup, keyboard mapping
' and helpers that copy values between DataRow fields and combo or numeric editor controls. The F8
' button, the F8 key and the tsm_EXCEL menu item all start one export path. It keeps only the rows
' of grid EKANZ whose MAR cell is True, writes them to a PDF file, an .xls file or both under
' TMPDIR plus the user name, and reloads the grid through L_HOLE_EKT. L_START prepares what the
' export and the data work rely on: the two ODBC connections, colors, tooltips, the grid's layout
' identity and the KABEKT adapter commands. DollarStatus is shared state: it is set before each
' ASK dialog call and read afterwards for the chosen button, and L_START sets it to -999 when
' opening a connection fails.
#Region "Imports"
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW
#End Region

Partial Class KABLE220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "alt"

#Region "Tastaturabfrage"
    ''' <summary>
    ''' Close handler, also reached from the F7 and Escape keys through ProcessDialogKey. It shows
    ''' the pressed color, repaints and pauses 100 ms before any work. It then sets DollarStatus to
    ''' -1 before L_SETZE_VG runs and the form closes.
    ''' </summary>
    Private Sub F7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F7.Click
        F7.BackColor = F7Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        DollarStatus = -1
        L_SETZE_VG()
        Me.Close()
        F7.BackColor = F7_FARBE_H
    End Sub

    ''' <summary>
    ''' Delegates to the F8 button, so the menu item and the button share one export path.
    ''' </summary>
    Private Sub tsm_EXCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_EXCEL.Click
        F8.PerformClick()
    End Sub

    ''' <summary>
    ''' Export handler. Unmarked rows are deleted from the grid itself, so every exit after that
    ''' deletion reloads the grid through L_EKT_NEU or L_HOLE_EKT to bring the rows back. The PDF
    ''' and Excel branches are independent, so one call can write both files.
    ''' </summary>
    Private Sub F8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F8.Click

        F8.BackColor = F8Farbe
        Me.Refresh()
        System.Threading.Thread.Sleep(100)
        Dim Dateiname, Dateiname_XLS As String
        Dim AKKZ As Integer

        'Prüfen ob etwas markiert ist
        AKKZ = 0
        ' Counts rows whose MAR cell is True. If no row is marked, the method leaves before
        ' anything is deleted, so the grid stays complete.
        For Each R As UltraWinGrid.UltraGridRow In EKANZ.Rows
            If R.Cells("MAR").Value = True Then
                AKKZ += 1
            End If
        Next
        If AKKZ = 0 Then
            ASKText = ""
            ' The dialog text is built item by item in ASKText: T0–T5 are text lines, B0–B5 are
            ' button captions and BI is a one-character code ('I', 'F' or '?' in this file).
            ' Unused slots are set to empty strings.
            GL.PutItemID(ASKText, "T0", "Sie haben keine EKT's zum Export markiert!")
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
            GL.PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Exit Sub
        End If

        'Alle nicht markierten Zeilen löschen!
        Dim X As Integer
        ' The loop runs backwards so that deleting row X does not shift the indexes of rows still
        ' to be visited. With rows 0..4 and row 3 deleted, rows 0..2 keep their positions. Only
        ' cells equal to False are deleted. Delete(False) removes a row without a confirmation
        ' prompt.
        For X = EKANZ.Rows.Count - 1 To 0 Step -1
            If EKANZ.Rows(X).Cells("MAR").Value = False Then
                EKANZ.Rows(X).Delete(False)
            End If
        Next

        F8.BackColor = F8_FARBE_H
        Me.Refresh()
        ' Exiting here reloads the grid first, so the deleted rows come back.
        If TMPDIR = "" Then
            ASKText = ""
            GL.PutItemID(ASKText, "T0", "Das 'TMP' Verzeichnis '" & TMPDIR & "' existiert nicht!")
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
            L_EKT_NEU()
            Exit Sub
        Else
            ' Both export files share this base name, and no separator is inserted. With TMPDIR
            ' "C:\T\" and user "ABC", the files are C:\T\ABC.pdf and C:\T\ABC.xls, so TMPDIR must
            ' already end with a separator.
            Dateiname = TMPDIR & AppVar.BENUTZER
            Dateiname_XLS = ""
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' With tsm_SW checked, every cell is set to black on white before either export runs.
            ' The export therefore carries no grid colors, and the appearance stays on the grid
            ' rows.
            If tsm_SW.Checked = True Then
                For Each row As UltraGridRow In EKANZ.Rows
                    For Each CELL As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                        CELL.Appearance.ForeColor = Color.Black
                        CELL.Appearance.BackColor = Color.White
                    Next
                Next
            End If
            ' StartMerker is True while the PDF is being built and is set back to False after
            ' Publish.
            If tsm_EXART_PDF.Checked = True Then
                StartMerker = True
                Dateiname_XLS = Dateiname & ".pdf"
                Try
                    ' An existing file from an earlier export is removed first. If it cannot be
                    ' deleted, for example because another program holds it, the method shows a
                    ' dialog, reloads the grid and stops without exporting.
                    If System.IO.File.Exists(Dateiname_XLS) = True Then
                        System.IO.File.Delete(Dateiname_XLS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Die Datei '" & Dateiname_XLS & "'kann nicht geöffnet werden!")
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
                    L_EKT_NEU()
                    Exit Sub
                End Try
                'Setzen der Ortszusatz-Merker in einem eigenen Feld
                If tsm_OZ_TX.Checked = True Then
                    Dim OrtzusatzFeld As String = ""
                    For Each ZEILE As UltraGridRow In EKANZ.Rows
                        OrtzusatzFeld = GL.iBSStr(ZEILE.Cells("DOZ").Value).Trim
                        ' A trimmed value longer than 40 characters is cut to its first 40; a
                        ' 45-character value becomes 40. This change stays in the grid, so an
                        ' Excel export that follows also sees it.
                        If OrtzusatzFeld.Length > 40 Then
                            ZEILE.Cells("DOZ").Value = OrtzusatzFeld.Substring(0, 40)
                        Else
                            ZEILE.Cells("DOZ").Value = OrtzusatzFeld
                        End If
                    Next
                End If

                'Starten des EXPORT zu PDF
                Me.iBS_SetStatusText("Export-->PDF aktiv...[-->" & Dateiname_XLS & "]")
                Me.Refresh()
                ' The grid is exported into a single section of a new report. The page-numbering
                ' template fills [Page #] and [TotalPages] on each page and appends today's date
                ' and PROJEKT_ANZ.
                Dim Report = New Infragistics.Documents.Reports.Report.Report

                ' add a section, which is used to add content
                Dim Section As Infragistics.Documents.Reports.Report.Section.ISection = Report.AddSection()

                Dim PageNumbering = Section.PageNumbering
                PageNumbering.Template = "Adressliste - Seite [Page #] von [TotalPages] - " & Today & " - " & PROJEKT_ANZ
                PageNumbering.SkipFirst = False
                PageNumbering.Alignment.Vertical = Infragistics.Documents.Reports.Report.Alignment.Far
                PageNumbering.Alignment.Horizontal = Infragistics.Documents.Reports.Report.Alignment.Left
                PageNumbering.First = 1
                'der restliche Teil ist vom User abhängend angekreuzt

                UltraGridDocumentExporter.TargetPaperSize = Infragistics.Documents.Reports.Report.PageSizes.A4
                ' Paper is always A4, and only the orientation follows tsm_QUER. Both are set
                ' before Export, so the exporter lays out the pages with them.
                If tsm_QUER.Checked = True Then
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Landscape
                Else
                    UltraGridDocumentExporter.TargetPaperOrientation = Infragistics.Documents.Reports.Report.PageOrientation.Portrait
                End If

                UltraGridDocumentExporter.Export(EKANZ, Section)

                ' Publish writes the PDF file, and PDF_Anzeige is then called with mode "A" and
                ' that file name.
                Report.Publish(Dateiname_XLS, Infragistics.Documents.Reports.Report.FileFormat.PDF)
                PDF_Anzeige("A", Dateiname_XLS)
                StartMerker = False
                ' The Word question is asked only when WORD_Aufruf is set. DollarStatus is reset
                ' to 0 before ASK, and only a result of 2 starts WINWORD.EXE.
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
                            If Dateiname_XLS.ToLower.IndexOf(".pdf") >= 0 Then
                                ' The path is wrapped in quotes so that a path containing spaces
                                ' reaches Word as one argument.
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & Dateiname_XLS & """")
                            Else
                                System.Diagnostics.Process.Start("WINWORD.EXE", """" & Dateiname_XLS & ".pdf" & """")
                            End If
                        Catch ex As Exception
                            Dim ST As New System.Diagnostics.StackTrace(0, True)
                            ' A failure to start Word is reported through GL.Fehlermeldung. The
                            ' PDF has already been written and the method continues.
                            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
                        End Try
                    End If
                End If
            End If
            ' Xls-Merker pr
            If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
                tsm_EXART_EXCEL.Checked = True
            End If
            If tsm_EXART_EXCEL.Checked = True Then

                'Feld - KTP auf nur 1-zeilig hin BOGEN macht zeilenumbruch zu machen.
                ' Sonst wird Rest der Zeile in den Report geschrieben 
                For Each row As UltraGridRow In EKANZ.Rows
                    For Each cells As Infragistics.Win.UltraWinGrid.UltraGridCell In row.Cells
                        ' The cell's display text is trimmed and each CR-LF is replaced by a
                        ' space; for example "A" & vbCrLf & "B" becomes "A B". Writing the value
                        ' back changes the grid, which is reloaded at the end.
                        row.Cells.Item("KTP").Value = GL.iBSStr(row.Cells.Item("KTP").Text).Trim.Replace(vbCrLf, " ")
                    Next
                Next
                Dateiname_XLS = (Dateiname & ".xls") '.xlsx geht nicht! siehe Ultra Excel Exporter
                Try
                    If System.IO.File.Exists(Dateiname_XLS) = True Then
                        System.IO.File.Delete(Dateiname_XLS)
                    End If
                Catch ex As Exception
                    ASKText = ""
                    GL.PutItemID(ASKText, "T0", "Die Datei '" & Dateiname_XLS & "'kann nicht geöffnet werden!")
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
                    L_EKT_NEU()
                    Exit Sub
                End Try
                Try
                    Me.iBS_SetStatusText("Starten von Excel aktiv...[-->" & Dateiname_XLS & "]")
                    Me.Refresh()
                    ' Any failure of the Excel export or of starting Excel is reported through
                    ' GL.Fehlermeldung. The status text and cursor below are still reset.
                    UltraGridExcelExporter.Export(EKANZ, Dateiname_XLS)
                    ' The .xls path is quoted so that a path containing spaces reaches Excel as
                    ' one argument.
                    System.Diagnostics.Process.Start("excel.exe", """" & Dateiname_XLS & """")
                Catch ex As Exception
                    Dim ST As New System.Diagnostics.StackTrace(0, True)
                    Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
                End Try
            End If
            ' The status text and cursor are reset. The grid is then reloaded with the same choice
            ' L_EKT_NEU makes ("K" when CB_KA is checked, otherwise "P" when CB_OZ is checked),
            ' which restores the deleted rows. If neither box is checked, the grid keeps only the
            ' exported rows.
            Me.iBS_SetStatusText("")
            Me.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
            If CB_KA.Checked = True Then
                L_HOLE_EKT("K")
            Else
                If CB_OZ.Checked = True Then
                    L_HOLE_EKT("P")
                End If
            End If
        End If
    End Sub

#End Region

#Region "Starten des Pristar-Formular"
    ''' <summary>
    ''' Startup routine. It reads the INI settings, sets fonts and calls PALAB, then opens the
    ''' connections before loading data through L_HOLE_VG and L_HOLE_KA. A connection failure does
    ''' not stop the routine; the remaining setup still runs.
    ''' </summary>
    Sub L_START()
        '---------------------------------------------------------------------------------------
        'START und Verbindungsaufbau zu DB
        '---------------------------------------------------------------------------------------
        KASOUT.START_INI()
        L_SCHRIST()
        PALAB(Me)
        StartMerker = True
        Try
            ' Both connections are opened in one Try block. If the first one fails, the second is
            ' not attempted, and DollarStatus becomes -999 without a message.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()

            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try
        Me.Text = Me_Text
        Me.iBS_SetStatusTextWidth(9999)
        Me.iBS_StatusStrip.ForeColor = STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = STATUS_FARBE_H
        Me.AutoScaleMode = Windows.Forms.AutoScaleMode.Dpi
        L_PB_ANZ("AUS", 0)
        L_HOLE_VG()
        L_HOLE_KA()
        F7.ForeColor = F7_FARBE_V
        F7.BackColor = F7_FARBE_H
        F8.ForeColor = F8_FARBE_V
        F8.BackColor = F8_FARBE_H
        F12.ForeColor = F12_FARBE_V
        F12.BackColor = F12_FARBE_H

        ' Tooltips are on only when the global TOOLTIP_EIN setting and the tsm_TT menu item both
        ' allow them. When the global setting is off, the menu item is also unchecked.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then
                UTOOLTIP.Enabled = False
            End If
        End If
        ' These properties identify the grid layout by company, form name, user and layout
        ' "STANDARD", together with the connection string the grid uses for its layout data.
        EKANZ.iBSFirma = AppVar.FIRMA
        EKANZ.iBSProgramm = Me.Name
        EKANZ.iBSBenutzer = AppVar.BENUTZER
        EKANZ.iBSLayoutName = "STANDARD"
        EKANZ.iBSConnectionString = AppVar.cnnStrgDBIBS
        EKANZ.iBSLayoutVerwalten = AppVar.LayoutVerwalten

        Dim CMDKABEKT As New Odbc.OdbcCommand
        CMDKABEKT.Parameters.Clear()


        Try
            CMDKABEKT.Connection = cnnPGMKAIBS
            ' The query selects rows with FIRMA = -1. Fill gives dtKABEKT the table's columns, and
            ' the command builder below derives its commands from this select command.
            CMDKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = -1"
            CMDKABEKT.CommandType = Data.CommandType.Text
            daKABEKT.SelectCommand = CMDKABEKT
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(0, True)
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try


        Try
            ' GetInsertCommand, GetUpdateCommand and GetDeleteCommand are called with True, so the
            ' generated parameters are named after the columns. If building fails, the error is
            ' reported and the routine leaves, so dtPROTO is not created.
            cbKABEKT = New Odbc.OdbcCommandBuilder(daKABEKT)
            daKABEKT.InsertCommand = cbKABEKT.GetInsertCommand(True)
            daKABEKT.UpdateCommand = cbKABEKT.GetUpdateCommand(True)
            daKABEKT.DeleteCommand = cbKABEKT.GetDeleteCommand(True)
        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace(0, True)
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally

        End Try

        ' dtPROTO has one string column, TEXT.
        dtPROTO = New DataTable("PROTO")

        dtPROTO.Columns.Add("TEXT", GetType(String))


        StartMerker = False
        Me.iBS_SetStatusText("")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Fonts are applied in a fixed order. A global "Bold" setting wins, then a checked
    ''' tsm_SCHRIST, then a global "Regular" setting. Any other case leaves the fonts unchanged.
    ''' Only the form's direct child controls are visited.
    ''' </summary>
    Private Sub L_SCHRIST()

        Dim Ctrl As Control

        If BAR_Global.SCHRIST = "Bold" Then
            For Each Ctrl In Me.Controls
                Ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If
        If tsm_SCHRIST.Checked = True Then
            For Each Ctrl In Me.Controls
                Ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next
            Exit Sub
        End If
        If BAR_Global.SCHRIST = "Regular" Then
            For Each Ctrl In Me.Controls
                Ctrl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            Next
            Exit Sub
        End If


    End Sub

#End Region

#Region "Tastaturabfrage"
    ''' <summary>
    ''' F2, F8 and F12 click their buttons, and F7 and Escape focus and click F7. Each of these
    ''' returns True, so the key counts as handled. All other keys go to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
        End If

        If keyData = Keys.F2 Then
            F2.PerformClick()
            Return True
        End If

        If keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        End If
        If keyData = Keys.F8 Then
            F8.PerformClick()
            Return True
        End If
        If keyData = Keys.F12 Then
            F12.PerformClick()
            Return True
        End If
        If keyData = Keys.End Then
        End If
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' Return is turned into Tab only when the message's LParam has exactly this value. Otherwise
    ''' Return is processed normally by the base form.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then ' ab Universe-Updat 08.04.2018 funktioniert das: <RETURN> für <TAB>
                System.Windows.Forms.SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "Hilfsprozeduren"

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reloads the grid with "K" when CB_KA is checked, otherwise with "P" when CB_OZ is checked,
    ''' and otherwise does nothing. The error exits of the export handler use it to restore deleted
    ''' rows.
    ''' </summary>
    Private Sub L_EKT_NEU()
        If CB_KA.Checked = True Then
            L_HOLE_EKT("K")
        Else
            If CB_OZ.Checked = True Then
                L_HOLE_EKT("P")
            End If
        End If
    End Sub

#Region "Convert-Sachen"
    ''' <summary>
    ''' A DBNull field gives an empty ToString, which clears the combo to Nothing. Any other value
    ''' goes through CInt, which throws on text that is not numeric.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr.Item(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' An empty field and a zero both set the editor to 0. The Integer and Long variants below set
    ''' Nothing instead.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CDbl(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CDbl(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = 0
            End If
        Else
            ue_UNE.Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Zero and empty both become Nothing, so the editor shows no value rather than 0.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CInt(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CInt(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub

    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            If CLng(ue_dr.Item(ue_FeldName)) <> 0 Then
                ue_UNE.Value = CLng(ue_dr.Item(ue_FeldName))
            Else
                ue_UNE.Value = Nothing
            End If
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub


    ''' <summary>
    ''' A combo value that is not Nothing is stored with CInt. Otherwise the field gets DBNull or
    ''' ue_Wert, depending on ue_DBNull.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBS.iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)

        If ue_UCBO.Value IsNot Nothing Then
            ue_dr.Item(ue_FeldName) = CInt(ue_UCBO.Value)
        Else
            If ue_DBNull = True Then
                ue_dr.Item(ue_FeldName) = DBNull.Value
            Else
                ue_dr.Item(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zero is treated like an empty editor. With value 0, ue_DBNull False and ue_Wert 5, the field
    ''' receives 5.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CDbl(ue_UNE.Value)
                    Exit Sub
                End If
            End If
        End If
        If ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' The non-zero test uses CDbl but the stored value uses CInt. An editor value of 0.4 passes
    ''' the test, and 0 is written instead of the fallback.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CDbl(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CInt(ue_UNE.Value)
                    Exit Sub
                End If
            End If
        End If
        If ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

    ''' <summary>
    ''' Both the test and the stored value use CLng, so 0.4 becomes 0 and falls through to DBNull or
    ''' ue_Wert.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing Then
            If ue_UNE.Value.ToString <> "" Then
                If CLng(ue_UNE.Value) <> 0 Then
                    ue_dr.Item(ue_FeldName) = CLng(ue_UNE.Value)
                    Exit Sub
                End If
            End If
        End If
        If ue_DBNull = True Then
            ue_dr.Item(ue_FeldName) = DBNull.Value
        Else
            ue_dr.Item(ue_FeldName) = ue_Wert
        End If
    End Sub

#End Region

#End Region

    Private Sub KABLE220_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub KABLE220_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave

    End Sub
#End Region

End Class
