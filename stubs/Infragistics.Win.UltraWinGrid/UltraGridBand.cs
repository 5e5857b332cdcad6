// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridBand (Infragistics is not served): one level of the
// bound data (band 0 the list itself, the others its child relations) with its columns, sorting, filters
// and summaries.
using System;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridBand
	{
		internal const string FilterErrors = "(Errors)";
		internal const string FilterNonErrors = "(NonErrors)";
		internal const string FilterNonBlanks = "(NonBlanks)";

		private UltraGridLayout layout;
		private int index;
		private UltraGridBand parentBand;
		private string key;
		private PropertyDescriptor relation;
		private readonly ColumnsCollection columns;
		private UltraGridOverride overrideObj;
		private SortedColumnsCollection sortedColumns;
		private ColumnFiltersCollection columnFilters;
		private SummarySettingsCollection summaries;
		private GroupsCollection groups;
		private BandHeader header;
		private bool colHeadersVisible = true;
		private bool hidden;

		public UltraGridBand(string key, int parentIndex)
		{
			this.key = key;
			columns = new ColumnsCollection(this);
		}

		internal UltraGridBand(string key) : this(key, -1) { }

		/// <summary>The enumerator of a band's columns, as some screens name it.</summary>
		public class ColumnEnumerator : Infragistics.Win.UltraWinGrid.ColumnEnumerator
		{
			internal ColumnEnumerator(System.Collections.Generic.List<UltraGridColumn> items) : base(items) { }
		}

		internal void Attach(UltraGridLayout layout, int index, UltraGridBand parent, string key, PropertyDescriptor relation)
		{
			this.layout = layout;
			this.index = index;
			this.parentBand = parent;
			this.key = key;
			this.relation = relation;
		}

		public string Key { get { return key; } set { key = value; } }
		public int Index { get { return index; } }
		public UltraGridBand ParentBand { get { return parentBand; } }
		public UltraGridLayout Layout { get { return layout; } }
		public ColumnsCollection Columns { get { return columns; } }
		public object Tag { get; set; }

		/// <summary>The relation (list-valued property of a parent row) that gives the rows of this band.</summary>
		internal PropertyDescriptor Relation { get { return relation; } }

		internal UltraGridBase Grid { get { return layout == null ? null : layout.Grid; } }

		/// <summary>The band's own settings; the grid shows them again after code took the Override to change it.</summary>
		public UltraGridOverride Override
		{
			get
			{
				if (Grid != null) Grid.RefreshView();
				return overrideObj ?? (overrideObj = new UltraGridOverride(layout));
			}
			set { overrideObj = value; if (Grid != null) Grid.RefreshView(); }
		}

		/// <summary>A setting of this band's Override, else of the layout's, else the given default.</summary>
		internal T OverrideResolved<T>(Func<UltraGridOverride, T> get, T unset)
		{
			if (overrideObj != null)
			{
				T v = get(overrideObj);
				if (!Equals(v, unset)) return v;
			}
			if (layout != null) return get(layout.OverrideUnchanged);
			return unset;
		}

		internal bool SortsExternally
		{
			get
			{
				HeaderClickAction a = OverrideResolved(o => o.HeaderClickAction, HeaderClickAction.Default);
				return a == HeaderClickAction.ExternalSortSingle || a == HeaderClickAction.ExternalSortMulti;
			}
		}
		internal bool AllowsUpdate { get { return OverrideResolved(o => o.AllowUpdate, DefaultableBoolean.Default) != DefaultableBoolean.False; } }

		public SortedColumnsCollection SortedColumns { get { return sortedColumns ?? (sortedColumns = new SortedColumnsCollection(this)); } }
		public ColumnFiltersCollection ColumnFilters { get { return columnFilters ?? (columnFilters = new ColumnFiltersCollection(this)); } }
		public SummarySettingsCollection Summaries { get { return summaries ?? (summaries = new SummarySettingsCollection(this)); } }
		public GroupsCollection Groups { get { return groups ?? (groups = new GroupsCollection(this)); } }
		public BandHeader Header { get { return header ?? (header = new BandHeader(this)); } }

		public bool ColHeadersVisible
		{
			get { return colHeadersVisible; }
			set { colHeadersVisible = value; Refresh(); }
		}

		public bool Hidden
		{
			get { return hidden; }
			set { hidden = value; Refresh(); }
		}

		public bool HeaderVisible { get; set; }
		public int GroupHeaderLines { get; set; }
		public bool GroupHeadersVisible { get; set; }
		public int ColHeaderLines { get; set; }
		public int LevelCount { get; set; }
		public string ScrollTipField { get; set; }
		public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }

		/// <summary>Adds a row to the bound list of this band (band 0: the grid's list; a child band: the active row's children).</summary>
		public UltraGridRow AddNew()
		{
			UltraGridBase grid = Grid;
			if (grid == null) return null;
			RowsCollection rows;
			if (parentBand == null) rows = grid.Rows;
			else
			{
				UltraGridRow parent = grid.ActiveRow;
				while (parent != null && parent.Band != parentBand) parent = parent.ParentRow;
				if (parent == null) return null;
				rows = parent.ChildBands[this].Rows;
			}
			UltraGridRow row = rows.AddNewRow();
			if (row != null) grid.ActiveRow = row;
			return row;
		}

		/// <summary>Drops the group-by sorting of the band (the stand-in sorts group-by columns like the others).</summary>
		public void ClearGroupByColumns()
		{
			SortedColumns.Clear();
		}

		public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type, bool includeHeader) { PerformAutoResizeColumns(sizeHiddenColumns, type); }

		public void PerformAutoResizeColumns(bool sizeHiddenColumns, PerformAutoSizeType type)
		{
			foreach (UltraGridColumn c in columns) if (sizeHiddenColumns || !c.Hidden) c.PerformAutoResize(type);
		}

		internal void Refresh()
		{
			UltraGridBase grid = Grid;
			if (grid != null && index == 0) grid.RefreshView();
		}

		/// <summary>Sorting or filtering of this band changed: the rows are ordered and shown again.</summary>
		internal void RowsChanged()
		{
			UltraGridBase grid = Grid;
			if (grid == null) return;
			grid.Rows.InvalidateOrder();
			grid.RefreshView();
		}
	}
}
