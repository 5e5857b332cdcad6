' Configures the EKTTL grid of the KABTK215 form each time the grid initializes its layout. All
' columns sit in one hidden group on a single row line. Thirteen known columns get captions,
' widths, colours, edit rights and a fixed left-to-right order, and every other column is hidden.
' L_HOLE_KOA is called just before the KA_ column is bound to the "ka_" value list, and sum
' footers for ENR, STD and EP_ are added only while the band has none. KeineEvents is set at the
' start and cleared at the very end, after any stored user layout and the translation have been
' applied.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System
Imports System.Data.SqlClient
Imports CYLARIA.ENTW.iBS
Imports combit.Reporting

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm
#Region "Deklarationen"
#End Region

    ''' <summary>
    ''' The band setup runs inside a Try, so a missing column key or value list stops the
    ''' configuration at that point instead of letting the exception propagate.
    ''' </summary>
    Private Sub EKTTL_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles EKTTL.InitializeLayout
        ' Opaque light yellow (alpha 255, blue lowered to 210). It is the background for every
        ' visible column except STD and EP_, which use the FARBE_WIF colours.
        Dim mBackColorLightYellow As Color = Color.FromArgb(255, 255, 255, 210)
        ' Set before any grid change and cleared only as the last statement, so anything reading
        ' KeineEvents sees True for the whole configuration.
        KeineEvents = True
        ' These three settings sit outside the Try, so they are applied even if the band setup
        ' below throws.
        EKTTL.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
        EKTTL.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
        EKTTL.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle

        Try
            With e.Layout.Bands(0)
                ' One level, with every column placed in group T1 at Level 0 by the loop below,
                ' lays all columns out on a single row line; the next line hides the group header
                ' itself.
                .LevelCount = 1
                .GroupHeadersVisible = False
                ' Clearing first means a repeated InitializeLayout does not add a second "T1"
                ' group to the band.
                .Groups.Clear()
                .Groups.Add("T1")
                e.Layout.GroupByBox.Hidden = True
                e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
                ' Fills the unused grid area below the data with blank rows rather than empty
                ' background.
                e.Layout.EmptyRowSettings.ShowEmptyRows = True

                ' Called right before the lookup of ValueLists("ka_") on the next lines, which
                ' needs that list to exist by then.
                L_HOLE_KOA()

                ' The DropDownList style lets the user only pick an entry of the bound list, with
                ' no free text. The loop below never touches Style or ValueList, so both survive
                ' it.
                .Columns("KA_").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
                .Columns("KA_").ValueList = EKTTL.DisplayLayout.ValueLists("ka_")
                .Columns("KA_").Group = e.Layout.Bands(0).Groups("T1")
                .Columns("KA_").Level = 0
                'Text in Grossschrift umwandeln
                .Columns("SNR").CharacterCasing = Windows.Forms.CharacterCasing.Upper
                'Erzwungene Eingabe
                EKTTL.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainFocus
                EKTTL.AllowDrop = True
                ' Row selectors 20 pixels wide show each row's index number, with the docs_32
                ' image in their header and a silver background.
                e.Layout.Override.RowSelectors = DefaultableBoolean.True
                e.Layout.Override.RowSelectorWidth = 20
                e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
                e.Layout.Override.RowSelectorHeaderStyle = Infragistics.Win.UltraWinGrid.RowSelectorHeaderStyle.Default
                e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
                e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
                e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard
                ' Resetting clears the active row and cell appearances. The dark blue border set
                ' here and the Azure back colour set after the Try are then the only active-cell
                ' styling.
                e.Layout.Override.ActiveRowAppearance.Reset()
                e.Layout.Override.ActiveCellAppearance.Reset()
                ' At most 100 rows can be selected at once.
                e.Layout.Override.MaxSelectedRows = 100
                e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable
                ' The thickness comes from the form's ActiveCellBorderThickness member and is
                ' reused for the selection overlay border, so the active-cell frame and the
                ' selection frame match.
                e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
                e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
                e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
                e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue
                EKTTL.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
                EKTTL.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
                EKTTL.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight
                ' Enables copy, cut, paste, delete, undo and redo over ranges of selected cells.
                ' The per-column activation set below still decides which cells can actually
                ' change.
                EKTTL.DisplayLayout.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.All

                EKTTL.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
                EKTTL.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue
                ' Like SNR, SDA turns typed letters to upper case. The column loop does not reset
                ' CharacterCasing, so both settings remain.
                .Columns("SDA").CharacterCasing = Windows.Forms.CharacterCasing.Upper

                ' Every column is first disabled and moved into group T1. Only the listed cases
                ' override the activation, and keys are compared lower-cased, so "ENR" and "enr"
                ' hit the same case.
                For Each oColumn As UltraGridColumn In .Columns
                    oColumn.CellActivation = Activation.Disabled
                    oColumn.Group = .Groups("T1")
                    Select Case oColumn.Key.ToLower
                        ' NoEdit lets the cell be activated and selected but never changed. With
                        ' TabStop off, the Tab key passes over the column.
                        Case "enr"
                            oColumn.Header.Caption = "EKT"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden [Strg+←: TL Ebene]"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 30
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.NoEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.TabStop = False
                        ' SDA can be edited, but with TabStop off the Tab key skips it, so it is
                        ' reached by mouse or arrow keys.
                        Case "sda"
                            oColumn.Header.Caption = "Art"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden [Strg+←: TL Ebene]"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 40
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.TabStop = False
                        ' Bold like ENR and SDA, and editable. Input is capped at 80 characters
                        ' and upper-cased by the setting made before the loop.
                        Case "snr"
                            oColumn.Header.Caption = "Stamm"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden [Strg+<--: TL Ebene]"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 40
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 80
                        ' This and all following columns are not bold, which sets them apart from
                        ' the ENR, SDA and SNR key columns.
                        Case "bez"
                            oColumn.Header.Caption = "Bezeichnung"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 100
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 80
                        ' Limited to four characters.
                        Case "me_"
                            oColumn.Header.Caption = "ME"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 40
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 4
                        ' Only caption, width, colours and a 10-character limit are set here. The
                        ' drop-down style and the "ka_" value list come from the lines before the
                        ' loop.
                        Case "ka_"
                            oColumn.Header.Caption = "KA"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 80
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 10
                        ' Header text is centred while the values are right-aligned, as for KOF,
                        ' BFA, STD and EP_.
                        Case "ein"
                            oColumn.Header.Caption = "Ansatz"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 80
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 15
                        ' Same layout as EIN, but narrower (40 pixels) with a 10-character limit.
                        Case "kof"
                            oColumn.Header.Caption = "KoFak"
                            oColumn.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 40
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 10
                        ' RAF and RAL share a 90-pixel width and an 80-character limit and are
                        ' left-aligned, so their content is treated as text rather than as a
                        ' number.
                        Case "raf"
                            oColumn.Header.Caption = "Faktor"
                            oColumn.Header.ToolTipText = "Rechenansatz für den Faktor für diesen Ansatz"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 90
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 80
                        Case "ral"
                            oColumn.Header.Caption = "Leistung"
                            oColumn.Header.ToolTipText = "Rechenansatz für die Leistung [=Divisor] für diesen Ansatz"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Left
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 90
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.AllowEdit
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.MaxLength = 80
                        ' ActivateOnly lets the cell take focus and its text be selected or
                        ' copied, but not edited. TabStop is off as well.
                        Case "bfa"
                            oColumn.Header.Caption = "Zuschlag"
                            oColumn.Header.ToolTipText = "Zuschlagsfaktor für diese Kostenart"
                            oColumn.Header.Appearance.TextHAlign = HAlign.Center
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 60
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = TLANZ_FARBE_V
                            oColumn.CellAppearance.BackColor = mBackColorLightYellow
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            oColumn.TabStop = False
                        ' STD and EP_ use the FARBE_WIF colour pair instead of light yellow, the
                        ' same pair given to the summary footer. They can be activated but not
                        ' edited, and Tab skips them.
                        Case "std"
                            oColumn.Header.Caption = "h"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.ToolTipText = "Stunden des EKT"
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 50
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = FARBE_WIF_V
                            oColumn.CellAppearance.BackColor = FARBE_WIF_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            ' Three sections: positive, negative and zero. 1234.5 shows as
                            ' "1,234.5000", -2 as "-2.0000", and 0 as an empty cell, because the
                            ' zero section "#" prints nothing.
                            oColumn.Format = "###,###,##0.0000;-###,###,##0.0000;#"
                            ' The edit mask allows a leading minus, nine integer digit places and
                            ' four decimal places, matching the display format.
                            oColumn.MaskInput = "-nnn,nnn,nnn.nnnn"
                            oColumn.TabStop = False
                        Case "ep_"
                            oColumn.Header.Caption = "Preis €"
                            oColumn.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                            oColumn.Header.ToolTipText = "Preis des EKT"
                            oColumn.Header.Appearance.BackColor = HeaderFarbe
                            oColumn.Width = 60
                            oColumn.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                            oColumn.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
                            oColumn.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                            oColumn.CellAppearance.ForeColor = FARBE_WIF_V
                            oColumn.CellAppearance.BackColor = FARBE_WIF_H
                            oColumn.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
                            oColumn.Level = 0
                            ' Two decimals: 1234.5 shows as "1,234.50", -0.5 as "-0.50", and 0
                            ' again as an empty cell.
                            oColumn.Format = "###,###,##0.00;-###,###,##0.00;#"
                            oColumn.MaskInput = "-nnn,nnn,nnn.nn"
                            oColumn.TabStop = False
                        ' Any other bound column is hidden and also excluded from the column
                        ' chooser, so the user cannot bring it back through the right-click
                        ' chooser.
                        Case Else
                            oColumn.Hidden = True
                            oColumn.ExcludeFromColumnChooser = Infragistics.Win.UltraWinGrid.ExcludeFromColumnChooser.True
                    End Select
                Next
                ' The counter hands out positions 0 to 12, giving the fixed order ENR, SDA, SNR,
                ' BEZ, ME_, KA_, EIN, KOF, RAF, RAL, BFA, STD, EP_ whatever the data source's
                ' column order. Inserting a column only needs another assignment and increment at
                ' the right place.
                Dim NextSpalte As Integer = 0

                .Columns("ENR").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("SDA").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("SNR").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("BEZ").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("ME_").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("KA_").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("EIN").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("KOF").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("RAF").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("RAL").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("BFA").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1

                .Columns("STD").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                .Columns("EP_").Header.VisiblePosition = NextSpalte
                NextSpalte = NextSpalte + 1
                ' The totals appear in a footer row at the bottom of the band, with no caption and
                ' no spacing below it, coloured like the STD and EP_ cells.
                e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.Bottom
                e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
                e.Layout.Override.SummaryFooterSpacingAfter = 0
                e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
                e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H

                Dim oSummarySNR As SummarySettings = Nothing
                Dim oSummarySTD As SummarySettings = Nothing
                Dim oSummaryEP_ As SummarySettings = Nothing

                ' InitializeLayout can run again for the same grid. Adding the summaries only
                ' while the collection is empty keeps the footer from gaining duplicate totals.
                If .Summaries.Count = 0 Then

                    ' A sum over ENR whose DisplayFormat has no {0} placeholder, so the footer
                    ' cell shows only the Σ sign, left-aligned, as a label for the totals row.
                    oSummarySNR = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ENR"))
                    oSummarySNR.DisplayFormat = "Σ"
                    oSummarySNR.Appearance.TextHAlign = HAlign.Left
                    oSummarySNR.Appearance.TextVAlign = VAlign.Middle
                    oSummarySNR.Appearance.FontData.Bold = DefaultableBoolean.True
                    oSummarySNR.Tag = ""
                    oSummarySNR.Appearance.BackColor = FARBE_WIF_H
                    oSummarySNR.Appearance.BorderColor = FARBE_WIF_V

                    ' Unlike the cell format, this has no zero section: a total of 1234.5 shows as
                    ' "1,234.5000" and a total of 0 as "0.0000".
                    oSummarySTD = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
                    oSummarySTD.DisplayFormat = "{0:###,###,##0.0000}"
                    oSummarySTD.Appearance.TextHAlign = HAlign.Right
                    oSummarySTD.Appearance.TextVAlign = VAlign.Middle
                    oSummarySTD.Appearance.FontData.Bold = DefaultableBoolean.True
                    oSummarySTD.Tag = ""
                    oSummarySTD.Appearance.BackColor = FARBE_WIF_H
                    oSummarySTD.Appearance.BorderColor = FARBE_WIF_V

                    ' The price total uses two decimals, so 1234.5 shows as "1,234.50".
                    oSummaryEP_ = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("EP_"))
                    oSummaryEP_.DisplayFormat = "{0:###,###,##0.00}"
                    oSummaryEP_.Appearance.TextHAlign = HAlign.Right
                    oSummaryEP_.Appearance.TextVAlign = VAlign.Middle
                    oSummaryEP_.Appearance.FontData.Bold = DefaultableBoolean.True
                    oSummaryEP_.Tag = ""
                    oSummaryEP_.Appearance.BackColor = FARBE_WIF_H
                    oSummaryEP_.Appearance.BorderColor = FARBE_WIF_V
                Else
                    oSummarySNR = .Summaries(0)
                    oSummarySTD = .Summaries(0)
                    oSummaryEP_ = .Summaries(0)
                End If
            End With
        Catch ex As Exception
            ' The current stack trace is passed with the exception to GL.Fehlermeldung. Exit Sub
            ' then skips the Azure colour, the stored-layout load, the translation and the final
            ' KeineEvents assignment.
            Dim st As New StackTrace()
            Dim objFehlermeldung As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try


        ' Applied after the Reset of ActiveCellAppearance inside the Try, so this back colour is
        ' kept.
        e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure
        ' Runs only when iBSLayoutVerwalten is True, and after every coded default, so whatever
        ' iBSLayoutLaden applies comes last.
        If EKTTL.iBSLayoutVerwalten Then EKTTL.iBSLayoutLaden()


        ' Translation runs after all captions and tooltips are set, so the German texts assigned
        ' above are what it receives.
        Call GL.iBSTranslate.iBSTranslateGrid(EKTTL)
        ' Reached only when the Try completed without an exception.
        KeineEvents = False
    End Sub

End Class
