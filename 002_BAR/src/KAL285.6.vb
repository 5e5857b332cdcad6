' Loads the current project's trades into the GWANZ grid, which has a print checkbox column, and
' loads the project header with its linked address names. L_HOLE_PG fills dtKABGOZ, copies it into
' a three-column table (DRU, GNR, BEZ) and binds that table to GWANZ; the grid's InitializeLayout
' handler then styles those three columns by key. The checkbox can be toggled per row by a cell
' click or the space key, or for all rows by the B_GW button, whose "+"/"-" caption holds the bulk
' state. L_HOLE_PR reads the KABPRO project row, sets the window title and the G_OZ* digit counts,
' then calls L_LESE_AD for each positive address ident, or L_LESE_FI when the bidder ident is 0.
' DollarStatus is the shared result flag that callers read after L_HOLE_PG and L_LESE_AD.
Imports iBSWindowsControls2
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Excel
Imports System.Data
Imports System.Data.Odbc
Imports GL

Partial Public Class KAL285
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds the trade list for project PROJEKT_NR and binds it to GWANZ, also setting
    ''' GEWERK_NR/GEWERK_BZ to a default trade; on no trades it shows an information dialog and
    ''' clears the grid instead.
    ''' </summary>
    Private Sub L_HOLE_PG()

        ' DollarStatus stays 0 on success; -1 marks an empty trade list, a failed query or a failed binding.
        DollarStatus = 0

        Dim dtGEWERKE As New DataTable
        Dim cmdGEWERKE As New OdbcCommand

        cmdGEWERKE.Parameters.Clear()

        Dim CMD As New OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS
            ' DISTINCT lists each trade once, however many KABGOZ rows reference it, and ORDER BY
            ' GEWERK makes the first row the lowest trade number, which the preselection below
            ' relies on.
            CMD.CommandText = "SELECT DISTINCT KABGOZ.GEWERK,KASGEW.BEZ1 " &
                "FROM KABGOZ,KASGEW WHERE KABGOZ.FIRMA = ? AND KASGEW.FIRMA = ? " &
                "AND KABGOZ.PROJEKT = ? " &
                "AND KABGOZ.SUB = ?  AND KASGEW.TYP = ? " &
                "AND KASGEW.NUMMER = KABGOZ.GEWERK " &
                "ORDER BY KABGOZ.GEWERK"

            ' ODBC binds "?" placeholders by position, not by name, so these two FIRMA parameters
            ' must stay in this order: PR_FIRMA filters KABGOZ and GW_FIRMA filters KASGEW.
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = GW_FIRMA

            CMD.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CMD.Parameters.Add("SUB", OdbcType.Int).Value = 0
            CMD.Parameters.Add("TYP", OdbcType.Char).Value = "P"

            CMD.CommandType = CommandType.Text

            daKABGOZ.SelectCommand = CMD

            ' Dataset leeren
            dtKABGOZ = New DataTable()

            'Daten füllen
            daKABGOZ.Fill(dtKABGOZ)

            ' The dialog text is passed to BAR_Subs.ASK as keyed items in ASKText: T0 carries the
            ' message, T1–T5 and B1–B5 are blanked, B0 is the only button and BI is set to "I".
            ' DollarStatus is set to -1 only after ASK returns, so the caller sees the empty
            ' result.
            If dtKABGOZ.Rows.Count = 0 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "Für dieses Projekt sind noch keine Gewerke definiert worden!" _
                                                      & vbCrLf _
                                                      & vbCrLf _
                                                      & "Wählen Sie jetzt ein Stammgewerk aus und markieren Sie " & _
                                                          "die zugehörigen Positionen.")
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

                BAR_Subs.ASK()

                GWANZ.DataSource = Nothing
                DollarStatus = -1
                Exit Sub

            End If

            ' The column keys DRU, GNR and BEZ must match the keys used in GWANZ_InitializeLayout
            ' and in the click, key and button handlers.
            dtGEWERKE.Columns.Add("DRU", GetType(Boolean))
            dtGEWERKE.Columns.Add("GNR", GetType(String))
            dtGEWERKE.Columns.Add("BEZ", GetType(String))

            Dim DRUSEL As Boolean = False
            ' Every row is added unchecked, so the button starts at "+", meaning its next click
            ' checks all rows.
            B_GW.Text = "+"

            Dim GNR As String = ""
            Dim BEZ1 As String = ""

            For Each Row As DataRow In dtKABGOZ.Rows

                ' iBSStr(...).Trim strips the padding of fixed-width columns, so GNR compares
                ' equal to a trimmed GEWERK_NR below.
                GNR = iBSStr(Row("GEWERK")).Trim
                BEZ1 = iBSStr(Row("BEZ1")).Trim
                dtGEWERKE.Rows.Add(DRUSEL, GNR, BEZ1)

                ' vorbelegung mit erstem Gewerk
                If GEWERK_NR = "" Then
                    GEWERK_NR = GNR
                    GEWERK_BZ = BEZ1
                ElseIf GEWERK_NR = GNR Then
                    GEWERK_BZ = BEZ1
                End If

            Next

        Catch ex As Exception

            ' Fehlermeldung reports the exception; the Finally block still disposes CMD because
            ' Finally runs on Exit Sub inside Try.
            Dim MER As New Fehlermeldung(New StackTrace, ex)
            DollarStatus = -1
            Exit Sub

        Finally

            If CMD IsNot Nothing Then CMD.Dispose()
            If cmdGEWERKE IsNot Nothing Then cmdGEWERKE.Dispose()

        End Try

        Try

            ' Binding is guarded separately so a failure here only sets DollarStatus to -1 without
            ' a report; assigning the DataSource is what raises GWANZ.InitializeLayout.
            GWANZ.DataSource = dtGEWERKE

        Catch ex As Exception
            DollarStatus = -1
            Exit Sub
        End Try

        GWANZ.Show()

    End Sub

    ''' <summary>
    ''' The caption is the state: on "+" every row's DRU becomes True and the caption turns "-", on
    ''' "-" every row becomes False and it turns "+". Unlike a cell click, this changes neither row
    ''' selection nor back colour.
    ''' </summary>
    Private Sub B_GW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_GW.Click

        For Each Row As UltraGridRow In GWANZ.Rows
            If B_GW.Text = "+" Then
                Row.Cells("DRU").Value = True
            Else
                Row.Cells("DRU").Value = False
            End If
        Next

        If B_GW.Text = "+" Then
            B_GW.Text = "-"
        Else
            B_GW.Text = "+"
        End If

    End Sub

    Private Sub GWANZ_AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs) Handles GWANZ.AfterRowActivate

        ' Refresh forces the status text to paint at once instead of waiting for the next idle
        ' repaint.
        MyBase.iBS_SetStatusText("Mit den Pfeiltasten das gewünschte Gewerk auswählen, dann mit der Leertaste markieren.")
        Me.Refresh()

    End Sub

    Private Sub GWANZ_ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs) Handles GWANZ.ClickCell

        ' StartMerker suppresses toggling while the form is still starting up.
        If StartMerker Then Exit Sub
        If GWANZ.ActiveRow Is Nothing Then Exit Sub

        ' Beside the checkbox, the row's selection and back colour follow its state: checked rows
        ' are selected and Aqua, unchecked ones return to POANZ_FARBE_H1.
        If GWANZ.ActiveRow.Cells("DRU").Value = True Then
            GWANZ.ActiveRow.Cells("DRU").Value = False
            GWANZ.ActiveRow.Selected = False
            GWANZ.ActiveRow.Appearance.BackColor = POANZ_FARBE_H1
        Else
            GWANZ.ActiveRow.Cells("DRU").Value = True
            GWANZ.ActiveRow.Selected = True
            GWANZ.ActiveRow.Appearance.BackColor = Color.Aqua
        End If

    End Sub

    Private Sub GWANZ_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GWANZ.KeyDown

        ' KeyValue holds Windows key codes: 13 is Enter, 32 is Space, 35 is End; case 35 takes no
        ' action here.
        Select Case e.KeyValue
            Case 13
                ' Enter moves to the cell below, so the user can step down the list.
                GWANZ.PerformAction(UltraGridAction.BelowCell, True, True)
            Case 35
            Case 32
                ' Space only flips DRU, without the colour change of a click, then moves focus to
                ' H_DATUM; Handled stops the grid from also acting on the space.
                If GWANZ.ActiveRow Is Nothing Then Exit Sub
                If GWANZ.ActiveRow.Cells("DRU").Value = True Then
                    GWANZ.ActiveRow.Cells("DRU").Value = False
                Else
                    GWANZ.ActiveRow.Cells("DRU").Value = True
                End If
                H_DATUM.Focus()
                e.Handled = True
        End Select

    End Sub

    Private Sub GWANZ_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles GWANZ.InitializeLayout

        ' With zebra colouring on, iBSuGrid_InitFarben colours the rows; otherwise solid borders
        ' and middle alignment are set, and the column cases below add fixed colours under the
        ' same flag.
        If ZEBRA_EIN Then
            BAR_Subs.iBSuGrid_InitFarben(GWANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            GWANZ.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
            GWANZ.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
        End If

        MyBase.iBS_SetStatusText("Aufbereiten Projektgewerkeanzeige...")
        Me.Refresh()

        Try

            Dim Band As UltraGridBand = e.Layout.Bands(0)

            ' One level and one hidden group "T1"; every column is put into T1 at level 0 below,
            ' so all columns sit on one line.
            Band.LevelCount = 1
            Band.Groups.Clear()
            Band.GroupHeadersVisible = False
            Band.Groups.Add("T1")
            Band.Override.HeaderClickAction = HeaderClickAction.SortSingle

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            e.Layout.Override.RowSelectors = DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorStyle = HeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1000
            e.Layout.Override.ShowInkButton = ShowInkButton.Never
            e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
            e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
            e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
            e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
            e.Layout.Override.CellClickAction = CellClickAction.CellSelect

            GWANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            GWANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            GWANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            GWANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            GWANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
            GWANZ.DisplayLayout.Override.DefaultRowHeight = 25

            Band.Columns("DRU").Style = ColumnStyle.CheckBox
            Band.Columns("DRU").Group = Band.Groups("T1")
            Band.Columns("DRU").Level = 0

            For Each Col As UltraGridColumn In Band.Columns

                ' Every column is first made read-only; the "dru" case then overrides this with
                ' AllowEdit, so the checkbox stays the only editable cell.
                Col.CellActivation = Activation.NoEdit
                Col.Group = Band.Groups("T1")

                ' Keys are compared in lower case, so "DRU" matches "dru"; any other column in the
                ' source is hidden.
                Select Case Col.Key.ToLower

                    Case "dru"
                        Col.Header.Caption = ""
                        Col.Header.Appearance.Image = My.Resources.print_32
                        Col.Header.Appearance.ImageHAlign = HAlign.Center
                        Col.Header.ToolTipText = "Aktiviert: Dieses Gewerk wird gedruckt."
                        Col.Header.Appearance.TextHAlign = HAlign.Center
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.FontData.Bold = DefaultableBoolean.True
                        Col.Width = 20
                        Col.CellActivation = Activation.AllowEdit
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = TLANZ_FARBE_V
                            Col.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0
                        Col.TabStop = True

                    Case "gnr"
                        Col.Header.Caption = "Nummer"
                        Col.Width = 70
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = POANZ_FARBE_V1
                            Col.CellAppearance.BackColor = POANZ_FARBE_H1
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case "bez"
                        Col.Header.Caption = "Gewerke"
                        Col.Width = 200
                        Col.Header.Appearance.TextHAlign = HAlign.Left
                        Col.Header.ToolTipText = "Zur Änderung: Rechtsklick"
                        Col.Header.Appearance.BackColor = HeaderFarbe
                        Col.CellAppearance.TextHAlign = HAlign.Left
                        If Not ZEBRA_EIN Then
                            Col.CellAppearance.ForeColor = POANZ_FARBE_V1
                            Col.CellAppearance.BackColor = POANZ_FARBE_H1
                        End If
                        Col.AllowRowFiltering = DefaultableBoolean.False
                        Col.Level = 0

                    Case Else
                        Col.Hidden = True

                End Select

            Next

            ' Fixes the left-to-right order checkbox, number, description, whatever the column
            ' order of the bound table.
            Dim Pos As Integer = 0
            e.Layout.Bands(0).Columns("DRU").Header.VisiblePosition = Pos
            Pos += 1
            e.Layout.Bands(0).Columns("GNR").Header.VisiblePosition = Pos
            Pos += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = Pos
            Pos += 1

        Catch ex As Exception

            Dim MER As New Fehlermeldung(New StackTrace, ex)
            Exit Sub

        End Try

        Try

            ' Kept in its own Try so that a failure in the active-row colours is reported without
            ' undoing the layout already applied; both Catch branches exit before the status text
            ' is cleared.
            For Each GridBand As UltraGridBand In GWANZ.DisplayLayout.Bands
                With GridBand.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H
                End With
            Next

        Catch ex As Exception

            Dim MER As New Fehlermeldung(New StackTrace, ex)
            Exit Sub

        End Try

        ' Translation runs last, after captions and tooltips are set, so it sees the final header
        ' texts.
        iBSTranslate.iBSTranslateGrid(GWANZ)
        MyBase.iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Reads the project row for PR_FIRMA/PROJEKT_NR, sets the window title and OZ digit counts,
    ''' then resolves the address names. On a missing project or an error it calls L_ENDE and stops.
    ''' </summary>
    Private Sub L_HOLE_PR()

        Dim commandPR As New OdbcCommand

        Try

            commandPR.Connection = cnnPGMKAIBS
            commandPR.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"

            commandPR.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            commandPR.Parameters.Add("NUMMER", OdbcType.Char).Value = PROJEKT_NR

            commandPR.CommandType = CommandType.Text

            daKABPRO.SelectCommand = commandPR

            'Daten füllen
            daKABPRO.Fill(dtKABPRO)

            ' The message takes the project number from the first row of dtKAUSER, not from
            ' PROJEKT_NR; BI is "F" here, against "I" in L_HOLE_PG.
            If dtKABPRO.Rows.Count = 0 Then

                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(dtKAUSER.Rows(0).Item("PROJEKT")) & " nicht gefunden!")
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

                BAR_Subs.ASK()
                L_ENDE()
                Exit Sub

            End If

            Dim PR_NUMMER As String = iBSStr(dtKABPRO.Rows(0).Item("NUMMER")).Trim

            Dim PR_KUBEZ1 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            Dim PR_KUBEZ2 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            Dim PR_KUBEZ3 As String = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            ' With Me_Text "Kalkulation", number "100" and KUBEZ1 "Hall", the title becomes
            ' "Kalkulation [100 / Hall]".
            Me.Text = Me_Text & " [" & PR_NUMMER & " / " & PR_KUBEZ1 & "]"

            ' OZ-Struktur/-stellen einlesen
            G_OZST5 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S5_STELLEN"))
            ' iBSInt converts each digit-count column to an integer for the G_OZ* fields.
            G_OZST4 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0).Item("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0).Item("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0).Item("OZ_IX_STELLEN"))

        Catch ex As Exception

            ' After the report, L_ENDE is called, so an error ends the form the same way a missing
            ' project does.
            Dim MER As New Fehlermeldung(New StackTrace, ex)
            L_ENDE()
            Exit Sub

        Finally

            If commandPR IsNot Nothing Then commandPR.Dispose()

        End Try

        Dim BI_ANREDE As String = ""
        Dim BIETER_NAME1 As String = ""
        Dim BI_NAME2 As String = ""

        'Bieter
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) > 0 Then
            ' Each positive ident is looked up with its own kind code: BIETER as "BI", BAUHERR1 as
            ' "BH", BAUHERR2 as "PL"; a zero or negative ident skips the lookup and leaves that
            ' name as it was.
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BIETER")), "BI")
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) > 0 Then
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")), "BH")
        End If
        If iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")) > 0 Then
            L_LESE_AD(iBSInt(dtKABPRO.Rows(0).Item("BAUHERR2")), "PL")
        End If

        ' Only a bidder ident of exactly 0 triggers L_LESE_FI; a negative one calls neither
        ' routine.
        If iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
            L_LESE_FI()
        End If


    End Sub

    ''' <summary>
    ''' Reads the GLADRES row with IDENT = _ident over cnnPGMDBIBS, a different connection from the
    ''' project queries, and stores its trimmed NAME1 in the field chosen by _art. No row sets
    ''' DollarStatus to -1 and assigns no name.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer,
                          ByVal _art As String)

        DollarStatus = 0

        Dim cmdGLADRES As New OdbcCommand
        Dim GLADRESName1 As String

        Try

            cmdGLADRES.Parameters.Clear()

            cmdGLADRES.Connection = cnnPGMDBIBS
            cmdGLADRES.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"

            cmdGLADRES.Parameters.Add("IDENT", OdbcType.Int).Value = _ident

            cmdGLADRES.CommandType = CommandType.Text

            daGLADRES.SelectCommand = cmdGLADRES

            ' Dataset leeren
            dtGLADRES = New DataTable()

            'Daten füllen
            daGLADRES.Fill(dtGLADRES)

            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception

            Dim MER As New Fehlermeldung(New StackTrace, ex)
            ' On an exception the report is shown and no name field is changed.
            Exit Sub

        Finally

            If cmdGLADRES IsNot Nothing Then cmdGLADRES.Dispose()

        End Try

        ' Reached only when the query returned at least one row, so Rows(0) exists here.
        GLADRESName1 = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim

        ' "BI", "BH", "PL" and "XX" each select one name field; any other kind code reads the
        ' address but stores nothing.
        If _art = "BI" Then
            bi_name1 = GLADRESName1
        ElseIf _art = "BH" Then
            bh_name1 = GLADRESName1
        ElseIf _art = "PL" Then
            pl_name1 = GLADRESName1
        ElseIf _art = "XX" Then
            xx_name1 = GLADRESName1
        End If


    End Sub

End Class
