' Lets the user browse positions in the OZANZ grid, mark them, total the marked ones and pick one
' to hand back to the calling form. L_START runs once and in a fixed order: it shows the form,
' applies fonts, loads data into the grid, prepares an adapter for KABPOS and applies menu
' options. Clicks and the space key toggle each row's MARK cell, and L_SUMME reads those marks,
' totals them and then clears them. Enter and double-click store the row's OZ__ value in
' POSUCH_OZ. The flags StartMerker and KeineEvents are shared between handlers to suppress events
' during startup and right after scrolling.
Imports iBSGLModule.GL
Imports iBSGLModule.KASOUT
Imports system.data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Diagnostics
Imports Infragistics.Win.UltraWinGrid.DocumentExport
Imports combit
Imports combit.ListLabel27

Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Documents.Report.Text
Imports Infragistics.Win.UltraWinToolTip
Imports System.Data.OleDb

Partial Public Class POSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm


    Private Sub L_SUMME()
        Dim rowX As UltraGridRow
        Dim Absl As Integer

        ' First pass unmarks rows that must not be totalled: rows with a non-blank DRST and rows
        ' whose KURZ contains "***gesamt" in any letter case. It then counts the rows that are
        ' still marked. An error while checking a row is ignored, and that row is still counted if
        ' MARK is True.
        Absl = 0
        For Each rowX In OZANZ.Rows
            Try
                If rowX.Cells("MARK").Value = True And GL.GLModule.iBSStr(rowX.Cells("DRST").Value).Trim <> "" Then
                    rowX.Cells("MARK").Value = False
                End If
                If rowX.Cells("KURZ").Text.ToLower.IndexOf("***gesamt") >= 0 Then
                    rowX.Cells("MARK").Value = False
                End If
            Catch ex As Exception
            End Try
            If rowX.Cells("MARK").Value = True Then
                Absl = Absl + 1
            End If
        Next

        ' With nothing marked only a notice is shown, and the grid and its marks are left
        ' unchanged.
        If Absl = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine markierten Positionen gefunden!")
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

            ' Dec2 sums GPLV, Dec3 sums GEST, and Dec4 sums EPZI times LVME per row. For example,
            ' rows with EPZI 10, LVME 3 and EPZI 5, LVME 2 give Dec4 = 30 + 10 = 40.
            Dim Dec2 As Decimal = 0
            Dim Dec3 As Decimal = 0
            Dim Dec4 As Decimal = 0


            For Each rowX In OZANZ.Rows
                If rowX.Cells("MARK").Value = True Then
                    Try

                        ' If a conversion throws, the additions already made for that row stay and
                        ' the rest of that row is skipped.
                        Dec2 = Dec2 + GL.GLModule.iBSDec(rowX.Cells("GPLV").Value)
                        Dec3 = Dec3 + GL.GLModule.iBSDec(rowX.Cells("GEST").Value)
                        Dec4 = Dec4 + GL.GLModule.iBSDec(rowX.Cells("EPZI").Value) * GL.GLModule.iBSDec(rowX.Cells("LVME").Value)

                    Catch ex As Exception
                    Finally
                    End Try
                End If
            Next
            ' With no fixed prices (Dec4 = 0) hours and the calculated amount are shown. Otherwise
            ' the calculated and fixed-price amounts are compared, e.g. Dec2 = 120 and Dec4 = 100
            ' shows a difference of 20.00. The format gives two decimals with group separators in
            ' the current culture.
            If Dec4 = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Summen der '" & Absl & "' markierten Positionen:")
                PutItemID(ASKText, "T1", "Stunden: " & Dec3.ToString("###,###,##0.00") & " h")
                PutItemID(ASKText, "T2", "Betrag : " & Dec2.ToString("###,###,##0.00") & " €")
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
                ASKText = ""
                PutItemID(ASKText, "T0", "Die Summen der '" & Absl & "' markierten Positionen:")
                PutItemID(ASKText, "T1", "Betrag (kalkuliert) : " & Dec2.ToString("###,###,##0.00") & " €")
                PutItemID(ASKText, "T2", "Betrag (Festpreise) : " & Dec4.ToString("###,###,##0.00") & " €")
                PutItemID(ASKText, "T3", "Differenz: " & (Dec2 - Dec4).ToString("###,###,##0.00") & " €")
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


            ' After the dialog every row and cell is deselected and deactivated and MARK is
            ' cleared, so each summing starts from no marks. The MARK check sits inside the cell
            ' loop, so it runs once per cell but only takes effect the first time.
            For Each rowX In OZANZ.Rows
                rowX.Selected = False
                rowX.Activated = False
                For Each cellX As UltraGridCell In rowX.Cells
                    cellX.Selected = False
                    cellX.Activated = False
                    If rowX.Cells("MARK").Value = True Then
                        rowX.Cells("MARK").Value = False
                    End If
                Next cellX
                B_MARK.Text = "Alle Markieren"
            Next rowX

        End If

    End Sub
    Private Sub L_START()
        ' The form is shown and refreshed first so the status text is visible while the following
        ' loads run.
        Show()
        iBS_StatusStrip.Text = "Programmaktivierung..."
        Refresh()

        Call START_INI()
        Call L_SCHRIST()
        Call PALAB(Me)
        StartMerker = True
        DD_SUNA.BackColor = HeaderFarbe
        tstb_STUFE.BackColor = HeaderFarbe
        UPB.Width = 250
        OZANZ.Hide()
        OZANZ.Dock = DockStyle.Fill

        Call L_HOLE_VG()

        ' Protocol table with a single TEXT column. Its counter dzPROTO is reset before the
        ' position data is loaded.
        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))
        dzPROTO = 0


        Call L_HOLE_PA()
        Call L_OZ_LIST()


        SUEIN.Visible = False
        SUEIN.Width = 250
        SUEIN.Appearance.ForeColor = Color.Black
        SUEIN.Appearance.BackColor = Color.Wheat
        SUEIN.CharacterCasing = CharacterCasing.Lower
        StartMerker = False

        ' Tooltips end up enabled only when TOOLTIP_EIN is set and tsm_TT is checked. When
        ' TOOLTIP_EIN is off, the menu check is cleared as well.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If Not TOOLTIP_EIN Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If Not tsm_TT.Checked Then
                UTOOLTIP.Enabled = False
            End If
        End If
        Dim kommandoKABPOS As New OdbcCommand
        kommandoKABPOS.Parameters.Clear()
        Try
            kommandoKABPOS.Connection = cnnPGMKAIBS
            kommandoKABPOS.CommandText = ("SELECT * FROM KABPOS WHERE FIRMA = -1")
            kommandoKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = kommandoKABPOS
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex)
            ' A failure here reports through Fehlermeldung and skips the rest of startup,
            ' including the mark option, the export default and the menu checks.
            Exit Sub
        Finally
        End Try

        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            ' Passing True makes the generated commands use column names as parameter names.
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex)
            Exit Sub
        Finally
        End Try


        ' With the mark option checked, startup presses B_MARK just as the user would.
        If tsm_MARK.Checked Then
            B_MARK.PerformClick()
        End If

        ' Ensures at least one export format is selected, with Excel as the default.
        If Not tsm_EXART_EXCEL.Checked And Not tsm_EXART_PDF.Checked Then
            tsm_EXART_EXCEL.Checked = True
        End If

        Try


            ' Disables the menu entry when a form named kabpo113 is already open; the name is
            ' compared in lower case.
            For Each FORMX As Form In Application.OpenForms
                If FORMX.Name.ToLower = "kabpo113" Then
                    tsm_KABPO113.Enabled = False
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try

        ' tsm_KA225B stays visible only for one user name or when the company name contains one of
        ' three substrings. For everyone else it is hidden.
        If AppVar.BENUTZER = "xy" Then

        Else

            If AppVar.BEZ_FIRMA.ToLower.IndexOf("qvz") >= 0 Then

            Else
                If AppVar.BEZ_FIRMA.ToLower.IndexOf("kernbau") >= 0 Then

                Else
                    If AppVar.BEZ_FIRMA.ToLower.IndexOf("musterbau") >= 0 Then

                    Else
                        tsm_KA225B.Visible = False
                    End If

                End If
            End If
        End If

    End Sub
    Private Sub L_SCHRIST()
        ' The setting SCHRIST = "Bold" wins. Otherwise a checked tsm_SCHRIST forces bold, and
        ' otherwise only "Regular" changes anything, so other values leave fonts as they are.
        ' Me.Controls holds only the form's direct children, so nested controls keep their own
        ' fonts.
        If SCHRIST = "Bold" Then
            For Each ctl As System.Windows.Forms.Control In Me.Controls
                ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
            Next ctl
        Else
            If tsm_SCHRIST.Checked Then
                For Each ctl As System.Windows.Forms.Control In Me.Controls
                    ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
                Next ctl

            Else
                If SCHRIST = "Regular" Then
                    For Each ctl As System.Windows.Forms.Control In Me.Controls
                        ctl.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
                    Next ctl
                End If


            End If
        End If

    End Sub
    Private Sub L_LESE_TL(ByRef _oz As String, ByRef _tl As Integer, ByRef _tfa As Decimal, ByRef _tle As Decimal)
        ' Both outputs default to 1 and keep that value when no KABTL row matches or the query
        ' fails, so callers always get a usable factor.
        _tfa = 1
        _tle = 1

        Dim kommandoI As New OdbcCommand

        Try

            kommandoI.Connection = cnnPGMKAIBS
            kommandoI.CommandText = "SELECT OZ,FAK,LEI FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"

            ' ODBC binds "?" placeholders by position, so these parameters must stay in the same
            ' order as in the SQL text.
            kommandoI.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            kommandoI.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            kommandoI.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            kommandoI.Parameters.Add("NR", OdbcType.Int).Value = _tl

            kommandoI.CommandType = CommandType.Text
            daKABTL.SelectCommand = kommandoI
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count = 0 Then
                'keine Daten gefunden
                Exit Sub
            End If
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex)
            Exit Sub
        Finally
            If Not (kommandoI Is Nothing) Then
                kommandoI.Dispose()
            End If
        End Try

        ' Only the first matching row is read.
        _tfa = GL.GLModule.iBSDec(dtKABTL.Rows(0).Item("FAK"))
        _tle = GL.GLModule.iBSDec(dtKABTL.Rows(0).Item("LEI"))


    End Sub

    Private Sub tsm_SW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        ' Reopens the options menu after the click closed it, so more options can be changed in
        ' one go.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    Private Sub OZANZ_AfterRowResize(ByVal sender As Object, ByVal e As RowEventArgs) Handles OZANZ.AfterRowResize
        If StartMerker Then Exit Sub

        ' Uses the active row's height, not the resized row's, and stores it in ozanz_zh before
        ' L_OZANZ_FONT runs.
        ozanz_zh = GL.GLModule.iBSInt(OZANZ.ActiveRow.Height)

        iBS_SetStatusText(ozanz_zh)
        Call L_OZANZ_FONT()

    End Sub

    Private Sub OZANZ_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles OZANZ.KeyDown
        Select Case e.KeyValue
            ' Enter stores the active row's OZ__ value. Without an active row the exception is
            ' swallowed and nothing is stored.
            Case 13
                Try
                    POSUCH_OZ = CStr(OZANZ.ActiveRow.Cells("OZ__").Value)
                Catch ex As Exception
                    Exit Select
                End Try

            ' Space toggles MARK and leaves edit mode so the change is committed. Setting Handled
            ' keeps the grid from also processing the space.
            Case 32
                If OZANZ.ActiveRow.Cells("MARK").Value = True Then
                    OZANZ.ActiveRow.Cells("MARK").Value = False
                Else
                    OZANZ.ActiveRow.Cells("MARK").Value = True
                End If
                OZANZ.PerformAction(UltraGridAction.ExitEditMode, False, False)
                e.Handled = True

            Case Else
        End Select

    End Sub

    Private Sub OZANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As RowScrollRegionEventArgs) Handles OZANZ.AfterRowRegionScroll
        ' A scroll arms KeineEvents so the next ClickCell or DoubleClick is ignored once and the
        ' flag is reset.
        KeineEvents = True
    End Sub

    Private Sub OZANZ_ClickCell(sender As Object, e As ClickCellEventArgs) Handles OZANZ.ClickCell

        Dim lstr As String

        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If

        Try
            lstr = CStr(OZANZ.ActiveRow.Cells("KURZ").Value)
            ' Line breaks are replaced so the short text fits on one status bar line.
            lstr = lstr.Replace(vbCrLf, " ")
            iBS_SetStatusText(lstr)
        Catch ex As Exception
            Dim myST As New System.Diagnostics.StackTrace()
            Dim myFehler As New Fehlermeldung(myST, ex)
            Exit Sub
        Finally
        End Try
        ' LANG and KURZ both end up holding the active row's KURZ value.
        LANG.Value = ""

        Try
            If LANG.Value = "" Then
                LANG.Value = OZANZ.ActiveRow.Cells("KURZ").Value
                KURZ.Value = OZANZ.ActiveRow.Cells("KURZ").Value
            End If

        Catch ex As Exception

            LANG.Value = ""

        End Try
        LANG.Value = OZANZ.ActiveRow.Cells("KURZ").Value


        Try

            ' Toggles the mark and keeps the row's selection and colour in step: Aqua while
            ' marked, POANZ_FARBE_H1 when unmarked.
            If OZANZ.ActiveRow.Cells("MARK").Value = True Then

                OZANZ.ActiveRow.Cells("MARK").Value = False
                OZANZ.ActiveRow.Selected = False
                OZANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1


            Else

                OZANZ.ActiveRow.Cells("MARK").Value = True
                OZANZ.ActiveRow.Selected = True
                OZANZ.ActiveRow.Appearance.BackColor = Color.Aqua
            End If


        Catch ex As Exception

        End Try


    End Sub

    Private Sub OZANZ_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles OZANZ.DoubleClick
        If KeineEvents Then
            KeineEvents = False
            Exit Sub
        End If

        Try
            ' POSUCH_OZ is set before the owner is notified or the form closes.
            POSUCH_OZ = CStr(OZANZ.ActiveRow.Cells("OZ__").Value)
        Catch ex As Exception
            Exit Sub
        End Try
        If Not Me.Modal Then

            ' Which owner type is called depends on whether "215", "220" or "310" appears in the
            ' owner's title. A failed cast or call is ignored, and the form is still minimized so
            ' it stays available for another search.
            If Owner.Text.IndexOf("215") >= 0 Then
                Try
                    CType(Me.Owner, KABTK215).L_POSUCH_ANZ()
                Catch ex As Exception
                End Try
            Else
                If Owner.Text.IndexOf("220") >= 0 Then
                    Try
                        CType(Me.Owner, KABEN220).L_POSUCH_ANZ()
                    Catch ex As Exception
                    End Try
                Else
                    If Owner.Text.IndexOf("310") >= 0 Then
                        Try
                            CType(Me.Owner, KABME310).L_POSUCH_ANZ()
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
            Me.WindowState = FormWindowState.Minimized

        Else
            ' As a modal dialog the form just closes, leaving the chosen value in POSUCH_OZ.
            Me.Close()
        End If

    End Sub

    Private Sub OZANZ_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles OZANZ.MouseClick
    End Sub

End Class
