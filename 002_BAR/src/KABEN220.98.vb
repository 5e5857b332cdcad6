' Drives the FIANZ grid, which is shown in place of OZANZ while the SUPOS field is visible, and
' sets up its look. On Enter or Tab the key handler reads the OZ_ cell of the active FIANZ row
' into the shared OZAktuell. It then switches back to OZANZ, clears activation and selection
' there, and walks its rows through L_HOLE_OZ before calling L_ANZ_OZ. Escape or F7 only switches
' back, without touching OZAktuell. The layout handler builds band 0 as four read-only columns in
' one hidden-header group, colored from the shared TLANZ and POANZ color values depending on
' ZEBRA_EIN.
Imports System
Imports System.IO.File
Imports System.IO.FileInfo
Imports System.IO.Directory
Imports System.IO.DriveInfo

Imports System.Math

Imports System.Windows.Forms
Imports System.Drawing

Imports System.Data


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports System.Drawing.SystemColors

Imports GL.GLModule
Imports GL.iBSTranslate

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Grid-Ereignisse"

    ' *****************************************************************************************************
    ' ------------- KEY PRESSED
    ' *****************************************************************************************************
    Private Sub FIANZ_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FIANZ.KeyDown
        ' Keys are handled only while SUPOS is visible; once either exit path below hides it,
        ' further keys in FIANZ are ignored here.
        If SUPOS.Visible = False Then Exit Sub

        Dim OK As Boolean = False

        ' KeyValue is the numeric key code: 13 (Enter) and 9 (Tab) confirm, 27 (Escape) and 118
        ' (F7) cancel. The navigation codes and 117 (F6) are listed only so they fall through with
        ' no effect.
        Select Case e.KeyValue
            Case 46, 40, 39, 37, 34, 36 '(Entf, Down, Right, Left, Page Down, Pos1)
            Case 13
                OK = True
            Case 9
                OK = True
            ' The cancel path hides and clears SUPOS and swaps FIANZ back for OZANZ. It runs
            ' before the ActiveRow check, so it also works when no row is active.
            Case 27
                SUPOS.Visible = False
                SUPOS.Value = ""
                OZANZ.Show()
                FIANZ.Hide()
            Case 118 'F7
                SUPOS.Visible = False
                SUPOS.Value = ""
                OZANZ.Show()
                FIANZ.Hide()
            Case 117 'F6 

        End Select

        ' With no active row, a confirm key does nothing at all and SUPOS stays open.
        If FIANZ.ActiveRow Is Nothing Then
            Exit Sub
        End If

        If OK = True Then
            ' The swap happens before the row is read, so the search field is closed even if
            ' reading the OZ_ cell fails below.
            SUPOS.Visible = False
            SUPOS.Value = ""
            OZANZ.Show()
            FIANZ.Hide()

            Try
                ' If the cell access throws, for example because there is no "OZ_" column, the
                ' method leaves with the grids already swapped, OZAktuell unchanged and OZANZ
                ' untouched.
                OZAktuell = iBSStr(FIANZ.ActiveRow.Cells("OZ_").Value)
            Catch ex As Exception
                Exit Sub
            End Try

            ' Clears any earlier activation and selection in OZANZ before its rows are walked.
            For Each Row As UltraGridRow In OZANZ.Rows
                Row.Activated = False
                Row.Selected = False
            Next

            ' Rows are visited in order and the walk stops at the first one for which L_HOLE_OZ
            ' returns True. If none does, every row is visited, and L_ANZ_OZ is called in both
            ' cases.
            For Each Row As UltraGridRow In OZANZ.Rows
                If L_HOLE_OZ(Row) = True Then
                    Exit For
                End If
            Next

            Call L_ANZ_OZ()
        End If
    End Sub

    ' *****************************************************************************************************
    ' -------------- InitGrid
    ' *****************************************************************************************************
    Private Sub FIANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles FIANZ.InitializeLayout
        ' Everything inside this Try shares one empty Catch: the first failing statement, such as
        ' a missing "DOZ" key, silently skips the rest of the setup, but layout loading and
        ' translation below still run.
        Try
            Dim myGrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing

            ' The implicit conversion requires sender to be an iBSuGrid; any other grid type
            ' throws straight into the Catch.
            myGrid = sender

            Dim _Band As UltraGridBand = myGrid.DisplayLayout.Bands(0)

            _Band.ColHeadersVisible = True

            _Band.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            _Band.Header.Appearance.FontData.Underline = Infragistics.Win.DefaultableBoolean.True

            _Band.Layout.Appearance.ForeColor = TLANZ_FARBE_V
            _Band.Layout.Appearance.BackColor = TLANZ_FARBE_H

            ' A single group "T1" with its header hidden; each visible column is put into it
            ' below, so they display as one unlabeled block.
            _Band.Groups.Clear()
            _Band.Groups.Add("T1")
            _Band.GroupHeaderLines = 1
            _Band.GroupHeadersVisible = False

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            ' +++
            ' Layout-spezifische (nicht im Grid selbst und auch nicht in seinen Columns definierte!) Eigenschaften:
            e.Layout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
            '   Column-Header-Tausch aus
            e.Layout.UseFixedHeaders = False
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button
            e.Layout.Override.CellAppearance.BorderColor = System.Drawing.Color.Silver
            e.Layout.Override.RowAppearance.BorderColor = System.Drawing.Color.Silver
            '* Neue Zeilen nicht erlauben
            e.Layout.Override.AllowAddNew = AllowAddNew.No
            '* Löschen nicht erlauben
            e.Layout.Override.AllowDelete = DefaultableBoolean.False
            '* oberer Zellenrand (Inhalt) u. unterer Zellenrand
            e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            e.Layout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            e.Layout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
            e.Layout.Override.RowSelectorNumberStyle = Infragistics.Win.UltraWinGrid.RowSelectorNumberStyle.RowIndex
            '* Konfiguration von RowSelector-Header-Button
            e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
            ' +++
            e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
            e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
            e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
            e.Layout.GroupByBox.Hidden = True
            ' These border colors replace the Silver values set a few lines above, because the
            ' later assignment wins.
            e.Layout.Override.RowAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.Override.CellAppearance.BorderColor = TLANZ_FARBE_H
            e.Layout.BorderStyle = UIElementBorderStyle.Rounded4

            ' This Solid value replaces Rounded4 from the line before, so it is the style in
            ' effect.
            e.Layout.BorderStyle = UIElementBorderStyle.Solid
            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Bands(0).Override.HeaderPlacement = Infragistics.Win.UltraWinGrid.HeaderPlacement.OncePerGroupedRowIsland

            e.Layout.EmptyRowSettings.ShowEmptyRows = False

            FIANZ.AllowDrop = False
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
            FIANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

            Dim _iCol As Integer

            Dim col As UltraGridColumn
            For Each col In _Band.Columns

                ' Every column starts disabled, so any column not matched below stays non-editable
                ' and keeps its default caption.
                col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                For i As Integer = 0 To dtPOS.Columns.Count
                    ' The key is lowercased, so a column keyed "DOZ" matches "doz". Per-column
                    ' TLANZ colors are set only when ZEBRA_EIN is False; with zebra on, coloring
                    ' is left to iBSuGrid_InitFarben below.
                    Select Case col.Key.ToLower
                        Case "doz"
                            col.Header.Caption = "OZ"
                            col.Width = 100
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = _Band.Groups("T1")
                        Case "tex"
                            col.Header.Caption = "Kurztext"
                            col.Width = 200
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = _Band.Groups("T1")
                        Case "men"
                            col.Header.Caption = "LV Menge"
                            col.Width = 100
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = _Band.Groups("T1")
                        Case "me_"
                            col.Header.Caption = "ME"
                            col.Width = 40
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Center
                            col.Header.Appearance.BackColor = HeaderFarbe
                            col.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                            col.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                            If ZEBRA_EIN = False Then
                                col.CellAppearance.ForeColor = TLANZ_FARBE_V
                                col.CellAppearance.BackColor = TLANZ_FARBE_H
                            End If
                            col.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            col.Group = _Band.Groups("T1")
                        ' Only a column whose key is exactly "oz" (any case) is hidden; "doz" is a
                        ' separate case.
                        Case "oz"
                            col.Hidden = True
                            Continue For


                    End Select
                Next
            Next

            _iCol = 0

            ' Positions 0 to 3 give the display order OZ, Kurztext, LV Menge, ME, with _iCol
            ' counting up after each. Looking up a key that the band lacks throws into the Catch.
            _Band.Columns("DOZ").Header.VisiblePosition = _iCol : _iCol += 1
            _Band.Columns("TEX").Header.VisiblePosition = _iCol : _iCol += 1
            _Band.Columns("MEN").Header.VisiblePosition = _iCol : _iCol += 1
            _Band.Columns("ME_").Header.VisiblePosition = _iCol : _iCol += 1

            ' With zebra on, iBSuGrid_InitFarben receives the POANZ color pairs. Otherwise only
            ' solid cell and row borders and middle alignment are set here, on top of the
            ' per-column colors.
            If ZEBRA_EIN = True Then
                iBSuGrid_InitFarben(myGrid, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
            Else
                myGrid.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
                myGrid.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
                myGrid.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
            End If

        Catch ex As Exception
        End Try

        ' This sits outside the Try and runs after all defaults above, so whatever iBSLayoutLaden
        ' applies comes on top of them.
        If Me.FIANZ.iBSLayoutVerwalten = True Then
            Me.FIANZ.iBSLayoutLaden()
        End If

        ' Translation runs last, so it sees the captions set above: OZ, Kurztext, LV Menge and ME.
        Call iBSTranslateGrid(Me.FIANZ)
    End Sub

#End Region

End Class
