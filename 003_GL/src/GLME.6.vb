' Configures three Infragistics controls on the GLME form as their layouts initialize, and handles
' two user actions. One InitializeLayout handler serves both the category and base-unit dropdowns,
' choosing sort order and column positions by the control's name; a second turns udgMEZO into a
' read-only list of conversions ordered by source unit. The assign button copies the base-unit
' list, narrowed to the chosen category, into a modal GLMEZO dialog and calls LeseGLME with the
' current unit once it closes. The uteME validation blocks a duplicate unit code, but only in the
' NEU variant.
Imports iBSImportModule.iBSTranslate
Partial Public Class GLME
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Dropdown Kategorie:ucboKATEGORIE"
    ''' <summary>
    ''' Shared by ucboKATEGORIE and ucboGRUND_ME_Text; sender is cast to iBSuCombo, so both must be
    ''' that type. Any exception, such as a missing column key, is caught at the end and handed to
    ''' Fehlermeldung.
    ''' </summary>
    Private Sub ucboKATEGORIE_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboKATEGORIE.InitializeLayout, ucboGRUND_ME_Text.InitializeLayout
        Try
            Dim ucbo As CYLARIA.ENTW.iBS.iBSuCombo = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuCombo)
            Dim usort As Infragistics.Win.UltraWinGrid.UltraGridBand = ucbo.DisplayLayout.Bands(0)
            With e.Layout
                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver
            End With

            With usort
                .ColHeadersVisible = False
                .HeaderVisible = False

                e.Layout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard

                ' Both sides are upper-cased, so the match ignores case but depends on the
                ' control's Name; a combo whose name matches neither branch gets no sort and no
                ' column positions.
                If ucbo.Name.ToUpper = "ucboKATEGORIE".ToUpper Then
                    ' The second argument False means ascending, so categories list alphabetically
                    ' by BEZ.
                    .SortedColumns.Add("BEZ", False)
                ElseIf ucbo.Name.ToUpper = "ucboGRUND_ME_Text".ToUpper Then
                    .SortedColumns.Add("TEXT", False)
                End If

                'Columneigenschaften im aktuellen UltraGridBand (0) einstellen
                For Each ucol As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    Select Case ucol.Key.ToUpper
                        Case "ME"
                            With ucol
                                ' The width is set to 1 before autosizing, so the final width is
                                ' the one computed from the content of the visible rows.
                                .Width = 1
                                Call .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            End With
                        Case "BEZ"
                            With ucol
                                .Width = 1
                                Call .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            End With
                        Case "TEXT"
                            With ucol
                                .Width = 1
                                Call .PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows)
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                            End With
                        ' Only ME, BEZ and TEXT stay visible; any other column in the source, such
                        ' as the KATEGORIE column filtered in ubtnZuordnen_Click, is kept but
                        ' hidden.
                        Case Else
                            ucol.Hidden = True
                    End Select
                Next ucol


                ' For the category combo BEZ ends up at position 0; for the base-unit combo ME is
                ' at 0 and TEXT at 1, so the code shows left of its text.
                Dim intSort As Integer = 0
                If ucbo.Name.ToUpper = "ucboKATEGORIE".ToUpper Then
                    .Columns("BEZ").Header.VisiblePosition = intSort
                    intSort += 1
                ElseIf ucbo.Name.ToUpper = "ucboGRUND_ME_Text".ToUpper Then
                    .Columns("ME").Header.VisiblePosition = intSort
                    intSort += 1
                    .Columns("TEXT").Header.VisiblePosition = intSort
                    intSort += 1
                End If
            End With
        Catch ex As Exception
            Dim ff As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' The iBSuGrid cast fixes the sender's type; band 0 is the only band configured.
    ''' </summary>
    Private Sub udgMEZO_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles udgMEZO.InitializeLayout
        Try
            Dim udg As CYLARIA.ENTW.iBS.iBSuGrid = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuGrid)
            Dim uband As Infragistics.Win.UltraWinGrid.UltraGridBand = udg.DisplayLayout.Bands(0)
            With e.Layout
                .EmptyRowSettings.ShowEmptyRows = True
                .ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill  'damit Scrollbars verschwinden
                .UseFixedHeaders = True
                .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
                .Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                .Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                .Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
                .Override.FixedHeaderIndicator = Infragistics.Win.UltraWinGrid.FixedHeaderIndicator.Button

                .Override.CellAppearance.BorderColor = Color.Silver
                .Override.RowAppearance.BorderColor = Color.Silver
                .Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
                .Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
                .Override.CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                ' With RowSelect and the per-column Disabled activation below, clicking selects a
                ' whole row and no cell can be edited.
                .Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
                .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Default
                .Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
                .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
                .Override.HeaderStyle = Infragistics.Win.HeaderStyle.Standard
            End With
            iBSuGrid_InitializeFilterRow(udg)

            With uband
                ' Starts with the rows sorted ascending by QUELL_ME, which is also the value shown
                ' as the scroll tip while dragging the scrollbar.
                .SortedColumns.Add("QUELL_ME", False)
                .ScrollTipField = "QUELL_ME"


                'Columneigenschaften im aktuellen UltraGridBand (0) einstellen
                For Each ucol As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                    ' Every column is disabled, including those hidden below, so the grid is
                    ' display-only.
                    ucol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
                    Select Case ucol.Key.ToLower
                        Case "ein"
                            With ucol
                                ' Headers carry no captions; the three data columns describe
                                ' themselves through tooltips instead.
                                .Header.Caption = ""
                                .Width = 20
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            End With
                        Case "quell_me"
                            With ucol
                                .Header.Caption = ""
                                .Width = 55
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Mengeneinheit 1"
                            End With
                        Case "ent"
                            With ucol
                                .Header.Caption = ""
                                .Width = 18
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            End With
                        Case "faktor"
                            With ucol
                                .Header.Caption = ""
                                .Width = 150
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                                .Header.ToolTipText = "Faktor"
                                ' N6 shows six decimals, so a factor of 0.001 displays as 0.001000
                                ' and 1000 as 1,000.000000, with separators taken from the current
                                ' culture.
                                .Format = "N6"
                            End With
                        Case "ziel_me"
                            With ucol
                                .Header.Caption = ""
                                .Width = 55
                                .CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                                .Header.ToolTipText = "Mengeneinheit 2"
                            End With
                        ' Unlisted columns are hidden and also kept out of the column chooser, so
                        ' the user cannot bring them back.
                        Case Else
                            ucol.Hidden = True
                            ucol.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next ucol


                ' Left to right the row reads FAKTOR, QUELL_ME, ENT, EIN, ZIEL_ME, which overrides
                ' the order of the data source.
                Dim intSort As Integer = 0
                .Columns("FAKTOR").Header.VisiblePosition = intSort
                intSort += 1
                .Columns("QUELL_ME").Header.VisiblePosition = intSort
                intSort += 1
                .Columns("ENT").Header.VisiblePosition = intSort
                intSort += 1
                .Columns("EIN").Header.VisiblePosition = intSort
                intSort += 1
                .Columns("ZIEL_ME").Header.VisiblePosition = intSort
                intSort += 1
            End With

            iBSTranslateGrid(udg)
        Catch ex As Exception
            ' Fehlermeldung!
            Dim fm As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub
