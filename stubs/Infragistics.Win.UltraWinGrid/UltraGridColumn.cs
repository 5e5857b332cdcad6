// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridColumn (Infragistics is not served): a column of a band,
// bound to one property of the band's list items (or unbound, holding its values in the cells).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridColumn
	{
		private readonly string key;
		private UltraGridBand band;
		private PropertyDescriptor property;
		private ColumnHeader header;
		private AppearanceBase cellAppearance;
		private AppearanceBase cellButtonAppearance;
		private int width = 100;
		private bool hidden;
		private string format;
		private ValueList valueList;
		private Activation cellActivation = Activation.AllowEdit;
		private ColumnStyle style;
		private SortIndicator sortIndicator;
		private Type dataType;

		public UltraGridColumn(string key)
		{
			this.key = key;
		}

		internal void Attach(UltraGridBand band, PropertyDescriptor property)
		{
			this.band = band;
			this.property = property;
		}

		public string Key { get { return key; } }
		public UltraGridBand Band { get { return band; } }
		public int Index { get { return band == null ? -1 : band.Columns.IndexOf(key); } }
		public ColumnHeader Header { get { return header ?? (header = new ColumnHeader(this)); } }
		public object Tag { get; set; }
		public bool IsBound { get { return property != null; } }
		internal PropertyDescriptor Property { get { return property; } }

		/// <summary>A child relation shows as its own band, not as a column.</summary>
		public bool IsChaptered { get { return property != null && typeof(System.Collections.IList).IsAssignableFrom(property.PropertyType); } }

		public Type DataType
		{
			get { return dataType ?? (property == null ? typeof(string) : Nullable.GetUnderlyingType(property.PropertyType) ?? property.PropertyType); }
			set { dataType = value; }
		}

		public int Width
		{
			get { return width; }
			set { width = value; Changed(); }
		}

		/// <summary>The user dragged the column wider or narrower in the DataGridView.</summary>
		internal void SetWidthFromView(int newWidth) { width = newWidth; }

		public bool Hidden
		{
			get { return hidden; }
			set { hidden = value; Changed(); }
		}

		public string Format
		{
			get { return format; }
			set { format = value; Changed(); }
		}

		public ValueList ValueList
		{
			get { return valueList; }
			set { valueList = value; Changed(); }
		}

		public Activation CellActivation
		{
			get { return cellActivation; }
			set { cellActivation = value; Changed(); }
		}

		public ColumnStyle Style
		{
			get { return style; }
			set { style = value; Changed(); }
		}

		public AppearanceBase CellAppearance
		{
			get { return cellAppearance ?? (cellAppearance = new Appearance()); }
			set { cellAppearance = value; Changed(); }
		}

		internal bool HasCellAppearance { get { return cellAppearance != null; } }

		public SortIndicator SortIndicator
		{
			get { return sortIndicator; }
			set
			{
				if (sortIndicator == value) return;
				sortIndicator = value;
				if (band == null) return;
				if (value == SortIndicator.Ascending || value == SortIndicator.Descending)
				{
					if (!band.SortedColumns.Contains(this)) band.SortedColumns.AddInternal(this);
				}
				else band.SortedColumns.RemoveInternal(this);
				band.RowsChanged();
			}
		}

		/// <summary>A header click: sorts by this column (toggling the direction), alone or added to the others.</summary>
		internal void ToggleSortFromHeader(bool multi)
		{
			UltraGrid grid = band.Grid as UltraGrid;
			if (grid != null && !grid.FireBeforeSortChange(band, band.SortedColumns)) return;
			SortIndicator next = sortIndicator == SortIndicator.Ascending ? SortIndicator.Descending : SortIndicator.Ascending;
			if (!multi)
				foreach (UltraGridColumn c in band.SortedColumns.ToArray()) if (c != this) c.sortIndicator = SortIndicator.None;
			if (!multi) band.SortedColumns.ClearInternal();
			sortIndicator = SortIndicator.None;
			SortIndicator = next;
			if (grid != null) grid.FireAfterSortChange(band);
		}

		public int MaxLength { get; set; }
		public UltraGridLayout Layout { get { return band == null ? null : band.Layout; } }
		public DefaultableBoolean CellMultiLine { get; set; }
		public DefaultableBoolean AutoSizeEdit { get; set; }
		public bool VertScrollBar { get; set; }
		public CellDisplayStyle CellDisplayStyle { get; set; }
		public int MinWidth { get; set; }
		public int MaxWidth { get; set; }
		public object MinValue { get; set; }
		public object MaxValue { get; set; }
		public bool TabStop { get; set; } = true;
		public CellClickAction CellClickAction { get; set; }
		public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
		public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
		public FilterOperatorDefaultValue FilterOperatorDefaultValue { get; set; }
		public FilterOperandStyle FilterOperandStyle { get; set; }
		public FilterOperandDropDownItems FilterOperandDropDownItems { get; set; }
		public Component EditorComponent { get; set; }

		public AppearanceBase CellButtonAppearance
		{
			get { return cellButtonAppearance ?? (cellButtonAppearance = new Appearance()); }
			set { cellButtonAppearance = value; }
		}
		public CharacterCasing CharacterCasing { get; set; }
		public int Level { get; set; }
		public UltraGridGroup Group { get; set; }
		public object DefaultCellValue { get; set; }
		public string NullText { get; set; }
		public string MaskInput { get; set; }
		public DefaultableBoolean AllowRowFiltering { get; set; }

		/// <summary>The cell style, Default resolved from the data type (a Boolean column shows check boxes).</summary>
		internal ColumnStyle StyleResolved
		{
			get
			{
				if (style != ColumnStyle.Default) return style;
				return DataType == typeof(bool) ? ColumnStyle.CheckBox : ColumnStyle.Default;
			}
		}

		/// <summary>
		/// The includeHeader argument is ignored in this stub, so the header caption is always
		/// measured. In Infragistics, passing false leaves the header out of the width.
		/// </summary>
		public void PerformAutoResize(PerformAutoSizeType type, bool includeHeader) { PerformAutoResize(type); }

		/// <summary>
		/// The type argument is ignored in this stub: it measures each row in grid.Rows that
		/// belongs to this band. In Infragistics, the type chooses between the visible rows and all
		/// rows of the band.
		/// </summary>
		public void PerformAutoResize(PerformAutoSizeType type)
		{
			UltraGridBase grid = band == null ? null : band.Grid;
			if (grid == null) return;
			int w = TextRenderer.MeasureText(Header.Caption ?? key, grid.Font).Width + 16;
			foreach (UltraGridRow r in grid.Rows)
				if (r.Band == band) w = Math.Max(w, TextRenderer.MeasureText(r.Cells[this].Text ?? "", grid.Font).Width + 8);
			Width = w;
		}

		public void PerformAutoResize() { PerformAutoResize(PerformAutoSizeType.VisibleRows); }

		internal DataGridViewColumn CreateViewColumn()
		{
			DataGridViewColumn vc = StyleResolved == ColumnStyle.CheckBox ? (DataGridViewColumn)new DataGridViewCheckBoxColumn { ThreeState = false }
				: StyleResolved == ColumnStyle.Button ? (DataGridViewColumn)new DataGridViewButtonColumn() : new DataGridViewTextBoxColumn();
			vc.Name = key;
			vc.HeaderText = Header.Caption;
			vc.Width = Math.Max(MaxWidth > 0 ? Math.Min(width, MaxWidth) : width, Math.Max(MinWidth, 5));
			if (MinWidth > 0) vc.MinimumWidth = Math.Min(MinWidth, vc.Width);
			vc.ValueType = DataType;
			vc.SortMode = DataGridViewColumnSortMode.Programmatic;
			vc.HeaderCell.SortGlyphDirection = sortIndicator == SortIndicator.Ascending ? SortOrder.Ascending
				: sortIndicator == SortIndicator.Descending ? SortOrder.Descending : SortOrder.None;
			// A click that only selects (CellSelect, RowSelect) does not turn a check box: the screens' ClickCell does.
			CellClickAction click = CellClickAction != CellClickAction.Default || band == null ? CellClickAction : band.OverrideResolved(o => o.CellClickAction, CellClickAction.Default);
			vc.ReadOnly = cellActivation != Activation.AllowEdit || (property != null && property.IsReadOnly)
				|| (vc is DataGridViewCheckBoxColumn && (click == CellClickAction.CellSelect || click == CellClickAction.RowSelect));
			vc.DefaultCellStyle.Format = format;
			if (cellAppearance != null)
			{
				if (cellAppearance.TextHAlign == HAlign.Right) vc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
				else if (cellAppearance.TextHAlign == HAlign.Center) vc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
			}
			if (Header.HasToolTip) vc.ToolTipText = Header.ToolTipText;
			return vc;
		}

		internal void Changed()
		{
			if (band != null) band.Refresh();
		}

		public override string ToString() { return key; }
	}
}
