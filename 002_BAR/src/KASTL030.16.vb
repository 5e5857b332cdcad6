' Sets up the XXANZ hierarchical grid as a display-only view, loads the selected number when a
' cell is clicked, and maps function keys to the form's buttons. The tlgru flag chooses one of two
' layouts. One is a fixed two-band layout that shows only the "bez" column. The other shows only
' "tx", and the tlst1 to tlst3 values decide how many child bands are styled. A cell click copies
' the row's TNR or OZ value into H_NUMMER and calls L_ANZ, with magru and matre choosing the
' column and whether expansion toggles. Scroll, expand and collapse events all set the form-level
' KeineEvents flag.
Option Explicit On
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports CYLARIA.ENTW.iBS
Imports System.Net.NetworkInformation
Imports Aloaha.ZUGFeRD
Imports System.Reflection.BindingFlags
Imports System.Data.OleDb
Imports Infragistics.Documents.Excel
Imports Infragistics.Shared


Partial Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Runs when the grid's layout is initialised. Both branches make cells read-only, hide column
    ''' headers and all but one text column, and colour that column dark red on gray. They differ in
    ''' the column key, in how many child bands are styled, and in what follows the styling.
    ''' </summary>
    Private Sub XXANZ_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles XXANZ.InitializeLayout

        ' Opaque dark red (alpha &HFF), used for the visible text column and later for the active
        ' row's text.
        Dim achtungsrot_zahl As System.Drawing.Color = System.Drawing.Color.FromArgb(&HFF, &H82, &H0, &H0)
        ' Light gray with the same components as Color.Silver, used as cell and active-row
        ' background.
        Dim grau_gittergrau As System.Drawing.Color = System.Drawing.Color.FromArgb(&HC0, &HC0, &HC0)

        ' With tlgru set, the layout is a fixed two bands keyed on "bez". Otherwise the "tx"
        ' layout with a variable band count is used.
        If tlgru = True Then
            Try
                Dim mygrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                mygrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)
                Dim ibs0 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(0)
                ibs0.ColHeadersVisible = False
                ' ibs0.Layout is the grid's whole layout, so these colours become the base
                ' appearance for every band, not only band 0.
                ibs0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                ibs0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                With e.Layout
                    .EmptyRowSettings.ShowEmptyRows = False
                    .ScrollBounds = ScrollBounds.ScrollToLastItem
                    .UseFixedHeaders = False
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                End With

                'Work-Around 
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                ' The Silver border colours set here are replaced further down by OZANZ_FARBE_H,
                ' which is the value the grid keeps.
                With e.Layout.Override
                    .FixedHeaderIndicator = FixedHeaderIndicator.Button
                    .CellAppearance.BorderColor = Color.Silver
                    .RowAppearance.BorderColor = Color.Silver
                End With

                ' Rows cannot be added or deleted through the grid, and every shown column gets
                ' NoEdit below, so the grid only displays data.
                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                ' A click on any cell selects the whole row, which lets ClickCell read its values
                ' from ActiveRow.
                e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle() = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                ' CheckOnExpand shows the expand indicator until a row is first expanded, then
                ' removes it if the row turns out to have no children.
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True


                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H


                ' Of the two border styles assigned in a row, Solid is the one in effect.
                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Row
                e.Layout.Override.RowSpacingAfter = -10

                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                ' Keys are compared lower-cased, so "BEZ" or "Bez" also match. Every other column
                ' of the band is hidden.
                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs0.Columns
                    col.CellActivation = Activation.NoEdit

                    Select Case col.Key.ToLower

                        Case "bez"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = HAlign.Left

                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = achtungsrot_zahl
                            col.CellAppearance.BackColor = grau_gittergrau
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' This branch needs a second band. Indexing a band that does not exist raises an
                ' exception, and the catch then ends the handler before the grid is shown.
                Dim ibs1 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(1)
                ibs1.ColHeadersVisible = False


                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs1.Columns
                    col.CellActivation = Activation.NoEdit

                    Select Case col.Key.ToLower

                        Case "bez"
                            col.CellAppearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = achtungsrot_zahl
                            col.CellAppearance.BackColor = grau_gittergrau
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            col.Hidden = True
                    End Select

                Next
            Catch ex As Exception
                ' The exception and a fresh stack trace go to GL.Fehlermeldung with showError
                ' False and an empty message. Exit Sub then skips the Show call below.
                Dim myStack As New StackTrace
                Dim myEx As Exception = ex
                Dim showError As Boolean = False
                Dim msg As String = ""
                Dim myGL As New GL.Fehlermeldung(myStack, myEx, showError, msg)
                Exit Sub
            End Try

            ' Reached only in the tlgru layout, and only when all styling above succeeded.
            Me.XXANZ.Show()

        Else
            ' This layout styles band 0 and then as many child bands as the tlst values call for.
            ' It then styles active rows in all bands, loads a saved layout if enabled and
            ' translates the grid.
            Try

                Dim mygrid As CYLARIA.ENTW.iBS.iBSuGrid = Nothing
                mygrid = CType(sender, CYLARIA.ENTW.iBS.iBSuGrid)

                Dim ibs0 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(0)
                ibs0.ColHeadersVisible = False
                ibs0.Layout.Appearance.ForeColor = OZANZ_FARBE_V
                ibs0.Layout.Appearance.BackColor = OZANZ_FARBE_H

                With e.Layout
                    .EmptyRowSettings.ShowEmptyRows = False
                    .ScrollBounds = ScrollBounds.ScrollToLastItem
                    .UseFixedHeaders = False
                    .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
                End With

                'Work-Around 
                e.Layout.Override.AllowRowFiltering = DefaultableBoolean.False
                With e.Layout.Override
                    .FixedHeaderIndicator = FixedHeaderIndicator.Button
                    .CellAppearance.BorderColor = Color.Silver
                    .RowAppearance.BorderColor = Color.Silver
                End With

                e.Layout.Override.AllowAddNew = AllowAddNew.No
                e.Layout.Override.AllowDelete = DefaultableBoolean.False
                e.Layout.Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle

                e.Layout.Override.CellClickAction = CellClickAction.RowSelect

                e.Layout.Override.RowSelectors = DefaultableBoolean.False
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.ListIndex
                e.Layout.Override.RowSelectorHeaderStyle() = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default

                e.Layout.Override.SelectTypeCell = SelectType.Single
                e.Layout.Override.SelectTypeCol = SelectType.None
                e.Layout.Override.SelectTypeRow = SelectType.Single
                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
                e.Layout.Override.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.CheckOnExpand
                e.Layout.GroupByBox.Hidden = True


                e.Layout.Override.RowAppearance.BorderColor = Color.Transparent

                e.Layout.Override.RowAppearance.BorderColor = OZANZ_FARBE_H
                e.Layout.Override.CellAppearance.BorderColor = OZANZ_FARBE_H


                e.Layout.BorderStyle = UIElementBorderStyle.TwoColor
                e.Layout.BorderStyle = UIElementBorderStyle.Solid

                e.Layout.Override.RowLayoutCellNavigationVertical = RowLayoutCellNavigation.Row
                e.Layout.Override.RowSpacingAfter = -10

                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                XXANZ.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

                For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs0.Columns
                    col.CellActivation = Activation.NoEdit

                    Select Case col.Key.ToLower

                        ' Styled exactly like the "bez" column of the other layout, but keyed on
                        ' "tx".
                        Case "tx"
                            col.Header.Caption = ""
                            col.CellAppearance.TextHAlign = HAlign.Left

                            col.Header.Appearance.TextHAlign = HAlign.Left
                            col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                            col.CellAppearance.ForeColor = achtungsrot_zahl
                            col.CellAppearance.BackColor = grau_gittergrau
                            col.AllowRowFiltering = DefaultableBoolean.False
                        Case Else
                            col.Hidden = True
                    End Select
                Next

                ' The deepest non-zero level wins: tlst3 styles bands 1 to 3, else tlst2 styles
                ' bands 1 and 2, else tlst1 styles band 1. Example: tlst3 = 0, tlst2 = 4, tlst1 =
                ' 2 styles bands 1 and 2. With all three at zero, no child band has its columns
                ' hidden.
                If tlst3 > 0 Then
                    Dim ibs1 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(1)
                    ibs1.ColHeadersVisible = False


                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                    Dim ibs2 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(2)
                    ibs2.ColHeadersVisible = False


                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                    ' Bands(3) must exist whenever tlst3 is positive, otherwise the index throws
                    ' and the rest of the method is skipped.
                    Dim ibs3 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(3)
                    ibs3.ColHeadersVisible = False


                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs3.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf tlst2 > 0 Then
                    Dim ibs1 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(1)
                    ibs1.ColHeadersVisible = False


                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next
                    Dim ibs2 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(2)
                    ibs2.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs2.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                ElseIf tlst1 > 0 Then
                    Dim ibs1 As UltraGridBand = DirectCast(mygrid, Infragistics.Win.UltraWinGrid.UltraGridBase).DisplayLayout.Bands(1)
                    ibs1.ColHeadersVisible = False

                    For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In ibs1.Columns
                        col.CellActivation = Activation.NoEdit

                        Select Case col.Key.ToLower

                            Case "tx"
                                col.CellAppearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.TextHAlign = HAlign.Left
                                col.Header.Appearance.BackColor = Global.BAR.BAR_Global.HeaderFarbe
                                col.CellAppearance.ForeColor = achtungsrot_zahl
                                col.CellAppearance.BackColor = grau_gittergrau
                                col.AllowRowFiltering = DefaultableBoolean.False
                            Case Else
                                col.Hidden = True
                        End Select
                    Next

                End If


            Catch ex As Exception
                ' A failure here also skips the active-row styling, the layout load and the
                ' translation below.
                Dim myStack As New StackTrace
                Dim myEx As Exception = ex
                Dim showError As Boolean = False
                Dim msg As String = ""
                Dim myGL As New GL.Fehlermeldung(myStack, myEx, showError, msg)
                Exit Sub
            End Try



            Dim enuBand_SP As BandEnumerator

            Try

                ' Walks every band, including any not styled above, so the active row shows the
                ' same dark red on gray at every level.
                enuBand_SP = XXANZ.DisplayLayout.Bands.GetEnumerator()
                Do While enuBand_SP.MoveNext()
                    Dim b As UltraGridBand
                    b = enuBand_SP.Current
                    With b.Override
                        .ActiveRowAppearance.ForeColor = achtungsrot_zahl
                        .ActiveRowAppearance.BackColor = grau_gittergrau
                    End With
                Loop
            Catch ex As Exception
                Dim myStack As New StackTrace
                Dim myEx As Exception = ex
                Dim showError As Boolean = False
                Dim msg As String = ""
                Dim myGL As New GL.Fehlermeldung(myStack, myEx, showError, msg)
                Exit Sub
            End Try

            ' The saved layout is loaded only after all code styling is done, and only when the
            ' grid manages its layout.
            If Me.XXANZ.iBSLayoutVerwalten Then
                XXANZ.iBSLayoutLaden()
            End If
            GL.iBSTranslate.iBSTranslateGrid(XXANZ)


        End If

    End Sub
    Private Sub XXANZ_AfterRowRegionScroll(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles XXANZ.AfterRowRegionScroll
        ' Any row-region scroll sets the form-level KeineEvents flag. Expanding and collapsing
        ' below set it too, so any of these three events leaves it True.
        KeineEvents = True
    End Sub
    Private Sub XXANZ_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles XXANZ.MouseDoubleClick
        ' Expands the active row. The two False arguments are the shift and control states passed
        ' with the action.
        Me.XXANZ.PerformAction(UltraGridAction.ExpandRow, False, False)
    End Sub
    Private Sub XXANZ_AfterRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowExpanded
        KeineEvents = True
    End Sub
    Private Sub XXANZ_AfterRowCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles XXANZ.AfterRowCollapsed
        KeineEvents = True
    End Sub
    Private Sub XXANZ_ClickCell(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles XXANZ.ClickCell

        ' Any exception in this handler is swallowed, including one from a missing ActiveRow. In
        ' that case H_NUMMER may already hold the new value even if L_ANZ never ran.
        Try
            Try
                ' magru is checked before matre, so with both set the TNR path is taken. If
                ' reading TNR or L_ANZ throws, for example when the band has no TNR column, the
                ' click toggles the row's expansion instead.
                If magru = True Then
                    Try
                        Me.H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("TNR").Value).Trim
                        L_ANZ()
                    Catch ex As Exception
                        If XXANZ.ActiveRow.Expanded = True Then
                            XXANZ.PerformAction(UltraGridAction.CollapseRow)
                        Else
                            XXANZ.PerformAction(UltraGridAction.ExpandRow)
                        End If
                    End Try

                    ' Returning here keeps the OZ lookup at the end from also running for magru
                    ' clicks.
                    Exit Sub
                ElseIf matre = True Then

                    Me.H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim

                    ' L_ANZ runs only when OZ is longer than the sum of mast1 to mast5. With
                    ' lengths 2, 2, 2, 0, 0 (sum 6), "0102030" has 7 characters and loads, while
                    ' "010203" only expands or collapses.
                    If Me.H_NUMMER.Value.Length > mast1 + mast2 + mast3 + mast4 + mast5 Then L_ANZ()

                    ' In matre mode every click toggles expansion, whether or not L_ANZ ran.
                    If XXANZ.ActiveRow.Expanded = True Then
                        XXANZ.PerformAction(UltraGridAction.CollapseRow)
                    Else
                        XXANZ.PerformAction(UltraGridAction.ExpandRow)
                    End If

                    Exit Sub
                End If

                ' With neither flag set, the OZ value is loaded and the row's expansion is left as
                ' it is.
                Me.H_NUMMER.Value = GL.GLModule.iBSStr(XXANZ.ActiveRow.Cells("OZ").Value).Trim

                L_ANZ()
            Catch ex As Exception

                'sehr Seltsam. CollapseRow löst eine Exeption aus, wenn die Zeile noch nicht expandied war!

            End Try

        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Catches function keys before controls see them. Each mapped key focuses its button, clicks
    ''' it and returns True so the key goes no further. keyData includes modifiers, so Shift+F5 does
    ''' not match F5 and reaches the base handler.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.F Or Keys.Control


            Case Keys.F5
                ' Moving focus first makes the previously focused control lose focus, so its leave
                ' and validation events run before the button's click handler.
                Me.F5.Focus()
                Me.F5.PerformClick()
                Return True 'Hier sagt man der Windowsapplication das es bearbeitet ist
            Case Keys.F6
                Me.F6.Focus()
                Me.F6.PerformClick()
                Return True
            ' Escape is handled exactly like F7 and clicks the same button.
            Case Keys.F7, Keys.Escape
                Me.F7.Focus()
                Me.F7.PerformClick()
                Return True
            Case Keys.F8
                Me.F8.Focus()
                Me.F8.PerformClick()
                Return True
            Case Keys.F11
                Me.F11.Focus()
                Me.F11.PerformClick()
                Return True
            Case Keys.F12
                Me.F12.Focus()
                Me.F12.PerformClick()
                Return True
            Case Keys.End

        End Select

        'hier wird die base.ProcessDialogKey(keyData)aufgerufen
        'das ist damit Shift+tab funktioniert _>> rückwärtsgehen zwischen den (IBS)Textboxen
        Return MyBase.ProcessDialogKey(keyData)

    End Function

    ''' <summary>
    ''' ProcessCmdKey überprüft jede Menüstruktur/Shortcut auf einen davor definierten Hotkey
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        ' Enter becomes Tab only when the message's LParam equals exactly this value. Any other
        ' Enter, and every other key, goes to the base class unchanged.
        If keyData = Keys.Return Then
            If CInt(msg.LParam) = 20080415 Then
                ' SendKeys queues a Tab keystroke that moves focus to the next control, and
                ' returning True discards the original Enter.
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Does no work and reports success every time.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Return True
    End Function

    ''' <summary>
    ''' Copies an integer field of a data row into a combo box. A DBNull field converts to an empty
    ''' string and so sets the combo to Nothing. "42" or 42 becomes 42, "2.5" rounds to 2 by
    ''' banker's rounding, and a value CType cannot convert, such as "abc", raises an exception to
    ''' the caller.
    ''' </summary>
    Private Sub DB2UCBOInteger(ue_dr As DataRow, ue_FeldName As String, ByRef ue_UCBO As CYLARIA.ENTW.iBS.iBSuCombo)
        If Not ue_dr(ue_FeldName).ToString = "" Then
            ue_UCBO.Value = CType(ue_dr(ue_FeldName), Integer)
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub

End Class