#Region "Button Me zuordnen"
    ''' <summary>
    ''' An empty source list or empty category result ends the handler silently, with no dialog
    ''' shown.
    ''' </summary>
    Private Sub ubtnZuordnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ubtnZuordnen.Click
        Try
            Dim dtab As New DataTable
            Dim d1 As DataView
            Try
                ' ToTable copies the rows the combo's view currently exposes into a new table, so
                ' the filter below leaves the combo's own list unchanged; a DataSource that is not
                ' a DataView throws here.
                dtab = DirectCast(DirectCast(ucboGRUND_ME_Text.DataSource, DataView).ToTable, DataTable)
                If dtab.Rows.Count = 0 Then Exit Sub

                d1 = New DataView(dtab)
                ' The category value is turned into an integer for the filter expression, e.g. a
                ' value of 3 gives "KATEGORIE = 3"; this needs a KATEGORIE column in the source.
                d1.RowFilter = "KATEGORIE = " & iBSInt(ucboKATEGORIE.Value)
                If d1.Count = 0 Then Exit Sub
            Catch ex As Exception
                Exit Sub
            End Try


            ' A second copy holds only the filtered rows; the added INAKTIV column starts as
            ' DBNull in each of them.
            Dim dtab1 As DataTable = d1.ToTable
            dtab1.Columns.Add("INAKTIV", GetType(Boolean))

            Dim d2 As New DataView(dtab1)

            Dim dlgMEZO As New GLMEZO

            dlgMEZO.uteME.Value = iBSStr(uteME.Value)
            dlgMEZO.uteTEXT.Value = iBSStr(uteTEXT.Value)
            ' ActiveRow can be Nothing even when a value is set, so the category text is filled
            ' only when a row is active.
            If ucboKATEGORIE.ActiveRow IsNot Nothing Then
                dlgMEZO.uteKategorie.Value = iBSStr(ucboKATEGORIE.ActiveRow.Cells(ucboKATEGORIE.DisplayMember).Value)
            End If

            dlgMEZO.ucboZIEL_ME_Text.DataSource = d2
            ' Display and value members are copied from the base-unit combo so both dialog combos
            ' show and return the same columns.
            dlgMEZO.ucboZIEL_ME_Text.DisplayMember = ucboGRUND_ME_Text.DisplayMember
            dlgMEZO.ucboZIEL_ME_Text.ValueMember = ucboGRUND_ME_Text.ValueMember

            dlgMEZO.ucbo_uZIEL_ME_Text.DataSource = d2
            dlgMEZO.ucbo_uZIEL_ME_Text.DisplayMember = ucboGRUND_ME_Text.DisplayMember
            dlgMEZO.ucbo_uZIEL_ME_Text.ValueMember = ucboGRUND_ME_Text.ValueMember
            ' ShowDialog blocks until the dialog closes; its result is not checked, so LeseGLME
            ' runs after every close, including a cancel.
            dlgMEZO.ShowDialog()
            dlgMEZO.Dispose()
            LeseGLME(iBSStr(uteME.Value))
        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
