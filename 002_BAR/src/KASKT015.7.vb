' Lists the catalogs stored in KASKAT for firm KT_FIRMA in the KTANZ grid, with a record count for
' some catalog types, and reacts as the user moves through that grid. L_HOLE_KT reads either every
' catalog or those matching the search field SUEIN, fills the display table dtKAT and binds it to
' KTANZ. KTANZ_InitializeLayout then shapes the grid's columns. Activating a row at level ebene 1
' copies its number to H_NUMMER and calls L_ANZ. The grid handlers do nothing while StartMerker is
' set, and the UNE2DB helpers copy a numeric editor's value into a DataRow field.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports GL

Partial Class KASKT015
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablen-Deklaration"

#End Region

#Region "Proceduren"
    ''' <summary>
    ''' Writes the editor value as Double only when it is present, non-blank and non-zero. Otherwise
    ''' it writes DBNull when ue_DBNull is True, else ue_Wert. An entered 0 therefore ends up as
    ''' DBNull or ue_Wert, never as the editor's own value. ue_UNE is passed ByRef but is only read.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' The non-zero test uses CDbl but the stored value uses CInt, so a fraction passes the test
    ''' and is then rounded. For example, 0.4 passes because 0.4 &lt;&gt; 0, and CInt(0.4) stores 0.
    ''' Likewise 2.5 stores 2, because CInt rounds half to even. The fallback is the same as in
    ''' UNE2DBDouble.
    ''' </summary>
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Int32)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub
    ''' <summary>
    ''' Here the zero test itself uses CLng, so 0.4 converts to 0 and takes the DBNull or ue_Wert
    ''' branch instead of being stored.
    ''' </summary>
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As CYLARIA.ENTW.iBS.iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Int64)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        Else
            If ue_DBNull = True Then
                ue_dr(ue_FeldName) = DBNull.Value
            Else
                ue_dr(ue_FeldName) = ue_Wert
            End If
        End If
    End Sub

    Private Sub KASKT015_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        L_START()
        GL.iBSTranslate.iBSTranslateControl(Me)
    End Sub
    ''' <summary>
    ''' Rebuilds the catalog list. Refresh lets the status text paint before the blocking database
    ''' read.
    ''' </summary>
    Private Sub L_HOLE_KT()
        iBS_SetStatusText("Einlesen Kataloge aktiv...")
        Refresh()

        ' The command is created outside the Try so that Finally disposes it on every way out,
        ' including each Exit Sub inside the Try.
        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()
        Try
            ' An empty search field loads all catalogs. Any text instead runs a substring search
            ' over the number and the description.
            If SUEIN.Value = "" Then
                cmd.Connection = cnnPGMKAIBS
                ' NUMMER is bound as character data, so "> ?" is a string comparison. A number
                ' that is exactly "0" is excluded, while "05" is kept because it sorts after "0".
                cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND NUMMER > ? ORDER BY NUMMER"
                ' ODBC parameters bind to the ? markers by position in Add order; the names are
                ' only labels.
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "0"
                cmd.CommandType = CommandType.Text
                daKASKAT.SelectCommand = cmd
                ' A new table per load keeps the columns and rows of an earlier search from
                ' carrying over.
                dtKASKAT = New System.Data.DataTable
                dtKASKAT.Clear()
                daKASKAT.Fill(dtKASKAT)
                ' The message for ASK is assembled key by key into ASKText; only T0, T2 and B0
                ' carry text. The grid is then hidden so no older list stays on screen.
                If dtKASKAT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es sind (noch) keine Kataloge vorhanden!")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "Hinweis: Ggf. muss mit der Funktion 'Datum normieren' in den Katalogsätzen das Datum normiert werden!?")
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
                    KTANZ.Hide()
                    iBS_SetStatusText("")
                    Refresh()
                    Exit Sub
                End If
            Else
                cmd.Connection = cnnPGMKAIBS
                cmd.CommandText = "SELECT * FROM KASKAT WHERE FIRMA = ? AND (LOWER(NUMMER) LIKE ? OR LOWER(BEZ) LIKE ?) ORDER BY NUMMER"
                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = KT_FIRMA
                ' The term is lowered and wrapped in %, and both columns are lowered too, so the
                ' match is case-insensitive and may occur anywhere. For example, "abc" matches
                ' "XABCY".
                cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = "%" & iBSStr(SUEIN.Value).ToLower & "%"
                cmd.Parameters.Add("BEZ", Odbc.OdbcType.Char).Value = "%" & iBSStr(SUEIN.Value).ToLower & "%"
                cmd.CommandType = CommandType.Text
                daKASKAT.SelectCommand = cmd
                dtKASKAT = New System.Data.DataTable
                dtKASKAT.Clear()
                daKASKAT.Fill(dtKASKAT)
                ' Unlike the empty-list branch, this one leaves KTANZ visible with whatever list
                ' it showed before.
                If dtKASKAT.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keinen Katalog mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                    iBS_SetStatusText("")
                    Refresh()
                    Exit Sub
                End If
            End If
            ' The progress bar is sized to the row count and advanced once per row by PerformStep
            ' in the loop.
            L_PB_ANZ("EIN", dtKASKAT.Rows.Count)

            ' ANZ is a string column so that catalogs without a count can show an empty cell.
            dtKAT = New System.Data.DataTable
            dtKAT.Columns.Add("KNR", GetType(System.String))
            dtKAT.Columns.Add("BEZ", GetType(System.String))
            dtKAT.Columns.Add("ANZ", GetType(System.String))

            Try
                Dim ii As Int32 = 0
                Dim k_nr As String
                Dim k_bez As String
                Dim k_anz As String

                For p1 As Int32 = 0 To dtKASKAT.Rows.Count - 1
                    ' ma_1 keeps the NUMMER of the first row, which is the lowest number in the
                    ' query's sort order.
                    If p1 = 0 Then
                        ma_1 = iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim
                    End If
                    UPB.PerformStep()

                    Dim dr As DataRow = dtKASKAT.Rows(p1)
                    Dim lc As Int32 = dtKASKAT.Rows.Count
                    k_nr = iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim
                    k_bez = iBSStr(dtKASKAT.Rows(p1).Item("BEZ")).Trim
                    k_anz = ""
                    ' TYP picks the counting routine. Each routine leaves its result in the shared
                    ' field anz_kat, which is read right after the call, so each call must stay
                    ' paired with that read. "####0" always prints at least one digit: 1234 gives
                    ' "1234" and 0 gives "0".
                    If iBSStr(dtKASKAT.Rows(p1).Item("TYP")).Trim = "M" Then
                        L_MA_PRUEF(iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim)
                        k_anz = anz_kat.ToString("####0")
                    ElseIf iBSStr(dtKASKAT.Rows(p1).Item("TYP")).Trim = "G" Then
                        L_GE_PRUEF(iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim)
                        k_anz = anz_kat.ToString("####0")
                    ElseIf iBSStr(dtKASKAT.Rows(p1).Item("TYP")).Trim = "L" Then
                        L_LO_PRUEF(iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim)
                        k_anz = anz_kat.ToString("####0")
                    ElseIf iBSStr(dtKASKAT.Rows(p1).Item("TYP")).Trim = "T" Then
                        L_TL_PRUEF(iBSStr(dtKASKAT.Rows(p1).Item("NUMMER")).Trim)
                        k_anz = anz_kat.ToString("####0")
                    Else
                        k_anz = ""
                    End If

                    dtKAT.Rows.Add(k_nr, k_bez, k_anz)
                Next

            Catch ex2 As Exception
                ' A failure during the loop shows this message and leaves at once. L_PB_ANZ("AUS",
                ' 0) is then skipped, KTANZ keeps its previous data source, and Finally still
                ' disposes cmd.
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Lesen der Kataloge (Exception)!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Hinweis: Ggf. muss mit der Funktion 'Datum normieren' in den Katalogsätzen das Datum normiert werden!?")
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
                iBS_SetStatusText("")
                Refresh()
                Exit Sub
            End Try
            ' The progress display is switched off only after every row has been processed.
            L_PB_ANZ("AUS", 0)

            ' Binding a new source makes the grid raise InitializeLayout, which arranges the KNR,
            ' BEZ and ANZ columns.
            KTANZ.DataSource = dtKAT
            KTANZ.Show()

        Catch ex As Exception
            ' Any other error is reported with its stack trace; the status text is then cleared
            ' below.
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
        Finally
            If cmd IsNot Nothing Then
                cmd.Dispose()
            End If
        End Try
        iBS_SetStatusText("")
        Refresh()
    End Sub

    ''' <summary>
    ''' Marking each key as handled stops the grid's own processing, so one press moves exactly one
    ''' row, cell or page. Left and Right move by cell, and Home and End go to the first or last
    ''' cell of the row.
    ''' </summary>
    Private Sub KTANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KTANZ.KeyDown
        If StartMerker Then
            Exit Sub
        End If
        Select Case e.KeyValue
            Case Keys.Up
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevRow, False, False)
                e.Handled = True
            Case Keys.Down
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextRow, False, False)
                e.Handled = True
            Case Keys.Right
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                e.Handled = True
            Case Keys.Left
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case Keys.PageDown
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case Keys.PageUp
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case Keys.Home
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInRow, False, False)
                e.Handled = True
            Case Keys.End
                KTANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInRow, False, False)
                e.Handled = True
            ' Enter does nothing here and leaves e.Handled False, so the grid still applies its
            ' default Enter handling.
            Case Keys.Enter

        End Select
    End Sub
    ''' <summary>
    ''' Runs on every row change, including moves from the keys above, and acts only once startup is
    ''' over and a row is active.
    ''' </summary>
    Private Sub KTANZ_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles KTANZ.AfterRowActivate
        If StartMerker Then
            Exit Sub
        End If
        If KTANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If
        Dim itest As String
        If ebene = 1 Then
            Try
                H_NUMMER.Value = iBSStr(KTANZ.ActiveRow.Cells("KNR").Value).Trim
                L_ANZ()
            Catch ex As Exception
                ' A failure is reported through the shared error message.
                Dim st As New System.Diagnostics.StackTrace(True)
                Dim Fehler As New Fehlermeldung(st, ex, False, "")
            End Try
            ' Focus returns to the search box with the caret at the end, so typing continues the
            ' term. This happens only when the box has text and SUEIN_AKTIV is True; "And"
            ' evaluates both operands.
            If SUEIN.Value <> "" And SUEIN_AKTIV = True Then
                SUEIN.Focus()
                SUEIN.SelectionStart = SUEIN.TextLength
            Else
                H_NUMMER.Focus()
            End If
        Else
            ' At any other ebene, the row's number is only read into itest.
            itest = iBSStr(KTANZ.ActiveRow.Cells("KNR").Value).Trim
        End If
    End Sub
    Private Sub KTANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles KTANZ.InitializeLayout
        ' ZEBRA_EIN selects alternating row colors through iBSuGrid_InitFarben; otherwise cell and
        ' row borders are removed.
        If ZEBRA_EIN = True Then
            iBSuGrid_InitFarben(Me.KTANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
        Else
            KTANZ.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
            KTANZ.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
            KTANZ.DisplayLayout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        End If

        Try
            Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
            band = e.Layout.Bands(0)
            ' One level and a single group T1 with a hidden group header put all columns in one
            ' header row. Any earlier grouping is cleared first.
            band.LevelCount = 1
            band.Groups.Clear()
            band.ClearGroupByColumns()
            band.GroupHeadersVisible = False
            band.Groups.Add("T1")

            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' A click selects the whole row, and at most one row can be selected.
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = Infragistics.Win.ShowInkButton.OnWindowsTabletPCs

            Me.KTANZ.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
            Me.KTANZ.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
            Me.KTANZ.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
            Me.KTANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            Me.KTANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim col_X As Infragistics.Win.UltraWinGrid.UltraGridColumn

            Dim cColEnum As Infragistics.Win.UltraWinGrid.ColumnEnumerator = band.Columns.GetEnumerator()
            While cColEnum.MoveNext()
                col_X = cColEnum.Current
                ' Every column is made read-only and placed in group T1. Keys are compared in
                ' lower case, and columns with other keys are hidden.
                col_X.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
                col_X.Group = band.Groups("T1")

                Select Case col_X.Key.ToLower
                    Case "knr"
                        col_X.Header.Caption = "Nummer"
                        col_X.Width = 60
                        col_X.Header.Appearance.TextHAlign = HAlign.Center
                        col_X.Header.Appearance.BackColor = HeaderFarbe
                        col_X.CellAppearance.TextHAlign = HAlign.Center
                        col_X.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col_X.CellAppearance.BackColor = OZANZ_FARBE_H
                        col_X.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        ' With zebra coloring off, the TLANZ colors replace the OZANZ cell colors
                        ' set just above.
                        If ZEBRA_EIN = False Then
                            col_X.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_X.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "bez"
                        col_X.Header.Caption = "Bezeichnung"
                        col_X.Width = 200
                        col_X.Header.Appearance.TextHAlign = HAlign.Center
                        col_X.Header.Appearance.BackColor = HeaderFarbe
                        col_X.CellAppearance.TextHAlign = HAlign.Center
                        col_X.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col_X.CellAppearance.BackColor = OZANZ_FARBE_H
                        col_X.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        col_X.Level = 0
                        col_X.Level = 0
                        If ZEBRA_EIN = False Then
                            col_X.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_X.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If
                    Case "anz"
                        col_X.Header.Caption = "Anzahl"
                        col_X.Header.ToolTipText = "Anzahl der Datensätze in dem Katalog"
                        col_X.Width = 50
                        col_X.Header.Appearance.TextHAlign = HAlign.Center
                        col_X.Header.Appearance.BackColor = HeaderFarbe
                        col_X.CellAppearance.TextHAlign = HAlign.Right
                        col_X.CellAppearance.ForeColor = OZANZ_FARBE_V
                        col_X.CellAppearance.BackColor = OZANZ_FARBE_H
                        col_X.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                        If ZEBRA_EIN = False Then
                            col_X.CellAppearance.ForeColor = TLANZ_FARBE_V
                            col_X.CellAppearance.BackColor = TLANZ_FARBE_H
                        End If

                    Case Else
                        col_X.Hidden = True
                End Select
            End While

            Dim ii As Int32 = 0

            ' Fixes the order Nummer, Bezeichnung, Anzahl at positions 0, 1 and 2. A missing
            ' column makes the lookup throw, which the Catch below reports.
            e.Layout.Bands(0).Columns("KNR").Header.VisiblePosition = ii : ii += 1
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ii : ii += 1
            e.Layout.Bands(0).Columns("ANZ").Header.VisiblePosition = ii : ii += 1

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            ' Leaving here also skips the active-row colors and the grid translation that follow.
            Exit Sub
        End Try

        Try
            ' Active-row colors are set on every band's Override.
            For Each b As Infragistics.Win.UltraWinGrid.UltraGridBand In KTANZ.DisplayLayout.Bands
                With b.Override
                    .ActiveRowAppearance.ForeColor = AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = AKT_ZEILE_H

                End With
            Next b
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(True)
            Dim Fehler As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try

        ' Translation runs last so that it covers the captions and tooltip set above.
        GL.iBSTranslate.iBSTranslateGrid(Me.KTANZ)

    End Sub
#End Region

End Class
