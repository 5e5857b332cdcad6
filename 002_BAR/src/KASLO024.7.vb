' Configures and drives a hierarchical grid, XXANZ, whose row clicks load an entry by number. When
' the grid lays itself out, the form field logru picks one of two setups. In logru mode the grid
' shows only the "bez" column in bands 0 and 1. Otherwise it shows only "tx" in band 0 and in as
' many child bands as lost1 to lost3 call for, then applies active-row colours, the saved layout
' and translation. A cell click copies the active row's TNR or OZ into H_NUMMER and calls L_ANZ,
' and function keys are mapped to the same-named controls.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ' für logru-Meiste

    Private Sub XXANZ_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles XXANZ.InitializeLayout
        ' These two colours go to the one visible text column of every band styled below and,
        ' outside logru mode, to the active row of every band. Alpha 255 makes the dark red fully
        ' opaque, and the three-argument grey is opaque too.
        Dim vorfarbe As System.Drawing.Color = Color.FromArgb(255, 130, 0, 0)
        Dim hintergrundfarbe As System.Drawing.Color = Color.FromArgb(192, 192, 192)

        ' Both branches apply the same grid-wide settings. They differ in the visible column key
        ' ("bez" or "tx") and in how many child bands get styled. Only this branch ends with
        ' XXANZ.Show(), and only the Else branch adds active-row colours, layout loading and
        ' translation.
        If logru = True Then
            Try
                Dim Grd As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                ' If sender is not an iBSuGrid, CType throws, and the Catch below ends the handler
                ' before XXANZ.Show() is reached.
                Grd = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                Dim band0 As UltraGridBand = Grd.DisplayLayout.Bands(0)

                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                ' Settings on e.Layout cover the whole grid that raised the event. With
                ' ScrollToLastItem, scrolling stops once the last row is in view. ExtendLastColumn
                ' stretches the last visible column to the grid width, and since each band keeps
                ' one visible column, that column fills the row.
                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False

                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' Clicking any cell selects its whole row. Together with single row selection this
                ' keeps exactly one ActiveRow for the ClickCell handler to read.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.HeaderStyle = HeaderStyle.Default


                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                ' This later assignment replaces the Default style set above, so headers end up
                ' Standard; likewise BorderStyle below ends as Solid, not TwoColor.
                e.Layout.Override.HeaderStyle = HeaderStyle.Standard

                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                ' These replace the Silver and Transparent borders set above. Row and cell borders
                ' end in OZANZ_FARBE_H, the same colour given to the layout background.
                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent
                e.Layout.Override.RowSpacingAfter = -10

                ' These colours are set on XXANZ itself rather than on e.Layout. That is the same
                ' layout only when sender is XXANZ.
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue


                ' Every column of the root band becomes read-only. The key is compared in lower
                ' case, so "BEZ" also matches. Only that column stays visible, with an empty
                ' caption, left alignment and the local colours; all others are hidden.
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band0.Columns
                    Spalte.CellActivation = Activation.NoEdit
                    'Beginning on all columns
                    Select Case Spalte.Key.ToLower
                        Case "bez"
                            Spalte.Header.Caption = ""
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Spalte.CellAppearance.ForeColor = vorfarbe
                            Spalte.CellAppearance.BackColor = hintergrundfarbe
                            Spalte.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            Spalte.Hidden = True
                    End Select
                Next

                ' This mode styles band 1 without checking that it exists, so the grid is expected
                ' to carry a child band here. If the lookup throws, the Catch ends the handler
                ' before XXANZ.Show().
                Dim band1 As UltraGridBand = Grd.DisplayLayout.Bands(1)

                band1.ColHeadersVisible = False
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns
                    Spalte.CellActivation = Activation.NoEdit
                    'Beginning on all columns
                    Select Case Spalte.Key.ToLower
                        Case "bez"
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Spalte.CellAppearance.ForeColor = vorfarbe
                            Spalte.CellAppearance.BackColor = hintergrundfarbe
                            Spalte.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            Spalte.Hidden = True
                    End Select
                Next
            Catch ex As Exception
                ' Every failure in this block is handed to GL.Fehlermeldung with a fresh stack
                ' trace. Exit Sub then skips all remaining steps, so the grid may be left partly
                ' configured.
                Dim stacktrace As New System.Diagnostics.StackTrace()
                Dim fm As New GL.Fehlermeldung(stacktrace, ex, False, "")
                Exit Sub
            End Try
            ' Show is reached only when the whole layout block above ran without an exception.
            XXANZ.Show()
        Else
            Try
                Dim Grd As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                Grd = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                Dim band0 As UltraGridBand = Grd.DisplayLayout.Bands(0)

                band0.ColHeadersVisible = False
                band0.Layout.Appearance.ForeColor = BAR_Global.OZANZ_FARBE_V
                band0.Layout.Appearance.BackColor = BAR_Global.OZANZ_FARBE_H

                e.Layout.EmptyRowSettings.ShowEmptyRows = False
                e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem
                e.Layout.UseFixedHeaders = False
                e.Layout.AutoFitStyle = AutoFitStyle.ExtendLastColumn

                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Button

                e.Layout.Override.CellAppearance.BorderColor = Color.Silver
                e.Layout.Override.RowAppearance.BorderColor = Color.Silver

                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False

                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False

                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex

                e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16

                e.Layout.Override.HeaderStyle = HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                e.Layout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                e.Layout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

                e.Layout.Override.HeaderStyle = HeaderStyle.Standard

                e.Layout.Override.ExpansionIndicator = ShowExpansionIndicator.CheckOnExpand

                e.Layout.GroupByBox.Hidden = True
                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = BAR_Global.OZANZ_FARBE_H
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid
                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Adjacent
                e.Layout.Override.RowSpacingAfter = -10

                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = System.Drawing.Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = System.Drawing.Color.LightBlue


                ' This uses the same column rule as logru mode, but the column kept visible is
                ' "tx" in every band.
                For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band0.Columns
                    Spalte.CellActivation = Activation.NoEdit
                    'Beginning on all columns
                    Select Case Spalte.Key.ToLower
                        Case "tx"
                            Spalte.Header.Caption = ""
                            Spalte.CellAppearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.TextHAlign = HAlign.Left
                            Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                            Spalte.CellAppearance.ForeColor = vorfarbe
                            Spalte.CellAppearance.BackColor = hintergrundfarbe
                            Spalte.AllowRowFiltering = DefaultableBoolean.False

                        Case Else
                            Spalte.Hidden = True
                    End Select
                Next
                ' The deepest positive level decides how many child bands are styled. lost3 > 0
                ' styles bands 1 to 3; otherwise lost2 > 0 styles bands 1 and 2; otherwise lost1 >
                ' 0 styles band 1. For example, lost1 = 2, lost2 = 2, lost3 = 0 styles bands 1 and
                ' 2. If all three are 0 or less, only band 0 is styled, and the other bands keep
                ' their default columns and headers.
                If lost3 > 0 Then
                    Dim band1 As UltraGridBand = Grd.DisplayLayout.Bands(1)

                    band1.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                    ' Like band 1, band 2 gets hidden headers, read-only columns and only "tx"
                    ' visible. In this branch bands 2 and 3 are indexed without a check, so they
                    ' must exist when lost3 is positive.
                    Dim band2 As UltraGridBand = Grd.DisplayLayout.Bands(2)

                    band2.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band2.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                    Dim band3 As UltraGridBand = Grd.DisplayLayout.Bands(3)

                    band3.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band3.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                ElseIf lost2 > 0 Then
                    ' The lost2 case handles bands 1 and 2, the same as the lost3 case minus band
                    ' 3.
                    Dim band1 As UltraGridBand = Grd.DisplayLayout.Bands(1)

                    band1.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                    Dim band2 As UltraGridBand = Grd.DisplayLayout.Bands(2)

                    band2.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band2.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                ElseIf lost1 > 0 Then
                    ' The lost1 case handles band 1 only.
                    Dim band1 As UltraGridBand = Grd.DisplayLayout.Bands(1)

                    band1.ColHeadersVisible = False
                    For Each Spalte As Infragistics.Win.UltraWinGrid.UltraGridColumn In band1.Columns
                        Spalte.CellActivation = Activation.NoEdit
                        'Beginning on all columns
                        Select Case Spalte.Key.ToLower
                            Case "tx"
                                Spalte.CellAppearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.TextHAlign = HAlign.Left
                                Spalte.Header.Appearance.BackColor = BAR_Global.HeaderFarbe
                                Spalte.CellAppearance.ForeColor = vorfarbe
                                Spalte.CellAppearance.BackColor = hintergrundfarbe
                                Spalte.AllowRowFiltering = DefaultableBoolean.False

                            Case Else
                                Spalte.Hidden = True
                        End Select
                    Next
                End If
            Catch ex As Exception
                ' As in logru mode, a failure here ends the handler, which skips the active-row
                ' colours, layout loading and translation.
                Dim stacktrace As New System.Diagnostics.StackTrace()
                Dim fm As New GL.Fehlermeldung(stacktrace, ex, False, "")
                Exit Sub
            End Try

            ' This loop covers every band of XXANZ, not only those styled above. The active row
            ' takes the same dark red on grey as the visible column, so a selected row keeps the
            ' column's look.
            Try
                For Each ROW As UltraGridBand In Me.XXANZ.DisplayLayout.Bands
                    With ROW.Override
                        .ActiveRowAppearance.ForeColor = vorfarbe
                        .ActiveRowAppearance.BackColor = hintergrundfarbe

                    End With
                Next
            Catch ex As Exception
                Dim stacktrace As New System.Diagnostics.StackTrace()
                Dim fm As New GL.Fehlermeldung(stacktrace, ex, False, "")
                Exit Sub
            End Try

            ' Layout loading runs after all settings made above, so whatever it applies comes
            ' last.
            If XXANZ.iBSLayoutVerwalten = True Then
                XXANZ.iBSLayoutLaden()
            End If

            ' This is reached only outside logru mode, and only if neither Try block above ended
            ' the handler.
            GL.iBSTranslate.iBSTranslateGrid(XXANZ)
        End If
    End Sub

    Private Sub XXANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles XXANZ.AfterRowRegionScroll
        ' Scrolling, expanding and collapsing all set nichts_machen to True. This file only ever
        ' sets the flag and never clears or reads it.
        nichts_machen = True
    End Sub

    Private Sub XXANZ_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles XXANZ.MouseDoubleClick
        ' A double-click anywhere on the grid expands the active row. The two False arguments are
        ' the Shift and Ctrl states. ExpandRow never collapses, so an already expanded row stays
        ' open.
        XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
    End Sub

    Private Sub XXANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowExpanded
        nichts_machen = True
    End Sub

    Private Sub XXANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowCollapsed
        nichts_machen = True
    End Sub

    Private Sub XXANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles XXANZ.ClickCell
        ' There are three modes: logru loads by TNR, lotre loads by OZ and toggles the row, and
        ' the remaining mode loads by OZ without toggling. The outer Catch is empty. Any exception
        ' not handled inside, such as one from a missing ActiveRow or from the toggling itself,
        ' ends the click with no further action.
        Try
            If logru = True Then
                Try
                    ' If the active row's band has no "TNR" cell, or L_ANZ throws, control passes
                    ' to the Catch, which toggles the row's expansion. The net effect is that a
                    ' click on a row with a TNR loads it, while a click elsewhere opens or closes
                    ' the row.
                    H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("TNR").Value).Trim
                    L_ANZ()
                Catch ex As Exception
                    If XXANZ.ActiveRow.Expanded = True Then
                        XXANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                    Else
                        XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                    End If

                End Try
            ElseIf lotre = True Then
                ' Drockn über OZANZ ist ok
                ' Drucken über OZanz
                H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim
                ' L_ANZ runs only when the trimmed OZ is longer than lost1 + lost2 + lost3 + lost4
                ' + lost5. For example, with lost1 = 2, lost2 = 2, lost3 = 3 and the rest 0, the
                ' sum is 7. An 8-character OZ then loads, while a 4-character one does not. The
                ' row is toggled in either case.
                If H_NUMMER.Value.Length > (lost1 + lost2 + lost3 + lost4 + lost5) Then
                    L_ANZ()
                End If
                If XXANZ.ActiveRow.Expanded = True Then
                    XXANZ.PerformAction(UltraGridAction.CollapseRow, False, False)
                Else
                    XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
                End If
            Else
                ' In the remaining mode, every click loads by the row's OZ and does not change the
                ' row's expansion.
                H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim
                L_ANZ()
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' F5, F6, F8, F11 and F12 each move focus to the same-named control and raise its click. F7
    ''' and Escape both go to F7. Returning True stops further handling of those keys. Ctrl+F, End
    ''' and all other keys fall through to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = (Keys.F Or Keys.Control) Then

        ElseIf keyData = Keys.F5 Then 'schein
            F5.Focus()
            F5.PerformClick()
            Return True
        ElseIf keyData = Keys.F6 Then
            F6.Focus()
            F6.PerformClick()
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then
            F7.Focus()
            F7.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then
            F8.Focus()
            F8.PerformClick()
            Return True
        ElseIf keyData = Keys.F11 Then
            F11.Focus()
            F11.PerformClick()
            Return True
        ElseIf keyData = Keys.F12 Then
            F12.Focus()
            F12.PerformClick()
            Return True

        ElseIf keyData = Keys.End Then

        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Only an Enter whose message LParam equals the fixed value 20080415 is turned into a Tab via
    ''' SendKeys and consumed. Every other Enter, and every other key, goes to the base handling
    ''' unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            Dim i As Int32 = msg.LParam
            If i = 20080415 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function InitPGM() As Boolean
        Return True

    End Function

    ''' <summary>
    ''' Copies an integer field of a DataRow into a combo. A field whose text is empty, which
    ''' includes DBNull, sets the combo's Value to Nothing. Otherwise CType converts the value and
    ''' throws on text that is not a number. A fractional value is rounded to the nearest even
    ''' integer, so 2.5 becomes 2 and 3.5 becomes 4. A field name the row's table lacks makes Item
    ''' throw.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As System.Data.DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If ue_dr.Item(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CType(ue_dr.Item(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub


End Class