#End Region
    Private Sub uteME_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uteME.Validating
        Try
            ' Leaving the field is allowed unless a duplicate is found below.
            e.Cancel = False

            ' Only new records are checked, so editing an existing unit never triggers the
            ' duplicate message.
            If iBSVariante = iBSEnumVariante.NEU Then
                ' The udgAnzeige data source must be a DataView; any other type throws, which ends
                ' in Fehlermeldung and leaves e.Cancel False.
                Dim dv1 As DataView = DirectCast(udgAnzeige.DataSource, DataView)

                Dim iBSFiltersave As String = iBSStr(dv1.RowFilter)
                dv1.RowFilter = ""
                Dim iBSuTextEditor As CYLARIA.ENTW.iBS.iBSuTextEditor = DirectCast(sender, CYLARIA.ENTW.iBS.iBSuTextEditor)

                ' All rows of the grid view are compared; its RowFilter is set aside meanwhile.
                For i = 0 To dv1.Count - 1 Step 1
                    Dim drv1 As DataRowView = dv1.Item(i)
                    ' Both sides are trimmed, so "kg " entered against a stored "kg" counts as a
                    ' duplicate.
                    If iBSStr(drv1("ME")).Trim = iBSStr(iBSuTextEditor.Text).Trim Then
                        MessageBox.Show("Mengeneinheit <" + iBSStr(iBSuTextEditor.Text) + "> ist schon vorhanden", "Achtung !",
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Clearing the text and cancelling keeps focus in the editor until a
                        ' different code is entered.
                        iBSuTextEditor.Text = ""
                        e.Cancel = True
                        ' The saved filter is put back before the early exit; without it the grid
                        ' would stay unfiltered.
                        dv1.RowFilter = iBSFiltersave
                        Exit Sub
                    End If
                Next
                dv1.RowFilter = iBSFiltersave

            End If

        Catch ex As Exception
            Dim fm As New Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub

End Class
