// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridOverride (Infragistics is not served): the behaviour and
// appearance settings of a layout or band; a band's own setting wins over the layout's.
namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Setters here only store the value and redraw nothing, so a change shows when the grid next
	/// refreshes its view (the layout's Override getter asks for that), whereas in Infragistics a
	/// change to an override setting shows on the grid at once.
	/// </summary>
	public class UltraGridOverride
	{
		private AppearanceBase cellAppearance;
		private AppearanceBase hotTrackCellAppearance;
		private AppearanceBase rowAppearance;
		private AppearanceBase activeCellAppearance;
		private AppearanceBase activeRowAppearance;
		private AppearanceBase headerAppearance;
		private AppearanceBase templateAddRowAppearance;
		private AppearanceBase groupByRowAppearance;
		private AppearanceBase cardAreaAppearance;
		private AppearanceBase rowSelectorHeaderAppearance;
		private AppearanceBase rowSelectorAppearance;
		private AppearanceBase activeCellRowSelectorAppearance;
		private AppearanceBase activeCellColumnHeaderAppearance;
		private AppearanceBase summaryFooterAppearance;
		private AppearanceBase rowAlternateAppearance;
		private AppearanceBase selectedRowAppearance;
		private AppearanceBase summaryValueAppearance;
		private AppearanceBase addRowAppearance;

		public UltraGridOverride() { }

		internal UltraGridOverride(UltraGridLayout layout) { Layout = layout; }

		internal UltraGridLayout Layout { get; set; }

		public AppearanceBase CellAppearance { get { return cellAppearance ?? (cellAppearance = new Appearance()); } set { cellAppearance = value; } }
		internal bool HasCellAppearance { get { return cellAppearance != null; } }
		public AppearanceBase HotTrackCellAppearance { get { return hotTrackCellAppearance ?? (hotTrackCellAppearance = new Appearance()); } set { hotTrackCellAppearance = value; } }
		internal bool HasHotTrackCellAppearance { get { return hotTrackCellAppearance != null; } }
		public AppearanceBase RowAppearance { get { return rowAppearance ?? (rowAppearance = new Appearance()); } set { rowAppearance = value; } }
		internal bool HasRowAppearance { get { return rowAppearance != null; } }
		public AppearanceBase ActiveCellAppearance { get { return activeCellAppearance ?? (activeCellAppearance = new Appearance()); } set { activeCellAppearance = value; } }
		internal bool HasActiveCellAppearance { get { return activeCellAppearance != null; } }
		public AppearanceBase ActiveRowAppearance { get { return activeRowAppearance ?? (activeRowAppearance = new Appearance()); } set { activeRowAppearance = value; } }
		internal bool HasActiveRowAppearance { get { return activeRowAppearance != null; } }
		public AppearanceBase HeaderAppearance { get { return headerAppearance ?? (headerAppearance = new Appearance()); } set { headerAppearance = value; } }
		internal bool HasHeaderAppearance { get { return headerAppearance != null; } }
		public AppearanceBase TemplateAddRowAppearance { get { return templateAddRowAppearance ?? (templateAddRowAppearance = new Appearance()); } set { templateAddRowAppearance = value; } }
		internal bool HasTemplateAddRowAppearance { get { return templateAddRowAppearance != null; } }
		public AppearanceBase GroupByRowAppearance { get { return groupByRowAppearance ?? (groupByRowAppearance = new Appearance()); } set { groupByRowAppearance = value; } }
		internal bool HasGroupByRowAppearance { get { return groupByRowAppearance != null; } }
		public AppearanceBase CardAreaAppearance { get { return cardAreaAppearance ?? (cardAreaAppearance = new Appearance()); } set { cardAreaAppearance = value; } }
		internal bool HasCardAreaAppearance { get { return cardAreaAppearance != null; } }
		public AppearanceBase RowSelectorHeaderAppearance { get { return rowSelectorHeaderAppearance ?? (rowSelectorHeaderAppearance = new Appearance()); } set { rowSelectorHeaderAppearance = value; } }
		internal bool HasRowSelectorHeaderAppearance { get { return rowSelectorHeaderAppearance != null; } }
		public AppearanceBase RowSelectorAppearance { get { return rowSelectorAppearance ?? (rowSelectorAppearance = new Appearance()); } set { rowSelectorAppearance = value; } }
		internal bool HasRowSelectorAppearance { get { return rowSelectorAppearance != null; } }
		public AppearanceBase ActiveCellRowSelectorAppearance { get { return activeCellRowSelectorAppearance ?? (activeCellRowSelectorAppearance = new Appearance()); } set { activeCellRowSelectorAppearance = value; } }
		internal bool HasActiveCellRowSelectorAppearance { get { return activeCellRowSelectorAppearance != null; } }
		public AppearanceBase ActiveCellColumnHeaderAppearance { get { return activeCellColumnHeaderAppearance ?? (activeCellColumnHeaderAppearance = new Appearance()); } set { activeCellColumnHeaderAppearance = value; } }
		internal bool HasActiveCellColumnHeaderAppearance { get { return activeCellColumnHeaderAppearance != null; } }
		public AppearanceBase SummaryFooterAppearance { get { return summaryFooterAppearance ?? (summaryFooterAppearance = new Appearance()); } set { summaryFooterAppearance = value; } }
		internal bool HasSummaryFooterAppearance { get { return summaryFooterAppearance != null; } }
		public AppearanceBase RowAlternateAppearance { get { return rowAlternateAppearance ?? (rowAlternateAppearance = new Appearance()); } set { rowAlternateAppearance = value; } }
		internal bool HasRowAlternateAppearance { get { return rowAlternateAppearance != null; } }
		public AppearanceBase SelectedRowAppearance { get { return selectedRowAppearance ?? (selectedRowAppearance = new Appearance()); } set { selectedRowAppearance = value; } }
		internal bool HasSelectedRowAppearance { get { return selectedRowAppearance != null; } }
		public AppearanceBase SummaryValueAppearance { get { return summaryValueAppearance ?? (summaryValueAppearance = new Appearance()); } set { summaryValueAppearance = value; } }
		internal bool HasSummaryValueAppearance { get { return summaryValueAppearance != null; } }
		public AppearanceBase AddRowAppearance { get { return addRowAppearance ?? (addRowAppearance = new Appearance()); } set { addRowAppearance = value; } }
		internal bool HasAddRowAppearance { get { return addRowAppearance != null; } }

		public DefaultableBoolean RowSelectors { get; set; }
		public CellClickAction CellClickAction { get; set; }
		public HeaderStyle HeaderStyle { get; set; }
		public UIElementBorderStyle BorderStyleRow { get; set; }
		public UIElementBorderStyle BorderStyleCell { get; set; }
		public HeaderClickAction HeaderClickAction { get; set; }
		public int CellPadding { get; set; }
		public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
		public RowSelectorNumberStyle RowSelectorNumberStyle { get; set; }
		public int MaxSelectedRows { get; set; }
		public ShowInkButton ShowInkButton { get; set; }
		public SelectType SelectTypeRow { get; set; }
		public SelectType SelectTypeCell { get; set; }
		public SelectType SelectTypeCol { get; set; }
		public FixedHeaderIndicator FixedHeaderIndicator { get; set; }
		public DefaultableBoolean AllowRowFiltering { get; set; }
		public AllowAddNew AllowAddNew { get; set; }
		public DefaultableBoolean AllowDelete { get; set; }
		public int DefaultRowHeight { get; set; }
		public DefaultableBoolean CellMultiLine { get; set; }
		public int ActiveCellBorderThickness { get; set; }
		public HeaderStyle RowSelectorStyle { get; set; }
		public ShowExpansionIndicator ExpansionIndicator { get; set; }
		public DefaultableBoolean AllowUpdate { get; set; }
		public RowLayoutCellNavigation RowLayoutCellNavigationVertical { get; set; }
		public RowFilterMode RowFilterMode { get; set; }
		public FilterUIType FilterUIType { get; set; }
		public FilterOperatorDefaultValue FilterOperatorDefaultValue { get; set; }
		public AllowColSizing AllowColSizing { get; set; }
		public int SummaryFooterSpacingAfter { get; set; }
		public DefaultableBoolean SummaryFooterCaptionVisible { get; set; }
		public SummaryDisplayAreas SummaryDisplayArea { get; set; }
		public int RowSpacingAfter { get; set; }
		public HeaderPlacement HeaderPlacement { get; set; }
		public RowSizing RowSizing { get; set; }
		public InvalidValueBehavior InvalidValueBehavior { get; set; }
		public AllowMultiCellOperation AllowMultiCellOperations { get; set; }
		public int RowSpacingBefore { get; set; }
		public int MaxSelectedCells { get; set; }
		public int RowSelectorWidth { get; set; }
		public int SummaryFooterSpacingBefore { get; set; }
		public DefaultableBoolean AllowGroupBy { get; set; }
	}
}
