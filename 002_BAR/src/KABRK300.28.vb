' Fills the form's grids from the database. L_HOLE_OZ looks up one position in KABPOS, writes it
' into the active RDANZ row and moves input to that row's MEN cell. L_EIN_MA loads a material
' catalog from KASMAT into MAANZ, or passes the GE catalog to L_EIN_GE. The MAANZ handlers send
' the active row's OZ to L_HOLE_MA and show a message when DollarStatus comes back negative.
' MAANZ_InitializeLayout expects the OZ, BZ, ME and EK columns that L_EIN_MA builds. The methods
' share dtKABPOS, dtKASMAT, dvKASMAT, DollarStatus, ASKText and the G_ variables.
Option Strict Off
Option Explicit On
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports combit.ListLabel27
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''''''''''''''''''
    ' Lokale Methoden
    ''''''''''''''''''


#Region "Lokale Methoden"

    ''' <summary>
    ''' Only the first matching KABPOS row is used, filtered by firm BAR_Global.PR_FIRMA, project
    ''' PROJEKT.value and the given OZ. On no match a message is shown and the method returns
    ''' without touching RDANZ.
    ''' </summary>
    Private Sub L_HOLE_OZ(ByRef OZ As String)

        BAR_Global.ASKText = ""
        Dim cmdDB As New Odbc.OdbcCommand

        Try

            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.Parameters.Clear()

            ' ODBC binds the ? placeholders by position, so the three Parameters.Add calls must
            ' stay in the order FIRMA, PROJEKT, OZ; their names do not matter.
            cmdDB.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT.value
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ

            cmdDB.CommandType = CommandType.Text

            daKABPOS.SelectCommand = cmdDB
            ' A new table per call keeps columns and rows from an earlier fill out of this result.
            dtKABPOS = New DataTable
            dtKABPOS.Clear()
            daKABPOS.Fill(dtKABPOS)

            ' The ASK dialog gets one text line (T0) and one button (B0 = OK). All other text and
            ' button slots are set to empty strings. DollarStatus is reset to 0 before
            ' BAR_Subs.ASK is called.
            If dtKABPOS.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Die Position '" & OZ & "' ist nicht vorhanden!")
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
                Return
            End If

            Try
                ' Text and unit are trimmed through iBSStr before they go into the active row, so
                ' RDANZ must have an active row when this runs.
                RDANZ.ActiveRow.Cells("BEZ").Value = iBSStr(dtKABPOS.Rows(0).Item("TEXT")).trim
                RDANZ.ActiveRow.Cells("ME_").Value = iBSStr(dtKABPOS.Rows(0).Item("DIM")).trim

                ' ANR is cleared first, so if the split below throws, ANR is left empty instead of
                ' holding the previous position's value.
                RDANZ.ActiveRow.Cells("ANR").Value = ""
                ' The format gives group separators, at least one integer digit and two decimals.
                ' For example, 1234.5 becomes "1,234.50" and 0 becomes "0.00", with separators
                ' taken from the current culture.
                RDANZ.ActiveRow.Cells("FAK").Value = iBSDec(dtKABPOS.Rows(0).Item("EP_FAK")).ToString("###,###,##0.00")

                ' PRO is written only while tsm_PROZ is checked; otherwise it keeps whatever value
                ' the row already had.
                If tsm_PROZ.Checked Then
                    RDANZ.ActiveRow.Cells("PRO").Value = iBSDec(dtKABPOS.Rows(0).Item("PROZENT")).ToString("###,###,##0.00")
                End If

                ' The OZ passed in comes from the database row, not from the parameter. The G_
                ' values read back afterwards (G_DROZ and G_ST5 to G_IND) are copied into ANR and
                ' the ST/POS/IND cells.
                KAS113.KAS113_LSHIFT(dtKABPOS.Rows(0).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                RDANZ.ActiveRow.Cells("ANR").Value = G_DROZ
                RDANZ.ActiveRow.Cells("ST5").Value = G_ST5
                RDANZ.ActiveRow.Cells("ST4").Value = G_ST4
                RDANZ.ActiveRow.Cells("ST3").Value = G_ST3
                RDANZ.ActiveRow.Cells("ST2").Value = G_ST2
                RDANZ.ActiveRow.Cells("ST1").Value = G_ST1
                RDANZ.ActiveRow.Cells("POS").Value = G_POS
                RDANZ.ActiveRow.Cells("IND").Value = G_IND


            Catch ex As Exception
                ' An error while filling the row is reported and the method returns, so the focus
                ' change at the end is skipped.
                Dim MyErr As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Return
            End Try

        Catch ex As Exception
            Dim MyErr As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        Finally
            ' The command is disposed on every path, including the early Return when nothing is
            ' found.
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        ' This is reached only when the row was filled without error; input then continues in the
        ' MEN cell of the same row in edit mode.
        RDANZ.Focus()
        RDANZ.ActiveRow.Cells("MEN").Activated = True
        Me.RDANZ.PerformAction(UltraGridAction.EnterEditMode)

    End Sub

    ''' <summary>
    ''' A GE catalog is diverted to L_EIN_GE before any status text is set. An empty KATALOG shows
    ''' the status text but loads nothing and leaves MAANZ as it was.
    ''' </summary>
    Private Sub L_EIN_MA()

        If KATALOG.Value = "GE" Then
            L_EIN_GE()
            Return
        End If

        iBS_SetStatusText("Einlesen Material aktiv...")
        Me.Refresh()

        If KATALOG.Value = "" Then
            Exit Sub
        End If

        Dim cmdDB As New Odbc.OdbcCommand
        cmdDB.Parameters.Clear()

        Try

            cmdDB.Connection = cnnPGMKAIBS
            ' NUMMER is compared as characters, so "0" and "" are excluded while "00001" is
            ' included because it sorts after "0". The rows come back ordered by NUMMER.
            cmdDB.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND KATALOG = ? AND NUMMER > ? ORDER BY NUMMER"

            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.MA_FIRMA
            cmdDB.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = KATALOG.Value
            cmdDB.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
            cmdDB.CommandType = CommandType.Text

            daKASMAT.SelectCommand = cmdDB
            dtKASMAT = New DataTable
            dtKASMAT.Clear()
            daKASMAT.Fill(dtKASMAT)

            ' For an empty catalog, the message is shown and the lookup grid MAANZ is hidden
            ' instead of showing no rows.
            If dtKASMAT.Rows.Count = 0 Then
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Kein Material im Katalog '" & KATALOG.Value & "' vorhanden!")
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
                PutItemID(ASKText, "BI", "!")
                DollarStatus = 0
                BAR_Subs.ASK()
                MAANZ.Hide()
                Return
            End If

            ' The row count is passed to L_PB_ANZ before the loop steps UPB once per row;
            ' L_PB_ANZ("AUS", 0) follows the loop.
            L_PB_ANZ("EIN", dtKASMAT.Rows.Count)

            ' These columns are added after Fill, so they start empty on every row and are set in
            ' the loop. ME is not added because it already comes from the query.
            dtKASMAT.Columns.Add("OZ", GetType(String))
            dtKASMAT.Columns.Add("BZ", GetType(String))
            dtKASMAT.Columns.Add("EK", GetType(String))
            dtKASMAT.Columns.Add("ALL", GetType(String))

            Dim reccount As Integer = 0

            iBS_SetStatusText("Einlesen Material [" & dtKASMAT.Rows.Count & "] aktiv...")
            Me.Refresh()

            For i = 0 To dtKASMAT.Rows.Count - 1

                UPB.PerformStep()

                Dim row = dtKASMAT.Rows(i)
                Dim SUMME_ANZ As Integer = dtKASMAT.Rows.Count

                row.Item("OZ") = iBSStr(dtKASMAT.Rows(i).Item("NUMMER")).trim
                row.Item("BZ") = iBSStr(dtKASMAT.Rows(i).Item("KBEZ")).trim
                row.Item("ME") = iBSStr(dtKASMAT.Rows(i).Item("ME")).trim

                ' A price of 0 is shown as a blank cell instead of "0.00".
                row.Item("EK") = iBSDec(dtKASMAT.Rows(i).Item("KPREIS")).ToString("###,###,##0.00")
                If iBSDec(dtKASMAT.Rows(i).Item("KPREIS")) = 0 Then
                    row.Item("EK") = ""
                End If

                ' ALL joins the untrimmed NUMMER and KBEZ values; for example, "100" and "Kabel"
                ' give "100Kabel". MAANZ_InitializeLayout hides this column.
                row.Item("ALL") = row.Item("NUMMER") & row.Item("KBEZ")

            Next

            L_PB_ANZ("AUS", 0)

            ' An empty RowFilter shows every row. Binding the view to MAANZ raises
            ' MAANZ_InitializeLayout, which sets up the columns.
            dvKASMAT = New DataView(dtKASMAT)
            dvKASMAT.RowFilter = ""

            MAANZ.DataSource = dvKASMAT

        Catch ex As Exception
            Dim MyErr As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

    End Sub

#End Region

    ''''''''''''''''
    ' Grid-Routinen
    ''''''''''''''''


#Region "Grid-Routinen"


    ''' <summary>
    ''' Sets nichts_machen after scrolling; nothing in this file resets it to False.
    ''' </summary>
    Private Sub MAANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles MAANZ.AfterRowRegionScroll
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' A double-click expands the active row. Looking up an article happens through ClickCell or
    ''' Enter.
    ''' </summary>
    Private Sub MAANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MAANZ.MouseDoubleClick
        Me.MAANZ.PerformAction(UltraGridAction.ExpandRow)
    End Sub

    ''' <summary>
    ''' Sets nichts_machen after a row expands, just as after scrolling.
    ''' </summary>
    Private Sub MAANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowExpanded
        nichts_machen = True
    End Sub

    ''' <summary>
    ''' Sets nichts_machen after a row collapses, just as after scrolling.
    ''' </summary>
    Private Sub MAANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MAANZ.AfterRowCollapsed
        nichts_machen = True
    End Sub


    ''' <summary>
    ''' CellClickAction is RowSelect, so the OZ of the active row is looked up. L_HOLE_MA signals a
    ''' missing article with a negative DollarStatus, which is reset to 0 before the message. The
    ''' empty Catch swallows any error, including an active row of Nothing.
    ''' </summary>
    Private Sub MAANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles MAANZ.ClickCell
        Dim l_oz As String = ""

        Try
            l_oz = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).trim
            L_HOLE_MA(l_oz)

            If DollarStatus < 0 Then
                BAR_Global.ASKText = ""
                PutItemID(ASKText, "T0", "Der Artikel '" & l_oz & "' im Katalog '" & KATALOG.Value & "' ist nicht vorhanden!")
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
                PutItemID(ASKText, "BI", "E")
                DollarStatus = 0
                BAR_Subs.ASK()
            End If
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' KeyValue holds Windows key codes: 38/40 up/down, 39/37 right/left, 34/33 page down/up, 13
    ''' Enter, 35 End and 36 Home. Handled keys set e.Handled so the grid does not also act on them.
    ''' </summary>
    Private Sub MAANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MAANZ.KeyDown

        Select Case e.KeyValue
            Case 38
                MAANZ.PerformAction(UltraGridAction.AboveRow)
                e.Handled = True
                Exit Sub

            Case 40
                MAANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
                Exit Sub

            Case 39 ' nach rechts
                MAANZ.PerformAction(UltraGridAction.ExpandRow)
                e.Handled = True
                Exit Sub

            Case 37 ' nach links
                MAANZ.PerformAction(UltraGridAction.CollapseRow)
                e.Handled = True
                Exit Sub

            Case 34 ' Bild unten
                MAANZ.PerformAction(UltraGridAction.PageDownCell)
                e.Handled = True
                Exit Sub

            Case 33 ' Bild oben
                MAANZ.PerformAction(UltraGridAction.PageUpCell)
                e.Handled = True
                Exit Sub
            Case 13
                Dim l_oz As String = ""

                ' Enter runs the same lookup as ClickCell but outside a Try and without setting
                ' e.Handled.
                l_oz = iBSStr(MAANZ.ActiveRow.Cells("OZ").Value).trim
                L_HOLE_MA(l_oz)

                If DollarStatus < 0 Then
                    BAR_Global.ASKText = ""
                    PutItemID(ASKText, "T0", "Der Artikel '" & l_oz & "' im Katalog '" & KATALOG.Value & "' ist nicht vorhanden!")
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
                    PutItemID(ASKText, "BI", "E")
                    DollarStatus = 0
                    BAR_Subs.ASK()
                End If


            ' End and Home do nothing here; because e.Handled stays False, the grid's own handling
            ' of them still runs.
            Case 35
            Case 36

        End Select

    End Sub

    ''' <summary>
    ''' Puts every column of band 0 into group T1 on one level and makes them activate-only. Only
    ''' OZ, BZ, ME and EK are shown, in that order. It then colors the active row in every band,
    ''' applies a saved layout if enabled and translates the grid last.
    ''' </summary>
    Private Sub MAANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MAANZ.InitializeLayout
        Dim l_i As Integer
        Try

            With e.Layout.Bands(0)

                ' One level and one hidden group header keep all columns in a single line.
                .LevelCount = 1
                .Groups.Clear()
                .ClearGroupByColumns()
                .GroupHeadersVisible = False

                .Groups.Add("T1")

            End With

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.None
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver

            ' Together with RowSelect, at most one row can be selected at a time.
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnCellActivate

            MAANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            MAANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue

            ' Row height comes from maanz_zh instead of the grid default.
            MAANZ.DisplayLayout.Override.DefaultRowHeight = maanz_zh

            With e.Layout.Bands(0)

                Dim ug_col As UltraGridColumn

                For Each ug_col In .Columns

                    ug_col.CellActivation = Activation.ActivateOnly
                    ug_col.Group = .Groups("T1")

                    Select Case ug_col.Key.ToLower

                        Case "oz"

                            ug_col.Header.Caption = "Nummer"

                            ' With AutoFitStyle.ResizeAllColumns the widths 50/190/30/50 act as
                            ' proportions and are scaled to the grid's width.
                            ug_col.Width = 50
                            ug_col.Header.Appearance.TextHAlign = HAlign.Left
                            ug_col.Header.Appearance.BackColor = HeaderFarbe
                            ug_col.CellAppearance.TextHAlign = HAlign.Left
                            ug_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            ug_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False

                        Case "bz"
                            ug_col.Header.Caption = "Bezeichnung"

                            ug_col.Width = 190
                            ug_col.Header.Appearance.TextHAlign = HAlign.Left
                            ug_col.Header.Appearance.BackColor = HeaderFarbe
                            ug_col.CellAppearance.TextHAlign = HAlign.Left
                            ug_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            ug_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ug_col.Level = 0
                            ug_col.Level = 0

                        Case "me"

                            ug_col.Header.Caption = "ME"

                            ug_col.Width = 30
                            ug_col.Header.Appearance.TextHAlign = HAlign.Left
                            ug_col.Header.Appearance.BackColor = HeaderFarbe
                            ug_col.CellAppearance.TextHAlign = HAlign.Left
                            ug_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            ug_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ug_col.Level = 0
                            ug_col.Level = 0

                        Case "ek"

                            ' The price caption is followed by Kürzel_WE.
                            ug_col.Header.Caption = "Preis " & Kürzel_WE

                            ug_col.Width = 50
                            ug_col.Header.Appearance.TextHAlign = HAlign.Right
                            ug_col.Header.Appearance.BackColor = HeaderFarbe
                            ug_col.CellAppearance.TextHAlign = HAlign.Right
                            ug_col.CellAppearance.ForeColor = OZANZ_FARBE_V
                            ug_col.CellAppearance.BackColor = OZANZ_FARBE_H
                            ug_col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            ug_col.Level = 0

                        Case Else

                            ug_col.Hidden = True

                    End Select

                Next

                ' l_i gives positions 0 to 3 for OZ, BZ, ME and EK. If any of these keys is
                ' missing, the lookup throws, and the Catch below ends the method.
                l_i = 0
                e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = l_i
                l_i = l_i + 1
                e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = l_i
                l_i = l_i + 1
                e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = l_i
                l_i = l_i + 1
                e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = l_i
                l_i = l_i + 1

            End With

        Catch ex As Exception
            ' On error the method returns, so active-row colors, layout loading and translation
            ' are all skipped.
            Dim MyErr As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try

        Try

            Dim ugb As UltraGridBand
            Dim ugo As UltraGridOverride

            ' The active-row colors are set on every band's override, not only on band 0 as above.
            For Each ugb In MAANZ.DisplayLayout.Bands

                ugo = ugb.Override
                ugo.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                ugo.ActiveRowAppearance.BackColor = AKT_ZEILE_H

            Next

        Catch ex As Exception
            Dim MyErr As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return
        End Try

        ' The saved layout is loaded after the code defaults so its settings replace them.
        If MAANZ.iBSLayoutVerwalten = True Then
            MAANZ.iBSLayoutLaden()
        End If

        iBSTranslateGrid(MAANZ)
    End Sub


#End Region


End Class
