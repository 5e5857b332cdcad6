' Shows article rows in the MBANZ grid and loads the article the user picks into one of the form's
' text fields. InitializeLayout leaves four columns visible (OZ, BZ, ME and EK), hides the rest
' and makes all of them read-only. A mouse click or the Enter key takes the OZ value of the active
' row and passes it to L_HOLE_MB. L_HOLE_MB looks the value up in GEART or KASMAT and writes the
' description into the field named by AKT_FELD. It reports a miss through DollarStatus = -1, which
' the caller must check straight after the call. Scrolling, expanding and collapsing set the
' shared nichts_machen flag so the next click is ignored.
Imports BAR.BAR_Global
Imports iBS
Imports GL
Imports iBS.iBSVariable
Imports iBS.DatabaseUtils
Imports iBS.FileUtils

Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid.DocumentExport

Partial Public Class KABRK300
	Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Variablendefinition"

#End Region

#Region "Grid1 MBANZ - Klassen"
    ''' <summary>
    ''' Builds a single-level layout with one group "T1" whose header is hidden. Every first-band
    ''' column is placed in that group. If an exception occurs, it is reported and the method
    ''' returns at once, skipping the active-row colours, the stored layout and translation.
    ''' </summary>
    Private Sub MBANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles MBANZ.InitializeLayout

        Dim b As UltraGridBand
        Dim lfd As Integer

        Try

            ' Only band 0 is configured here; other bands get just the active-row colours further
            ' down.
            b = e.Layout.Bands(0)
            b.LevelCount = 1
            b.Groups.Clear()
            b.ClearGroupByColumns()
            b.GroupHeadersVisible = False
            b.Groups.Add("T1")
            e.Layout.GroupByBox.Hidden = True
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.EmptyRowSettings.ShowEmptyRows = True
            ' With row-select clicks and at most one selected row, a click always selects exactly
            ' one whole row.
            e.Layout.Override.CellClickAction = CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver
            e.Layout.Override.MaxSelectedRows = 1
            e.Layout.Override.ShowInkButton = ShowInkButton.OnlyDuringEdit

            MBANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
            MBANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue
            MBANZ.DisplayLayout.Override.DefaultRowHeight = maanz_zh

            ' The global SuchzeileInGrid switch decides whether a filter row is shown, defaulting
            ' to starts-with matching. The four visible columns still set AllowRowFiltering to
            ' False individually below.
            If iBSVariable.GLDLLVar.SuchzeileInGrid Then
                MBANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.FilterRow
                MBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.StartsWith
            Else
                MBANZ.DisplayLayout.Override.FilterUIType = Infragistics.Win.UltraWinGrid.FilterUIType.Default
                MBANZ.DisplayLayout.Override.FilterOperatorDefaultValue = FilterOperatorDefaultValue.Default
            End If

            For Each oBandColumn As UltraGridColumn In b.Columns

                ' Every column becomes read-only, whether it stays visible or is hidden by Case
                ' Else.
                oBandColumn.CellActivation = Activation.NoEdit
                oBandColumn.Group = b.Groups("T1")

                ' Eigenschaften jeder einzelnen Spalte vergeben
                Select Case oBandColumn.Key.ToLower
                    Case "oz"
                        oBandColumn.Header.Caption = "Nummer"
                        oBandColumn.Width = 50
                        oBandColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oBandColumn.Header.Appearance.BackColor = HeaderFarbe
                        oBandColumn.CellAppearance.TextHAlign = HAlign.Left
                        oBandColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                        oBandColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        oBandColumn.AllowRowFiltering = DefaultableBoolean.False
                    Case "bz"
                        oBandColumn.Header.Caption = "Bezeichnung"
                        oBandColumn.Width = 190
                        oBandColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oBandColumn.Header.Appearance.BackColor = HeaderFarbe
                        oBandColumn.CellAppearance.TextHAlign = HAlign.Left
                        oBandColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                        oBandColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        oBandColumn.AllowRowFiltering = DefaultableBoolean.False
                        oBandColumn.Level = 0
                        oBandColumn.Level = 0
                    Case "me"
                        oBandColumn.Header.Caption = "ME"
                        oBandColumn.Width = 30
                        oBandColumn.Header.Appearance.TextHAlign = HAlign.Left
                        oBandColumn.Header.Appearance.BackColor = HeaderFarbe
                        oBandColumn.CellAppearance.TextHAlign = HAlign.Left
                        oBandColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                        oBandColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        oBandColumn.AllowRowFiltering = DefaultableBoolean.False
                        oBandColumn.Level = 0
                        oBandColumn.Level = 0
                    Case "ek"
                        ' The purchase caption takes Kürzel_WE as it stands when the layout is
                        ' built; a later change needs a new layout.
                        oBandColumn.Header.Caption = "Einkauf " & Kürzel_WE
                        oBandColumn.Width = 50
                        ' Header and cells are right-aligned here, while the three text columns
                        ' are left-aligned.
                        oBandColumn.Header.Appearance.TextHAlign = HAlign.Right
                        oBandColumn.Header.Appearance.BackColor = HeaderFarbe
                        oBandColumn.CellAppearance.TextHAlign = HAlign.Right
                        oBandColumn.CellAppearance.ForeColor = OZANZ_FARBE_V
                        oBandColumn.CellAppearance.BackColor = OZANZ_FARBE_H
                        oBandColumn.AllowRowFiltering = DefaultableBoolean.False
                        oBandColumn.Level = 0
                    Case Else
                        oBandColumn.Hidden = True
                End Select

            Next oBandColumn

            ' Fixes the left-to-right order OZ, BZ, ME, EK at positions 0 to 3. A missing key here
            ' raises, lands in the Catch and ends the method.
            lfd = 0
            e.Layout.Bands(0).Columns("OZ").Header.VisiblePosition = lfd
            lfd = lfd + 1
            e.Layout.Bands(0).Columns("BZ").Header.VisiblePosition = lfd
            lfd = lfd + 1
            e.Layout.Bands(0).Columns("ME").Header.VisiblePosition = lfd
            lfd = lfd + 1
            e.Layout.Bands(0).Columns("EK").Header.VisiblePosition = lfd
            lfd = lfd + 1

        Catch ex As Exception
            ' The exception is handed to Fehlermeldung with the current stack trace, and Exit Sub
            ' skips all later steps.
            Dim FME As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        Try
            ' Unlike the column setup, this loop colours the active row in every band of the grid.
            For Each Band As UltraGridBand In MBANZ.DisplayLayout.Bands
                With Band.Override
                    .ActiveRowAppearance.ForeColor = BAR_Global.AKT_ZEILE_V
                    .ActiveRowAppearance.BackColor = BAR_Global.AKT_ZEILE_H
                End With
            Next
        Catch ex As Exception
            Dim FME As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try

        ' The stored layout is loaded only when layout management is on for this grid, and only
        ' after the defaults above have been set.
        If MBANZ.iBSLayoutVerwalten Then
            MBANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, after all captions have been assigned.
        iBSTranslateGrid(MBANZ)
    End Sub
    ''' <summary>
    ''' Setting nichts_machen makes the next MouseClick return without loading an article.
    ''' </summary>
    Private Sub MBANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles MBANZ.AfterRowRegionScroll
        nichts_machen = True
    End Sub
    Private Sub MBANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MBANZ.MouseDoubleClick
        ' A double-click puts the active cell into edit mode.
        MBANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
    End Sub
    Private Sub MBANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MBANZ.AfterRowExpanded
        nichts_machen = True
    End Sub
    Private Sub MBANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles MBANZ.AfterRowCollapsed
        nichts_machen = True
    End Sub
    ''' <summary>
    ''' Consumes the nichts_machen flag first, so exactly one click after a scroll, expand or
    ''' collapse is ignored.
    ''' </summary>
    Private Sub MBANZ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MBANZ.MouseClick
        If nichts_machen Then
            nichts_machen = False
            Exit Sub
        End If

        Dim SNR As String = ""

        Try
            ' Clicks within the top 22 pixels of the grid do nothing.
            If e.Y < 22 Then
                Exit Sub
            End If

            ' If there is no active row, this line raises and the Catch ends the handler without a
            ' message.
            SNR = iBSStr(MBANZ.ActiveRow.Cells("OZ").Value).Trim
            L_HOLE_MB(SNR)
            ' DollarStatus is below zero only when L_HOLE_MB found no row. The dialog text goes
            ' into ASKText as tagged items: T0 holds the message, B0 the single OK button, and the
            ' other slots stay empty.
            If DollarStatus < 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Artikel '" & SNR & "' im Katalog '" & tst_KAT.Text & "' ist nicht vorhanden!")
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
                ' DollarStatus is reset before ASK so the miss does not linger in the shared
                ' status.
                DollarStatus = 0
                ASK()
            End If


        Catch ex As Exception
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Maps keys by code: 38 up, 40 down, 39 right, 37 left, 34 PageDown, 33 PageUp, 13 Enter.
    ''' Handled keys are flagged so the grid does not also process them.
    ''' </summary>
    Private Sub MBANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MBANZ.KeyDown
        Dim SNR As String

        'End, Home, Oben unten, VBild, NBild
        Select Case e.KeyValue
            Case 38 'oben
                MBANZ.PerformAction(UltraGridAction.AboveRow, False, False)
                e.Handled = True
            Case 40 'unten
                ' Only the down-arrow action passes True for both the shift and control arguments.
                MBANZ.PerformAction(UltraGridAction.BelowRow, True, True)
                e.Handled = True
            Case 39 'vor
                ' Right arrow enters edit mode instead of moving to the next cell; left arrow
                ' moves to the previous cell.
                MBANZ.PerformAction(UltraGridAction.EnterEditMode, False, False)
                e.Handled = True
            Case 37 'zurück
                MBANZ.PerformAction(UltraGridAction.PrevCell, False, False)
                e.Handled = True
            Case 34 'Pagedown
                MBANZ.PerformAction(UltraGridAction.PageDownRow, False, False)
                e.Handled = True
            Case 33 'PageUp
                MBANZ.PerformAction(UltraGridAction.PageUpRow, False, False)
                e.Handled = True
            Case 13 'Enter
                ' Enter checks for an active row first, and it does not set e.Handled.
                If MBANZ.ActiveRow Is Nothing Then Exit Select
                SNR = iBSStr(MBANZ.ActiveRow.Cells("OZ").Value).Trim
                L_HOLE_MB(SNR)
                If DollarStatus < 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Artikel '" & SNR & "' im Katalog '" & tst_KAT.Text & "' ist nicht vorhanden!")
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
                End If
            ' End (35) and Home (36) have empty cases, so they stay unhandled and reach the grid's
            ' default handling.
            Case 35 'END
            Case 36 'POS1
        End Select

    End Sub
    ''' <summary>
    ''' Looks up SNR in the current catalog tst_KAT.Text. On a hit, it copies the description of the
    ''' first row into TEXT_01, TEXT_08 or TEXT_03, chosen by AKT_FELD, and focuses that field. If
    ''' AKT_FELD names none of them, nothing is copied. SNR is not modified despite ByRef.
    ''' DollarStatus is 0 on a hit or an error and -1 only when no row is found.
    ''' </summary>
    Private Sub L_HOLE_MB(ByRef SNR As String)
        DollarStatus = 0
        ' KATALOG "GE" selects the GEART table over cnnPGMDBIBS; every other catalog value uses
        ' KASMAT over cnnPGMKAIBS.
        If iBSStr(KATALOG.Value).Trim = "GE" Then
            Dim cmdDB As New Odbc.OdbcCommand
            Try
                cmdDB.Connection = cnnPGMDBIBS
                cmdDB.Parameters.Clear()
                ' For user "mb" the table name is unqualified; all other users query GEIBS.GEART.
                If AppVar.BENUTZER = "mb" Then
                    cmdDB.CommandText = "SELECT * FROM GEART" & " WHERE FIRMA = ? AND KAT = ? AND ART = ?"
                Else
                    cmdDB.CommandText = "SELECT * FROM GEIBS.GEART" & " WHERE FIRMA = ? AND KAT = ? AND ART = ?"
                End If
                ' ODBC binds "?" placeholders by position, so these Add calls must stay in the
                ' order FIRMA, KAT, ART; the names are not used for matching.
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                cmdDB.Parameters.Add("KAT", OdbcType.Char).Value = tst_KAT.Text
                ' ART is bound as an integer through iBSInt, whereas the KASMAT branch binds
                ' NUMMER as the untouched string.
                cmdDB.Parameters.Add("ART", OdbcType.Int).Value = iBSInt(SNR)
                cmdDB.CommandType = CommandType.Text
                daGEART.SelectCommand = cmdDB
                ' Each lookup starts with a new DataTable, so rows from earlier lookups never mix
                ' in.
                dtGEART = New DataTable
                dtGEART.Clear()
                daGEART.Fill(dtGEART)

                If dtGEART.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If

                ' Only the first returned row is read, even if several rows match.
                If AKT_FELD = "TEXT_01" Then
                    TEXT_01.Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    TEXT_01.Focus()
                    Exit Sub
                End If
                If AKT_FELD = "TEXT_08" Then
                    TEXT_08.Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    TEXT_08.Focus()
                    Exit Sub
                End If
                If AKT_FELD = "TEXT_03" Then
                    TEXT_03.Value = iBSStr(dtGEART.Rows(0)("TEXT1")).Trim
                    TEXT_03.Focus()
                    Exit Sub
                End If

            Catch ex As Exception
                Dim FME As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                ' Finally also runs on every Exit Sub inside the Try, so the command is disposed
                ' on hits, misses and errors alike.
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try
            If StartMerker Then Exit Sub
        Else
            Dim cmdDB As New Odbc.OdbcCommand
            Try
                cmdDB.Connection = cnnPGMKAIBS
                cmdDB.Parameters.Clear()
                cmdDB.CommandText = "SELECT * FROM KASMAT" & " WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                ' The company key here comes from BAR_Global.MA_FIRMA, not AppVar.FIRMA as in the
                ' GEART branch.
                cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                cmdDB.Parameters.Add("KATALOG", OdbcType.Char).Value = tst_KAT.Text
                cmdDB.Parameters.Add("NUMMER", OdbcType.Char).Value = SNR
                cmdDB.CommandType = CommandType.Text
                daKASMAT.SelectCommand = cmdDB
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)

                If dtKASMAT.Rows.Count = 0 Then
                    DollarStatus = -1
                    Exit Sub
                End If

                If AKT_FELD = "TEXT_01" Then
                    ' This branch copies KBEZ, whereas the GEART branch copies TEXT1.
                    TEXT_01.Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    TEXT_01.Focus()
                    Exit Sub
                End If
                If AKT_FELD = "TEXT_08" Then
                    TEXT_08.Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    TEXT_08.Focus()
                    Exit Sub
                End If
                If AKT_FELD = "TEXT_03" Then
                    TEXT_03.Value = iBSStr(dtKASMAT.Rows(0)("KBEZ")).Trim
                    TEXT_03.Focus()
                    Exit Sub
                End If

            Catch ex As Exception
                ' Errors are reported but leave DollarStatus at 0, so callers show no "not found"
                ' dialog for them.
                Dim FME As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally
                If Not cmdDB Is Nothing Then cmdDB.Dispose()
            End Try
            If StartMerker Then Exit Sub
        End If
    End Sub
#End Region

End Class
