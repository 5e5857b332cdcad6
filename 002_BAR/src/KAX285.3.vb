' Sets up the EXANZ grid when its layout is initialized, then styles and totals its rows in one
' pass. Band 0 is shaped into a single group "T1", and a fixed list of sixteen columns gets
' captions, widths, alignment, number formats and a fixed visible order; every other column is
' hidden. Captions come from form members such as Überschr, LV_VA, EP_Eigen and Bieter_01 to
' Bieter_05, and each EPn/GPn pair is hidden when its Bieter_0n is empty. The rows are then walked
' by the code in the hidden ART column: U rows are shaded, P rows feed running sums of GPE and GP1
' to GP5, and G rows receive those sums. A saved layout is loaded, the grid is translated and then
' shown, in that order, and only when the setup inside the Try block succeeded.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.Printing
Imports combit.ListLabel27
Imports Infragistics.Documents.Excel
Imports Infragistics.Documents.Report
Imports Infragistics.Documents.Report.Document
Imports Infragistics.Documents.Report.Table
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports GL

Partial Public Class KAX285
    Inherits iBSForm


    ''' <summary>
    ''' Runs as the grid's InitializeLayout handler, so all of this is reapplied each time the grid
    ''' builds its layout, for example after a data source is bound. The T1 group is rebuilt from
    ''' scratch and the running sums are locals, so nothing carries over from an earlier run.
    ''' </summary>
    Private Sub EXANZ_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles EXANZ.InitializeLayout
        ' Next free visible position. It starts at 0 and is incremented after each column is
        ' placed, so POS ends at position 0 and GP5 at position 15.
        Dim ColVisPos As Integer

        'EXANZ initialize 

        If ZEBRA_EIN Then iBSuGrid_InitFarben(EXANZ, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V2, POANZ_FARBE_H2)

        ' Any exception while shaping the layout jumps to the Catch, which leaves the handler
        ' before the row pass, the layout load, the translation and Show.
        Try
            'EXANZ sind unsere Positionen
            With e.Layout.Bands(0)
                ' One level and one group named T1. Every column is put into T1 at level 0 in the
                ' loop below, so all columns sit in a single row of cells.
                .LevelCount = 1
                ' Clearing first keeps exactly one group when the handler runs again. The loop
                ' looks up Groups("T1") by key, so the Add has to come before it.
                .Groups.Clear()
                .GroupHeadersVisible = False
                .Groups.Add("T1")

                ' With external sorting, a header click only sets the sort indicator on that one
                ' column. The grid does not reorder the rows itself, so they stay in their data
                ' order unless other code sorts them.
                .Override.HeaderClickAction = HeaderClickAction.ExternalSortSingle
            End With
            ' With the group-by box hidden, users have no drag area for grouping rows by a column.
            e.Layout.GroupByBox.Hidden = True

            ' Every column is stretched or shrunk to fill the grid width, so the Width values set
            ' below act as proportions rather than exact pixels. POS at 200 gets four times the
            ' share of a column set to 50.
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            ' Fills the space below the last data row with blank rows, so a short list still
            ' covers the grid area.
            e.Layout.EmptyRowSettings.ShowEmptyRows = True

            ' Row selectors follow the checked state of tsm_ZEINUM at the moment the layout is
            ' built.
            If tsm_ZEINUM.Checked Then
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
            Else
                e.Layout.Override.RowSelectors = DefaultableBoolean.False
            End If
            e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.VisibleIndex
            ' The selector header becomes the column-chooser button. Only the sixteen configured
            ' columns are offered there, because every other column is excluded from the chooser
            ' in the Case Else branch.
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButton
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
            e.Layout.Override.RowSelectorAppearance.BackColor = System.Drawing.Color.Silver

            e.Layout.Override.MaxSelectedRows = 0

            e.Layout.Override.ShowInkButton = ShowInkButton.Always
            ' Only band 0 is configured. Each of its columns is first reset to read-only and
            ' placed in T1, then tailored by key.
            For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every column starts read-only. Only the EP1 to EP5 branches switch their column
                ' back to AllowEdit, and only when that column is shown, so those are the only
                ' editable cells.
                col.CellActivation = Activation.NoEdit
                col.Group = e.Layout.Bands(0).Groups("T1")

                ' Keys are lower-cased before matching, so a column keyed POS or Pos still reaches
                ' the "pos" case. Any key not listed falls through to Case Else.
                Select Case col.Key.ToLower
                    Case "pos"
                        With col
                            .Header.Caption = Überschr
                            ' Every branch sets HeaderVisible on the same band to False. The
                            ' repeated assignments all have the same effect: the band header stays
                            ' hidden.
                            .Header.Band.HeaderVisible = False
                            .Width = 200
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            .CellAppearance.TextHAlign = HAlign.Left
                            ' Per-column colours are set only when zebra striping is off,
                            ' mirroring the grid-wide call at the top of the handler.
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                        End With
                    Case "lvm"
                        With col
                            .Header.Caption = LV_VA
                            .Header.Band.HeaderVisible = False
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            .CellAppearance.TextHAlign = HAlign.Right
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                            ' LVM shows three decimals with digit grouping. For example, 1234.5
                            ' displays as 1,234.500 under comma grouping and a point decimal. The
                            ' amount columns use two decimals.
                            .Format = "###,###,##0.000"

                        End With
                    Case "me_"
                        With col
                            .Header.Caption = "ME"
                            .Header.Band.HeaderVisible = False
                            .Width = 30
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                        End With
                    Case "pa_"
                        With col
                            .Header.Caption = "PA"
                            .Header.Band.HeaderVisible = False
                            .Width = 30
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .CellAppearance.TextHAlign = HAlign.Left
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                        End With

                    Case "epe"
                        With col
                            .Header.Caption = EP_Eigen
                            .Header.Band.HeaderVisible = False
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            .CellAppearance.TextHAlign = HAlign.Right
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                            ' EPE, GPE and all EPn/GPn columns share this two-decimal mask. The G
                            ' rows later write strings built with the same mask into GPE and GP1
                            ' to GP5.
                            .Format = "###,###,##0.00"
                        End With

                    Case "gpe"
                        With col
                            .Header.Caption = "Σ Eigen"
                            .Header.Band.HeaderVisible = False
                            .Width = 50
                            .Header.Appearance.TextHAlign = HAlign.Center
                            .Header.ToolTipText = ""
                            .Header.Appearance.BackColor = HeaderFarbe
                            .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                            .CellAppearance.TextHAlign = HAlign.Right
                            If Not ZEBRA_EIN Then
                                .CellAppearance.ForeColor = OZANZ_FARBE_V
                                .CellAppearance.BackColor = OZANZ_FARBE_H
                            End If
                            .AllowRowFiltering = DefaultableBoolean.False
                            .Level = 0
                            .Format = "###,###,##0.00"
                        End With

                    Case "ep1"
                        ' EP1 and GP1 are both hidden when Bieter_01 is empty and both shown
                        ' otherwise. The same pairing repeats for 2 to 5, so this handler never
                        ' shows one column of a pair without the other.
                        If Bieter_01 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                .Header.Caption = Bieter_01
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                ' Unlike every other column, the EPn cells stay editable,
                                ' overriding the NoEdit set at the top of the loop.
                                .CellActivation = Activation.AllowEdit
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If

                    Case "gp1"
                        If Bieter_01 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                ' Sum captions use at most the first five characters of the name.
                                ' A Bieter_01 of "ABCDEFG" (seven characters) gives "Σ ABCDE",
                                ' while "ABC" gives "Σ ABC".
                                If Bieter_01.Length > 5 Then
                                    .Header.Caption = "Σ " & Bieter_01.Substring(0, 5)
                                Else
                                    .Header.Caption = "Σ " & Bieter_01
                                End If
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If


                    Case "ep2"
                        If Bieter_02 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                .Header.Caption = Bieter_02
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.AllowEdit
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "gp2"
                        If Bieter_02 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                If Bieter_02.Length > 5 Then
                                    .Header.Caption = "Σ " & Bieter_02.Substring(0, 5)
                                Else
                                    .Header.Caption = "Σ " & Bieter_02
                                End If
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "ep3"
                        If Bieter_03 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                .Header.Caption = Bieter_03
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.AllowEdit
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "gp3"
                        If Bieter_03 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                If Bieter_03.Length > 5 Then
                                    .Header.Caption = "Σ " & Bieter_03.Substring(0, 5)
                                Else
                                    .Header.Caption = "Σ " & Bieter_03
                                End If
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "ep4"
                        If Bieter_04 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                .Header.Caption = Bieter_04
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.AllowEdit
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "gp4"
                        If Bieter_04 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                If Bieter_04.Length > 5 Then
                                    .Header.Caption = "Σ " & Bieter_04.Substring(0, 5)
                                Else
                                    .Header.Caption = "Σ " & Bieter_04
                                End If
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "ep5"
                        If Bieter_05 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                .Header.Caption = Bieter_05
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .CellActivation = Activation.AllowEdit
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    Case "gp5"
                        If Bieter_05 = "" Then
                            col.Hidden = True
                        Else
                            With col
                                If Bieter_05.Length > 5 Then
                                    .Header.Caption = "Σ " & Bieter_05.Substring(0, 5)
                                Else
                                    .Header.Caption = "Σ " & Bieter_05
                                End If
                                .Header.Band.HeaderVisible = False
                                .Width = 50
                                .Header.Appearance.TextHAlign = HAlign.Center
                                .Header.ToolTipText = ""
                                .Header.Appearance.BackColor = HeaderFarbe
                                .Header.Appearance.FontData.Bold = DefaultableBoolean.True
                                .CellAppearance.TextHAlign = HAlign.Right
                                If Not ZEBRA_EIN Then
                                    .CellAppearance.ForeColor = OZANZ_FARBE_V
                                    .CellAppearance.BackColor = OZANZ_FARBE_H
                                End If
                                .AllowRowFiltering = DefaultableBoolean.False
                                .Level = 0
                                .Format = "###,###,##0.00"
                            End With
                        End If
                    ' Any column outside the sixteen, including ART, which the row pass reads, is
                    ' hidden.
                    Case Else
                        col.Hidden = True
                        ' Excluding the column from the chooser means users cannot bring it back
                        ' through the selector header button. Its values can still be read, as the
                        ' row pass does with ART.
                        col.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
                End Select
            Next
            ' Fixes the left-to-right order regardless of the column order in the data source:
            ' POS, LVM, ME_, PA_, EPE, GPE, then EP1/GP1 through EP5/GP5 in pairs. Hidden pairs
            ' still take a position, so the visible columns keep this relative order.
            ColVisPos = 0
            e.Layout.Bands(0).Columns("POS").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("LVM").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("PA_").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EPE").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GPE").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EP1").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GP1").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EP2").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GP2").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EP3").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GP3").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EP4").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GP4").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("EP5").Header.VisiblePosition = ColVisPos : ColVisPos += 1
            e.Layout.Bands(0).Columns("GP5").Header.VisiblePosition = ColVisPos : ColVisPos += 1
        Catch ex As Exception
            ' Builds a Fehlermeldung from the current stack trace and the caught exception.
            ' Nothing is rethrown, so whoever raised the event does not see the error.
            Dim trace As New StackTrace()
            Dim FehlerX As New Fehlermeldung(trace, ex, False, "")
            ' Leaving here skips the row styling and totals, the layout load, iBSTranslateGrid and
            ' EXANZ.Show. A failure in the setup therefore leaves the grid unshown by this
            ' handler.
            Exit Sub
        End Try

        ' Running sums for the six amount columns. They start at zero once per call and are never
        ' reset inside the loop, so each G row receives the total of all P rows above it, not only
        ' those since the previous G row. For example, P rows with GPE 10 and 20, then a G row,
        ' then a P row with 5, then a G row, give 30.00 and 35.00.
        Dim GP_E As Decimal = 0
        Dim GP_1 As Decimal = 0
        Dim GP_2 As Decimal = 0
        Dim GP_3 As Decimal = 0
        Dim GP_4 As Decimal = 0
        Dim GP_5 As Decimal = 0


        ' Rows are visited in index order, which the running sums depend on: a G row only sees P
        ' rows with a lower index.
        For i As Integer = 0 To EXANZ.Rows.Count - 1
            ' ART picks the treatment of each row: U is shaded, P is summed, G is bolded and gets
            ' totals, N is bolded, and D is bolded and underlined. Any other code leaves the row
            ' untouched.
            If iBSStr(EXANZ.Rows(i).Cells("ART").Value) = "U" Then
                ' Only U rows at indices 0 to 3 are shaded grey with a bold POS. A U row at index
                ' 4 or later gets no styling at all.
                If i < 4 Then
                    EXANZ.Rows(i).Cells("POS").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("LVM").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("ME_").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("PA_").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EPE").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GPE").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EP1").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GP1").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EP2").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GP2").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EP3").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GP3").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EP4").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GP4").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("EP5").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("GP5").Appearance.BackColor = Color.LightGray
                    EXANZ.Rows(i).Cells("POS").Appearance.FontData.Bold = DefaultableBoolean.True
                End If
            ElseIf iBSStr(EXANZ.Rows(i).Cells("ART").Value) = "P" Then
                ' P rows add their cell values, converted by iBSDec, even when the matching GPn
                ' column is hidden. The P row's own cells are not restyled.
                GP_E += iBSDec(EXANZ.Rows(i).Cells("GPE").Value)
                GP_1 += iBSDec(EXANZ.Rows(i).Cells("GP1").Value)
                GP_2 += iBSDec(EXANZ.Rows(i).Cells("GP2").Value)
                GP_3 += iBSDec(EXANZ.Rows(i).Cells("GP3").Value)
                GP_4 += iBSDec(EXANZ.Rows(i).Cells("GP4").Value)
                GP_5 += iBSDec(EXANZ.Rows(i).Cells("GP5").Value)
            ElseIf iBSStr(EXANZ.Rows(i).Cells("ART").Value) = "G" Then
                EXANZ.Rows(i).Cells("POS").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GPE").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP1").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP2").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP3").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP4").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP5").Appearance.FontData.Bold = DefaultableBoolean.True

                ' Setting Value replaces the G row's cell content with the formatted string, not
                ' only its display. Separators follow the current culture, so 1234.5 becomes
                ' 1,234.50 or 1.234,50.
                EXANZ.Rows(i).Cells("GPE").Value = GP_E.ToString("###,###,##0.00")
                EXANZ.Rows(i).Cells("GP1").Value = GP_1.ToString("###,###,##0.00")
                EXANZ.Rows(i).Cells("GP2").Value = GP_2.ToString("###,###,##0.00")
                EXANZ.Rows(i).Cells("GP3").Value = GP_3.ToString("###,###,##0.00")
                EXANZ.Rows(i).Cells("GP4").Value = GP_4.ToString("###,###,##0.00")
                EXANZ.Rows(i).Cells("GP5").Value = GP_5.ToString("###,###,##0.00")

            ElseIf iBSStr(EXANZ.Rows(i).Cells("ART").Value) = "N" Then
                ' N rows are only emphasised. They get the same bold cells as a G row, but no
                ' totals are written into them.
                EXANZ.Rows(i).Cells("POS").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GPE").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP1").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP2").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP3").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP4").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP5").Appearance.FontData.Bold = DefaultableBoolean.True
            ElseIf iBSStr(EXANZ.Rows(i).Cells("ART").Value) = "D" Then
                EXANZ.Rows(i).Cells("POS").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GPE").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP1").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP2").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP3").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP4").Appearance.FontData.Bold = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP5").Appearance.FontData.Bold = DefaultableBoolean.True

                EXANZ.Rows(i).Cells("POS").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GPE").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP1").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP2").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP3").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP4").Appearance.FontData.Underline = DefaultableBoolean.True
                EXANZ.Rows(i).Cells("GP5").Appearance.FontData.Underline = DefaultableBoolean.True
            End If
        Next

        ' A stored layout is applied only when EXANZ.iBSLayoutVerwalten is set, and only after all
        ' the defaults above, so whatever it applies is layered over them.
        If EXANZ.iBSLayoutVerwalten Then EXANZ.iBSLayoutLaden()

        ' Translation runs after the layout load, so the captions set here, or those from the
        ' loaded layout, are what iBSTranslateGrid receives.
        iBSTranslateGrid(EXANZ)
        ' Show comes last, so the grid appears only after layout, row styling and translation have
        ' been applied.
        EXANZ.Show()

    End Sub
End Class
