' Sets up the input grid TLEIN each time its layout is initialized. It styles the top band and
' puts every column into one group. The twenty known columns get captions, widths, edit rules and
' a fixed order, and all other columns are hidden. Captions for KA1 to KA9 are built from form
' state (k1_bez to k9_bez, the matching _mls values and AktuelleGruppe), and an optional top
' summary row sums either the KA columns or hidden K1B to K9B columns, depending on menu items.
' Menu choices then set per-cell back colours for three column groups, a saved layout may be
' loaded, and the grid is passed to iBSTranslateGrid, shown, and hidden again when ErfassungsArt
' is "E".
Option Explicit On
Option Strict On

Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports BAR.BAR_Const
Imports GL

Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors

Imports CYLARIA.ENTW.iBS

Partial Public Class KABTK215
	Inherits iBSForm

	''' <summary>
	''' Handles the grid's InitializeLayout event, which fires when TLEIN is bound to data, so this
	''' setup can run more than once on the same band; the summary block below guards against adding
	''' a second set.
	''' </summary>
	Private Sub TLEIN_InitializeLayout(sender As Object, e As UltraWinGrid.InitializeLayoutEventArgs) Handles TLEIN.InitializeLayout
		' Back colours for three column groups, picked near the end from the tsm_EIN_*, tsm_RWE_*
		' and tsm_ERG_* menu items; each stays Color.Empty, the structure's default, when Standard
		' or no item is checked.
		Dim aColor As Color
		Dim rColor As Color
		Dim eColor As Color
		' KeineEvents is held True for the whole setup and cleared at the end of the handler and
		' in the first catch block; any new early exit must clear it too, or it stays True after
		' the handler returns.
		KeineEvents = True
		' für das Eingabegrid
		If ZEBRA_EIN = True Then
			' With zebra striping, the four POANZ colours go to iBSuGrid_InitFarben and the
			' per-column TLANZ colours below are skipped; without it, the grid gets solid cell and
			' row borders and vertically centred text instead.
			iBSuGrid_InitFarben(TLEIN, POANZ_FARBE_V1, POANZ_FARBE_H1, POANZ_FARBE_V3, POANZ_FARBE_H3)
		Else
			TLEIN.DisplayLayout.Override.BorderStyleCell = UIElementBorderStyle.Solid
			TLEIN.DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid
			TLEIN.DisplayLayout.Override.CellAppearance.TextVAlign = VAlign.Middle
		End If
		' Everything up to and including the summaries sits in one Try, so any exception raised
		' while configuring columns or summaries ends the handler in the catch below, before the
		' colour, layout, translation and show steps run.
		Try
			With e.Layout.Bands(0)
				' The band gets one row level and a single group T1 with its header hidden. The
				' loop below puts every column into T1, so the group spans the whole row. Clearing
				' the groups first means a repeated call starts again from one group instead of
				' adding another.
				.LevelCount = 1
				.GroupHeadersVisible = False
				.Groups.Clear()
				.Groups.Add("T1")

				Call L_HOLE_DIM()

				' ME_ becomes a drop-down fed by the value list keyed "me_" in TLEIN's layout. Its
				' group and level are set again in the loop below, and that loop first disables
				' every column and then sets ME_ back to AllowEdit.
				.Columns("ME_").Style = ColumnStyle.DropDown
				.Columns("ME_").ValueList = TLEIN.DisplayLayout.ValueLists("me_")
				.Columns("ME_").Group = .Groups("T1")
				.Columns("ME_").Level = 0

				' Typed text in ART and SNR is upper-cased as it is entered; together with the
				' MaxLength values 1 and 15 set in the loop, ART holds one upper-case character
				' and SNR up to fifteen.
				.Columns("ART").CharacterCasing = CharacterCasing.Upper
				.Columns("SNR").CharacterCasing = CharacterCasing.Upper

				' ResizeAllColumns stretches or shrinks the visible columns to fill the grid
				' width, so the Width values set below mostly act as proportions; for example, ART
				' at 20 gets about a fifth of the width of BEZ at 100.
				e.Layout.GroupByBox.Hidden = True
				e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
				e.Layout.EmptyRowSettings.ShowEmptyRows = True

				' A value the cell cannot accept is reverted to the previous value, and the cell
				' stays selected.
				TLEIN.DisplayLayout.Override.InvalidValueBehavior = InvalidValueBehavior.RevertValueAndRetainSelection


				' AllowDrop:
				' Hier wird grundsätzlich immer das Hinzufügen und Verschieben von Zeilen zugelassen
				TLEIN.AllowDrop = True

				'Rowselector aktivieren (ich hässe es, wenn er fehlt):
				e.Layout.Override.RowSelectors = DefaultableBoolean.True
				' Row selectors are 20 pixels wide, number each row by its row index, and carry
				' the docs_32 resource image in their header on a silver background.
				e.Layout.Override.RowSelectorWidth = 20
				e.Layout.Override.RowSelectorNumberStyle = RowSelectorNumberStyle.RowIndex
				e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.Default
				e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.docs_32
				e.Layout.Override.RowSelectorAppearance.BackColor = Color.Silver
				e.Layout.Override.RowSelectorStyle = HeaderStyle.Standard


				' ActiveCellBorderThickness und Farben ist als Konstante in BAR_Global festgelegt
				e.Layout.Override.ActiveRowAppearance.Reset()
				' The active-row and active-cell appearances are reset before the focus settings
				' below, so settings from an earlier run of this handler do not mix in; the active
				' cell's back colour is set only later, after the zebra block.
				e.Layout.Override.ActiveCellAppearance.Reset()
				' At most 100 rows can be selected at the same time.
				e.Layout.Override.MaxSelectedRows = 100
				e.Layout.Override.ShowInkButton = ShowInkButton.WhenInkAvailable

				'Fokus:
				e.Layout.Override.ActiveCellBorderThickness = ActiveCellBorderThickness
				' The active cell gets a dark blue border of ActiveCellBorderThickness, and the
				' text in its column header and row selector turns blue, so the focused cell can
				' be found from both the top and the left edge.
				e.Layout.Override.ActiveCellAppearance.BorderColor = Color.DarkBlue
				e.Layout.Override.ActiveCellColumnHeaderAppearance.ForeColor = Color.Blue
				e.Layout.Override.ActiveCellRowSelectorAppearance.ForeColor = Color.Blue

				' The selection overlay uses the same dark blue and thickness as the active cell
				' border, filled with the system highlight colour, so selected blocks and the
				' focused cell look alike.
				TLEIN.DisplayLayout.SelectionOverlayBorderColor = Color.DarkBlue
				TLEIN.DisplayLayout.SelectionOverlayBorderThickness = ActiveCellBorderThickness
				TLEIN.DisplayLayout.SelectionOverlayColor = SystemColors.Highlight

				'HotTrack-Style:
				TLEIN.DisplayLayout.Override.AllowMultiCellOperations = AllowMultiCellOperation.All
				' Multi-cell operations such as copy and paste are allowed on all cells; a cell
				' under the mouse is drawn dark blue on light blue.
				TLEIN.DisplayLayout.Override.HotTrackCellAppearance.ForeColor = Color.DarkBlue
				TLEIN.DisplayLayout.Override.HotTrackCellAppearance.BackColor = Color.LightBlue

				' Extended selection lets the user pick ranges of cells with Shift and Ctrl, which
				' works together with the multi-cell operations enabled above.
				e.Layout.Override.SelectTypeCell = SelectType.Extended


				Dim Spalte As UltraGridColumn
				' Each column is first disabled and put into T1. The Select Case then re-enables
				' only the keys it names and hides every other column. K1B to K9B fall into Case
				' Else, so they stay hidden, yet the summaries below still sum them when
				' tsm_TLSUM_N is unchecked.
				For Each Spalte In .Columns
					Spalte.CellActivation = Activation.Disabled
					Spalte.Group = .Groups("T1")
					With Spalte
						' The key is lower-cased before matching, so "ART", "Art" and "art" all
						' reach Case "art"; the lookups elsewhere in this handler use the
						' upper-case keys.
						Select Case .Key.ToLower
							' ART, SNR, BEZ and ME_ share one pattern: left-aligned and editable,
							' bold only when tsm_EIN_FETT is checked, TLANZ colours only without
							' zebra, and no row filter. Only the width and the MaxLength differ
							' (1, 15, 80 and 4 characters).
							Case "art"
								.Header.Caption = "Art"
								.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 20
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								' Bold follows tsm_EIN_FETT for ART to KA9, tsm_RWE_FETT for RAF
								' and RAL, and tsm_ERG_FETT for STD to EP_; the same three menu
								' families choose the cell back colours at the end of the handler.
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								' Only without zebra are the fixed TLANZ fore and back colours
								' applied to the column; with zebra, the colours set by
								' iBSuGrid_InitFarben stay in charge.
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								' Row filtering is turned off on every column the Select Case
								' names.
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 1
							Case "snr"
								.Header.Caption = "Stamm"
								.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 55
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 15

							Case "bez"
								.Header.Caption = "Bezeichnung"
								.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 100
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 80
							Case "me_"
								.Header.Caption = "ME"
								.Header.ToolTipText = "Rechtsklick: Wahlweise Spalten aus- oder einblenden"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 40
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 4
							' KA1 to KA9 share one pattern, except that KA1's caption ends in " h"
							' and its tooltip shows two amounts, while KA2 to KA9 end in " €" and
							' show a factor. When the matching _mls value is not "T", a "▪" is put
							' in front and the tooltip gains a note. The group prefix is added
							' afterwards, so it lands before the marker: k1_bez "Lohn", k1_mls "N"
							' and AktuelleGruppe "B" give "[B]▪Lohn h", while k1_mls "T" with
							' group "A" gives "Lohn h".
							Case "ka1"
								If k1_mls = "T" Then
									.Header.Caption = k1_bez & " h"
									' Both amounts use "##0.00", so at least one integer digit and
									' exactly two decimals in the current culture: 45.5 becomes
									' 45.50 and 1234.567 becomes 1234.57 with a dot separator, or
									' 45,50 under German settings.
									.Header.ToolTipText = "Kalkulatorischer ML: " & k1_mlb.ToString("##0.00") & " € [Nettomittellohn: " & k1_mln.ToString("##0.00") & "€] [Diese Spaltebreite synchronisiert die anderen 7 Kostenartenspalten!]"
								Else
									.Header.Caption = "▪" & k1_bez & " h"
									.Header.ToolTipText = "Kalkulatorischer ML: " & k1_mlb.ToString("##0.00") & " € [Nettomittellohn: " & k1_mln.ToString("##0.00") & "€ [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								' Only group "A" leaves the caption as built; any other
								' AktuelleGruppe value is shown in square brackets in front of it.
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka2"
								If k2_mls = "T" Then
									.Header.Caption = k2_bez & " €"
									' k2_zuf is joined with &, so the tooltip shows it in whatever
									' form its string conversion gives, with no explicit format;
									' the same holds for k3_zuf to k9_zuf.
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k2_zuf
								Else
									.Header.Caption = "▪" & k2_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k2_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka3"
								If k3_mls = "T" Then
									.Header.Caption = k3_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k3_zuf
								Else
									.Header.Caption = "▪" & k3_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k3_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka4"
								If k4_mls = "T" Then
									.Header.Caption = k4_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k4_zuf
								Else
									.Header.Caption = "▪" & k4_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k4_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka5"
								If k5_mls = "T" Then
									.Header.Caption = k5_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k5_zuf
								Else
									.Header.Caption = "▪" & k5_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k5_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka6"
								If k6_mls = "T" Then
									.Header.Caption = k6_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k6_zuf
								Else
									.Header.Caption = "▪" & k6_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k6_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka7"
								If k7_mls = "T" Then
									.Header.Caption = k7_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k7_zuf
								Else
									.Header.Caption = "▪" & k7_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k7_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka8"
								If k8_mls = "T" Then
									.Header.Caption = k8_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k8_zuf
								Else
									.Header.Caption = "▪" & k8_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k8_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							Case "ka9"
								If k9_mls = "T" Then
									.Header.Caption = k9_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k9_zuf
								Else
									.Header.Caption = "▪" & k9_bez & " €"
									.Header.ToolTipText = "Gesamtzuschlagsfaktor: " & k9_zuf & " [Der Leistungsansatz wird bei dieser Kostenart 'nicht' berücksichtigt!]"
								End If
								' Gives the same result as KA2 to KA8; the group prefix is only
								' applied a few settings later here.
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.Appearance.BackColor = HeaderFarbe
								.CellAppearance.TextHAlign = HAlign.Right
								If AktuelleGruppe <> "A" Then
									.Header.Caption = "[" & AktuelleGruppe & "]" & .Header.Caption
								End If
								.CellActivation = Activation.AllowEdit
								If tsm_EIN_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
							' RAF and RAL are editable, left-aligned text entries of up to 80
							' characters, with bold driven by tsm_RWE_FETT instead of
							' tsm_EIN_FETT.
							Case "raf"
								.Header.Caption = "Faktor"
								.Header.ToolTipText = "Rechenansatz für den Faktor der gesamten TL"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 90
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								If tsm_RWE_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 80
							Case "ral"
								.Header.Caption = "Leistung"
								.Header.ToolTipText = "Rechenansatz für die Leistung [=Divisor] der gesamten TL"
								.Header.Appearance.TextHAlign = HAlign.Left
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 90
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.AllowEdit
								.CellAppearance.TextHAlign = HAlign.Left
								If tsm_RWE_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								If ZEBRA_EIN = False Then
									.CellAppearance.ForeColor = TLANZ_FARBE_V
									.CellAppearance.BackColor = TLANZ_FARBE_H
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.MaxLength = 80

							' STD, EPS, KOX, ZUL and EP_ are result columns. ActivateOnly lets a
							' cell take focus and be copied but not edited, their FARBE_WIF
							' colours apply whether zebra is on or not, and TabStop keeps them in
							' the Tab order.
							Case "std"
								.Header.Caption = "Lohn h"
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.ToolTipText = "Stunden der Teilleistung TL"
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.ActivateOnly
								.CellAppearance.TextHAlign = HAlign.Right
								.CellAppearance.ForeColor = FARBE_WIF_V
								.CellAppearance.BackColor = FARBE_WIF_H
								If tsm_ERG_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								' Format "N2" shows two decimals while the STD mask holds four, so
								' a stored 1.2345 is displayed as 1.23 (with culture separators)
								' but keeps its full value; the STD summary below shows four
								' decimals.
								.Format = "N2"
								' The mask allows an optional minus sign, nine integer digits with
								' group separators and four decimals, so magnitudes up to
								' 999,999,999.9999.
								.MaskInput = "-nnn,nnn,nnn.nnnn"
								.TabStop = True
							Case "eps"
								.Header.Caption = "Lohn €"
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.ToolTipText = "Lohnanteil in €"
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 50
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.ActivateOnly
								.CellAppearance.TextHAlign = HAlign.Right
								.CellAppearance.ForeColor = FARBE_WIF_V
								.CellAppearance.BackColor = FARBE_WIF_H
								If tsm_ERG_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.Format = "N2"
								' The money columns use two decimals in the mask as well as the
								' display, so their masks cover magnitudes up to 999,999,999.99.
								.MaskInput = "-nnn,nnn,nnn.nn"
								.TabStop = True
							Case "kox"
								.Header.Caption = "Kosten €"
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.ToolTipText = "Kosten der Teilleistung TL"
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 60
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.ActivateOnly
								.CellAppearance.TextHAlign = HAlign.Right
								.CellAppearance.ForeColor = FARBE_WIF_V
								.CellAppearance.BackColor = FARBE_WIF_H
								If tsm_ERG_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.Format = "N2"
								.MaskInput = "-nnn,nnn,nnn.nn"
								.TabStop = True
							Case "zul"
								.Header.Caption = "Zulage €"
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.ToolTipText = "Zulage zu den Kosten der Teilleistung TL"
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 60
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.ActivateOnly
								.CellAppearance.TextHAlign = HAlign.Right
								.CellAppearance.ForeColor = FARBE_WIF_V
								.CellAppearance.BackColor = FARBE_WIF_H
								If tsm_ERG_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.Format = "N2"
								.MaskInput = "-nnn,nnn,nnn.nn"
								.TabStop = True
							Case "ep_"
								.Header.Caption = "Preis €"
								.Header.Appearance.TextHAlign = HAlign.Center
								.Header.ToolTipText = "Preis der Teilleistung TL"
								.Header.Appearance.BackColor = HeaderFarbe
								.Width = 60
								.SortIndicator = SortIndicator.Descending
								.CellActivation = Activation.ActivateOnly
								.CellAppearance.TextHAlign = HAlign.Right
								.CellAppearance.ForeColor = FARBE_WIF_V
								.CellAppearance.BackColor = FARBE_WIF_H
								If tsm_ERG_FETT.Checked = True Then
									.CellAppearance.FontData.Bold = DefaultableBoolean.True
								Else
									.CellAppearance.FontData.Bold = DefaultableBoolean.False
								End If
								.AllowRowFiltering = DefaultableBoolean.False
								.Level = 0
								.Format = "N2"
								.MaskInput = "-nnn,nnn,nnn.nn"
								.TabStop = True
							' Any other column is hidden and kept out of the column chooser, so
							' the user cannot bring it back; because the loop disabled every
							' column first, these cannot be edited either.
							Case Else
								.Hidden = True
								.ExcludeFromColumnChooser = ExcludeFromColumnChooser.True
						End Select
					End With
				Next Spalte

				' Fixes the on-screen order regardless of the data source's column order: ART 0,
				' SNR 1, BEZ 2, ME_ 3, KA1 to KA9 at 4 to 12, RAF 13, RAL 14, STD 15, EPS 16, KOX
				' 17, ZUL 18 and EP_ 19.
				Dim ColIndex As Integer = 0
				e.Layout.Bands(0).Columns("ART").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("SNR").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("ME_").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA1").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA2").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA3").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA4").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA5").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA6").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA7").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA8").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KA9").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("RAF").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("RAL").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("STD").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("EPS").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("KOX").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("ZUL").Header.VisiblePosition = ColIndex
				ColIndex += 1
				e.Layout.Bands(0).Columns("EP_").Header.VisiblePosition = ColIndex
				ColIndex += 1


				' Summaries are built only when tsm_TLSUM is checked. They sit fixed above the
				' rows, without a caption and with no gap after them, in the FARBE_WIF colours,
				' and the wait cursor is shown while they are added.
				If tsm_TLSUM.Checked = True Then
					Cursor.Current = Cursors.WaitCursor
					e.Layout.Override.SummaryDisplayArea = SummaryDisplayAreas.TopFixed
					e.Layout.Override.SummaryFooterCaptionVisible = DefaultableBoolean.False
					e.Layout.Override.SummaryFooterSpacingAfter = 0
					e.Layout.Override.SummaryFooterAppearance.BorderColor = FARBE_WIF_V
					e.Layout.Override.SummaryFooterAppearance.BackColor = FARBE_WIF_H
					Dim sum01 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum02 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum03 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum04 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum05 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum06 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum07 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum08 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum09 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum10 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum11 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum12 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum13 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					Dim sum14 As Infragistics.Win.UltraWinGrid.SummarySettings = Nothing
					' Summaries are added only to a band that has none yet, so a repeated
					' InitializeLayout does not stack a second set. Once a set exists, switching
					' tsm_TLSUM_N has no effect here; the Else branch only points all fourteen
					' locals at the first existing summary.
					If .Summaries.Count = 0 Then
						' Stunden
						If tsm_TLSUM_N.Checked = True Then
							' With tsm_TLSUM_N checked, the visible KA1 column is summed and shown
							' with four decimals; otherwise the hidden K1B column is summed and
							' drawn under KA1 through SummaryPositionColumn, with two decimals.
							' Example: KA1 cells 1.5 and 2.25 give 3.7500 in the first case.
							sum01 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA1"))
							sum01.DisplayFormat = "{0:###,###,##0.0000}"
						Else
							sum01 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K1B"))
							sum01.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA1")
							sum01.DisplayFormat = "{0:###,###,##0.00}"
						End If
						' The same appearance block follows every summary: right-aligned,
						' vertically centred, light yellow, bold, with a FARBE_WIF_V border.
						sum01.Appearance.TextHAlign = HAlign.Right
						sum01.Appearance.TextVAlign = VAlign.Middle
						' Some summaries share a Tag: KA1 and STD both use "Stunden", and KOX and
						' EP_ both use "Kosten", so a Tag alone does not tell those summaries
						' apart.
						sum01.Tag = "Stunden"
						sum01.Appearance.BackColor = Color.LightYellow
						sum01.Appearance.BorderColor = FARBE_WIF_V
						sum01.Appearance.FontData.Bold = DefaultableBoolean.True

						' Kosten für KostenArt 2 €
						If tsm_TLSUM_N.Checked = True Then
							' KA2 to KA9 make the same choice as KA1 between their visible column
							' and K2B to K9B, but always show two decimals; for example,
							' 1234567.891 appears as 1,234,567.89 with US separators.
							sum02 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA2"))
						Else
							sum02 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K2B"))
							sum02.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA2")
						End If
						sum02.DisplayFormat = "{0:###,###,##0.00}"
						sum02.Appearance.TextHAlign = HAlign.Right
						sum02.Appearance.TextVAlign = VAlign.Middle
						sum02.Tag = "KA2"
						sum02.Appearance.BackColor = Color.LightYellow
						sum02.Appearance.BorderColor = FARBE_WIF_V
						sum02.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 3 €
						If tsm_TLSUM_N.Checked = True Then
							sum03 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA3"))
						Else
							sum03 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K3B"))
							sum03.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA3")
						End If
						sum03.DisplayFormat = "{0:###,###,##0.00}"
						sum03.Appearance.TextHAlign = HAlign.Right
						sum03.Appearance.TextVAlign = VAlign.Middle
						sum03.Tag = "KA3"
						sum03.Appearance.BackColor = Color.LightYellow
						sum03.Appearance.BorderColor = FARBE_WIF_V
						sum03.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 4 €
						If tsm_TLSUM_N.Checked = True Then
							sum04 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA4"))
						Else
							sum04 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K4B"))
							sum04.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA4")
						End If
						sum04.DisplayFormat = "{0:###,###,##0.00}"
						sum04.Appearance.TextHAlign = HAlign.Right
						sum04.Appearance.TextVAlign = VAlign.Middle
						sum04.Tag = "KA4"
						sum04.Appearance.BackColor = Color.LightYellow
						sum04.Appearance.BorderColor = FARBE_WIF_V
						sum04.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 5 €
						If tsm_TLSUM_N.Checked = True Then
							sum05 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA5"))
						Else
							sum05 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K5B"))
							sum05.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA5")
						End If
						sum05.DisplayFormat = "{0:###,###,##0.00}"
						sum05.Appearance.TextHAlign = HAlign.Right
						sum05.Appearance.TextVAlign = VAlign.Middle
						sum05.Tag = "KA5"
						sum05.Appearance.BackColor = Color.LightYellow
						sum05.Appearance.BorderColor = FARBE_WIF_V
						sum05.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 6 €
						If tsm_TLSUM_N.Checked = True Then
							sum06 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA6"))
						Else
							sum06 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K6B"))
							sum06.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA6")
						End If
						sum06.DisplayFormat = "{0:###,###,##0.00}"
						sum06.Appearance.TextHAlign = HAlign.Right
						sum06.Appearance.TextVAlign = VAlign.Middle
						sum06.Tag = "KA6"
						sum06.Appearance.BackColor = Color.LightYellow
						sum06.Appearance.BorderColor = FARBE_WIF_V
						sum06.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 7 €
						If tsm_TLSUM_N.Checked = True Then
							sum07 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA7"))
						Else
							sum07 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K7B"))
							sum07.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA7")
						End If
						sum07.DisplayFormat = "{0:###,###,##0.00}"
						sum07.Appearance.TextHAlign = HAlign.Right
						sum07.Appearance.TextVAlign = VAlign.Middle
						sum07.Tag = "KA7"
						sum07.Appearance.BackColor = Color.LightYellow
						sum07.Appearance.BorderColor = FARBE_WIF_V
						sum07.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 8 €
						If tsm_TLSUM_N.Checked = True Then
							sum08 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA8"))
						Else
							sum08 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K8B"))
							sum08.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA8")
						End If
						sum08.DisplayFormat = "{0:###,###,##0.00}"
						sum08.Appearance.TextHAlign = HAlign.Right
						sum08.Appearance.TextVAlign = VAlign.Middle
						sum08.Tag = "KA8"
						sum08.Appearance.BackColor = Color.LightYellow
						sum08.Appearance.BorderColor = FARBE_WIF_V
						sum08.Appearance.FontData.Bold = DefaultableBoolean.True
						' Kosten für KostenArt 9 €
						If tsm_TLSUM_N.Checked = True Then
							sum09 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KA9"))
						Else
							sum09 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("K9B"))
							sum09.SummaryPositionColumn = e.Layout.Bands(0).Columns("KA9")
						End If
						sum09.DisplayFormat = "{0:###,###,##0.00}"
						sum09.Appearance.TextHAlign = HAlign.Right
						sum09.Appearance.TextVAlign = VAlign.Middle
						sum09.Tag = "KA9"
						sum09.Appearance.BackColor = Color.LightYellow
						sum09.Appearance.BorderColor = FARBE_WIF_V
						sum09.Appearance.FontData.Bold = DefaultableBoolean.True

						' Stunden
						sum10 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("STD"))
						' STD, EPS, KOX, ZUL and EP_ are always summed from their visible column,
						' whatever tsm_TLSUM_N says; STD again shows four decimals, while the
						' others show two.
						sum10.DisplayFormat = "{0:###,###,##0.0000}"
						sum10.Appearance.TextHAlign = HAlign.Right
						sum10.Appearance.TextVAlign = VAlign.Middle
						sum10.Tag = "Stunden"
						sum10.Appearance.BackColor = Color.LightYellow
						sum10.Appearance.BorderColor = FARBE_WIF_V
						sum10.Appearance.FontData.Bold = DefaultableBoolean.True

						' Lohn in € (=EPS)
						sum11 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("EPS"))
						sum11.DisplayFormat = "{0:###,###,##0.00}"
						sum11.Appearance.TextHAlign = HAlign.Right
						sum11.Appearance.TextVAlign = VAlign.Middle
						sum11.Tag = "Lohn €"
						sum11.Appearance.BackColor = Color.LightYellow
						sum11.Appearance.BorderColor = FARBE_WIF_V
						sum11.Appearance.FontData.Bold = DefaultableBoolean.True

						' Kosten €
						sum12 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("KOX"))
						sum12.DisplayFormat = "{0:###,###,##0.00}"
						sum12.Appearance.TextHAlign = HAlign.Right
						sum12.Appearance.TextVAlign = VAlign.Middle
						sum12.Tag = "Kosten"
						sum12.Appearance.BackColor = Color.LightYellow
						sum12.Appearance.BorderColor = FARBE_WIF_V
						sum12.Appearance.FontData.Bold = DefaultableBoolean.True

						' Zulage
						sum13 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("ZUL"))
						sum13.DisplayFormat = "{0:###,###,##0.00}"
						sum13.Appearance.TextHAlign = HAlign.Right
						sum13.Appearance.TextVAlign = VAlign.Middle
						sum13.Tag = "Gemeinkosten"
						sum13.Appearance.BackColor = Color.LightYellow
						sum13.Appearance.BorderColor = FARBE_WIF_V
						sum13.Appearance.FontData.Bold = DefaultableBoolean.True

						' Preis 
						sum14 = .Summaries.Add(SummaryType.Sum, e.Layout.Bands(0).Columns("EP_"))
						sum14.DisplayFormat = "{0:###,###,##0.00}"
						sum14.Appearance.TextHAlign = HAlign.Right
						sum14.Appearance.TextVAlign = VAlign.Middle
						sum14.Tag = "Kosten"
						sum14.Appearance.BackColor = Color.LightYellow
						sum14.Appearance.BorderColor = FARBE_WIF_V
						sum14.Appearance.FontData.Bold = DefaultableBoolean.True

						' Restores the normal cursor once all fourteen summaries have been added.
						Cursor.Current = Cursors.Default
					Else
						sum01 = .Summaries(0)
						sum02 = .Summaries(0)
						sum03 = .Summaries(0)
						sum04 = .Summaries(0)
						sum05 = .Summaries(0)
						sum06 = .Summaries(0)
						sum07 = .Summaries(0)
						sum08 = .Summaries(0)
						sum09 = .Summaries(0)
						sum10 = .Summaries(0)
						sum11 = .Summaries(0)
						sum12 = .Summaries(0)
						sum13 = .Summaries(0)
						sum14 = .Summaries(0)
					End If
				End If
			End With
		Catch ex As Exception
			' A Fehlermeldung is created from the current stack trace and the exception,
			' KeineEvents is cleared, and the handler returns. The per-cell colours, layout
			' loading, translation and Show below are skipped, and the grid keeps whatever
			' settings were applied before the failure.
			Dim Fehler As New Fehlermeldung(New StackTrace, ex)
			KeineEvents = False
			Exit Sub
		End Try

		' wenn Zebramuster gewählt - gepflegte Daten von TLEIN, wenn nicht geändert wurde!!!
		If ZEBRA_EIN = True Then
			' With zebra on, the active row of every band gets the AKT_ZEILE fore and back
			' colours. This runs after the column setup, so these colours come on top of the
			' striping.
			Try
				For Each band In TLEIN.DisplayLayout.Bands
					With band.Override
						.ActiveRowAppearance.ForeColor = AKT_ZEILE_V
						.ActiveRowAppearance.BackColor = AKT_ZEILE_H
					End With
				Next
			Catch ex As Exception
				Dim Fehler As New Fehlermeldung(New StackTrace, ex)
				' A failure here also ends the handler before the colour, layout and show steps.
				Exit Sub
			End Try
		End If
		' The active cell is Azure whether zebra is on or not; this is set after the Reset above,
		' so it is not cleared again.
		e.Layout.Override.ActiveCellAppearance.BackColor = Color.Azure

		' Only the first checked item in this chain counts, read from top to bottom. With Standard
		' or nothing checked, aColor is Color.Empty, which compares equal to Nothing, and the
		' input cells keep their column colours.
		If tsm_EIN_Standard.Checked = True Then
			aColor = Nothing
		ElseIf tsm_EIN_Honeydew.Checked = True Then
			aColor = Color.Honeydew
		ElseIf tsm_EIN_LightBlue.Checked = True Then
			aColor = Color.LightBlue
		ElseIf tsm_EIN_LightGray.Checked = True Then
			aColor = Color.LightGray
		ElseIf tsm_EIN_LightGreen.Checked = True Then
			aColor = Color.LightGreen
		ElseIf tsm_EIN_LightYellow.Checked = True Then
			aColor = Color.LightYellow
		ElseIf tsm_EIN_Pink.Checked = True Then
			aColor = Color.Pink
		ElseIf tsm_EIN_WhiteSmoke.Checked = True Then
			aColor = Color.WhiteSmoke
		ElseIf tsm_EIN_LavenderBlush.Checked = True Then
			aColor = Color.LavenderBlush
		ElseIf tsm_EIN_MintCream.Checked = True Then
			aColor = Color.MintCream
		ElseIf tsm_EIN_Violet.Checked = True Then
			aColor = Color.Violet
		ElseIf tsm_EIN_Wheat.Checked = True Then
			aColor = Color.Wheat
		End If
		' rColor is chosen the same way from the tsm_RWE_* items and applies only to RAF and RAL.
		If tsm_RWE_Standard.Checked = True Then
			rColor = Nothing
		ElseIf tsm_RWE_Honeydew.Checked = True Then
			rColor = Color.Honeydew
		ElseIf tsm_RWE_LightBlue.Checked = True Then
			rColor = Color.LightBlue
		ElseIf tsm_RWE_LightGray.Checked = True Then
			rColor = Color.LightGray
		ElseIf tsm_RWE_LightGreen.Checked = True Then
			rColor = Color.LightGreen
		ElseIf tsm_RWE_LightYellow.Checked = True Then
			rColor = Color.LightYellow
		ElseIf tsm_RWE_Pink.Checked = True Then
			rColor = Color.Pink
		ElseIf tsm_RWE_WhiteSmoke.Checked = True Then
			rColor = Color.WhiteSmoke
		ElseIf tsm_RWE_LavenderBlush.Checked = True Then
			rColor = Color.LavenderBlush
		ElseIf tsm_RWE_MintCream.Checked = True Then
			rColor = Color.MintCream
		ElseIf tsm_RWE_Violet.Checked = True Then
			rColor = Color.Violet
		ElseIf tsm_RWE_Wheat.Checked = True Then
			rColor = Color.Wheat
		End If
		' eColor is chosen the same way from the tsm_ERG_* items and applies to the five result
		' columns STD to EP_.
		If tsm_ERG_Standard.Checked = True Then
			eColor = Nothing
		ElseIf tsm_ERG_Honeydew.Checked = True Then
			eColor = Color.Honeydew
		ElseIf tsm_ERG_LightBlue.Checked = True Then
			eColor = Color.LightBlue
		ElseIf tsm_ERG_LightGray.Checked = True Then
			eColor = Color.LightGray
		ElseIf tsm_ERG_LightGreen.Checked = True Then
			eColor = Color.LightGreen
		ElseIf tsm_ERG_LightYellow.Checked = True Then
			eColor = Color.LightYellow
		ElseIf tsm_ERG_Pink.Checked = True Then
			eColor = Color.Pink
		ElseIf tsm_ERG_WhiteSmoke.Checked = True Then
			eColor = Color.WhiteSmoke
		ElseIf tsm_ERG_LavenderBlush.Checked = True Then
			eColor = Color.LavenderBlush
		ElseIf tsm_ERG_MintCream.Checked = True Then
			eColor = Color.MintCream
		ElseIf tsm_ERG_Violet.Checked = True Then
			eColor = Color.Violet
		ElseIf tsm_ERG_Wheat.Checked = True Then
			eColor = Color.Wheat
		End If

		' When all three choices are Empty, no cell is touched. Otherwise each colour applies on
		' its own: Honeydew for tsm_EIN with Standard for the other two colours the 13 cells ART
		' to KA9 in every row and leaves RAF to EP_ as they are.
		If aColor = Nothing And rColor = Nothing And eColor = Nothing Then
			' TL-Farben werden durch allgemeine iBS-Farben überschrieben. Wenn aber keine TL-Farben gewählt sind..
		Else
			Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
			' The colours are written into the cell appearance of each row present at this moment,
			' on top of the column-level colours set above; rows added after this handler do not
			' get them from here.
			For Each row In TLEIN.Rows
				If aColor = Nothing Then
					' hier Weiß lassen und mit den anderen Farbwerten weitermachen
				Else
					row.Cells("ART").Appearance.BackColor = aColor
					row.Cells("SNR").Appearance.BackColor = aColor
					row.Cells("BEZ").Appearance.BackColor = aColor
					row.Cells("ME_").Appearance.BackColor = aColor
					row.Cells("KA1").Appearance.BackColor = aColor
					row.Cells("KA2").Appearance.BackColor = aColor
					row.Cells("KA3").Appearance.BackColor = aColor
					row.Cells("KA4").Appearance.BackColor = aColor
					row.Cells("KA5").Appearance.BackColor = aColor
					row.Cells("KA6").Appearance.BackColor = aColor
					row.Cells("KA7").Appearance.BackColor = aColor
					row.Cells("KA8").Appearance.BackColor = aColor
					row.Cells("KA9").Appearance.BackColor = aColor
				End If
				If rColor = Nothing Then
					' hier Weiß lassen und mit den anderen Farbwerten weitermachen
				Else
					row.Cells("RAF").Appearance.BackColor = rColor
					row.Cells("RAL").Appearance.BackColor = rColor
				End If
				If eColor = Nothing Then
					' hier Weiß lassen und mit den anderen Farbwerten weitermachen
				Else
					row.Cells("STD").Appearance.BackColor = eColor
					row.Cells("EPS").Appearance.BackColor = eColor
					row.Cells("KOX").Appearance.BackColor = eColor
					row.Cells("ZUL").Appearance.BackColor = eColor
					row.Cells("EP_").Appearance.BackColor = eColor
				End If
			Next row
		End If
		' Layout laden oder nicht 
		If TLEIN.iBSLayoutVerwalten Then Call TLEIN.iBSLayoutLaden()
		' iBSTranslateGrid is called after the optional iBSLayoutLaden step, so it works on the
		' grid as finally configured.
		Call iBSTranslateGrid(TLEIN)
		' The grid is shown, and when ErfassungsArt is "E" it is hidden again straight away, so in
		' that mode it ends up invisible although its layout is fully built.
		TLEIN.Show()
		If ErfassungsArt = "E" Then
			TLEIN.Hide()
		End If
		' Cleared only on this normal path and in the first catch block.
		KeineEvents = False
	End Sub

End Class
