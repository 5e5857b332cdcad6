// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridLayout (Infragistics is not served): the DisplayLayout
// of a grid, holding its bands, the default Override, appearance and the look-and-feel settings the code sets.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridLayout
	{
		private readonly UltraGridBase grid;
		private readonly BandsCollection bands;
		private UltraGridOverride overrideObj;
		private Appearance appearance;
		private Appearance captionAppearance;
		private ValueListsCollection valueLists;
		private GroupByBox groupByBox;
		private EmptyRowSettings emptyRowSettings;
		private AutoFitStyle autoFitStyle;
		private bool fitsColumns;

		internal UltraGridLayout(UltraGridBase grid)
		{
			this.grid = grid;
			bands = new BandsCollection(this);
		}

		public UltraGridBase Grid { get { return grid; } }
		public BandsCollection Bands { get { return bands; } }

		/// <summary>The elements of the grid as shown now.</summary>
		public UIElement UIElement { get { return new UltraGridUIElement(grid); } }

		public BandsSerializer BandsSerializer { get { return new BandsSerializer(bands); } }
		public RowsCollection Rows { get { return grid.Rows; } }
		public UltraGridRow ActiveRow { get { return grid.ActiveRow; } set { grid.ActiveRow = value; } }

		/// <summary>The grid's settings; the grid shows them again after code took the Override to change it.</summary>
		public UltraGridOverride Override
		{
			get
			{
				grid.RefreshView();
				return OverrideUnchanged;
			}
			set { overrideObj = value; if (value != null) value.Layout = this; grid.RefreshView(); }
		}

		/// <summary>The Override read by the grid itself.</summary>
		internal UltraGridOverride OverrideUnchanged { get { return overrideObj ?? (overrideObj = new UltraGridOverride(this)); } }

		public Appearance Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; ApplyAppearance(); }
		}

		public Appearance CaptionAppearance
		{
			get { return captionAppearance ?? (captionAppearance = new Appearance()); }
			set { captionAppearance = value; }
		}

		public ValueListsCollection ValueLists { get { return valueLists ?? (valueLists = new ValueListsCollection()); } }
		public GroupByBox GroupByBox { get { return groupByBox ?? (groupByBox = new GroupByBox()); } }
		public EmptyRowSettings EmptyRowSettings { get { return emptyRowSettings ?? (emptyRowSettings = new EmptyRowSettings()); } }

		public AutoFitStyle AutoFitStyle
		{
			get { return autoFitStyle; }
			set { autoFitStyle = value; ApplyAutoFit(); }
		}

		public UIElementBorderStyle BorderStyle { get; set; }
		public bool CaptionVisible { get; set; }
		public int MaxColScrollRegions { get; set; }
		public int MaxRowScrollRegions { get; set; }
		public ScrollBounds ScrollBounds { get; set; }
		public ScrollStyle ScrollStyle { get; set; }
		public ViewStyleBand ViewStyleBand { get; set; }
		public Scrollbars Scrollbars { get; set; }
		public Color SelectionOverlayColor { get; set; }
		public Color SelectionOverlayBorderColor { get; set; }
		public int SelectionOverlayBorderThickness { get; set; }
		public bool UseFixedHeaders { get; set; }
		public TabNavigation TabNavigation { get; set; }
		public RowConnectorStyle RowConnectorStyle { get; set; }
		public Infragistics.Win.UltraWinScrollBar.ScrollBarLook ScrollBarLook { get; } = new Infragistics.Win.UltraWinScrollBar.ScrollBarLook();
		public bool ColumnChooserEnabled { get; set; }

		internal void ApplyAppearance()
		{
			if (appearance != null && !appearance.BackColor.IsEmpty) grid.View.BackgroundColor = appearance.BackColor;
		}

		/// <summary>Under ResizeAllColumns the columns are fitted again as the view changes its size, columns or vertical scroll bar.</summary>
		internal void ApplyAutoFit()
		{
			DataGridView view = grid.View;
			if (autoFitStyle != AutoFitStyle.ResizeAllColumns || fitsColumns) return;
			fitsColumns = true;
			view.Resize += (s, e) => FitColumns();
			view.ColumnAdded += (s, e) => FitColumns();
			foreach (Control bar in view.Controls) if (bar is VScrollBar) bar.VisibleChanged += (s, e) => FitColumns();
			FitColumns();
		}

		/// <summary>
		/// The shown columns share the view's width inside its border, in equal parts, and never take more: Mono's own fill
		/// rounds each part up, and the view then scrolled a whole column sideways as its last column was entered.
		/// </summary>
		private void FitColumns()
		{
			DataGridView view = grid.View;
			if (autoFitStyle != AutoFitStyle.ResizeAllColumns) return;
			var shown = new System.Collections.Generic.List<DataGridViewColumn>();
			foreach (DataGridViewColumn c in view.Columns) if (c.Visible) shown.Add(c);
			int width = view.ClientSize.Width - (view.RowHeadersVisible ? view.RowHeadersWidth : 0) - (view.BorderStyle == System.Windows.Forms.BorderStyle.None ? 0 : 2);
			foreach (Control bar in view.Controls) if (bar is VScrollBar && bar.Visible) width -= bar.Width;
			for (int i = 0; i < shown.Count; i++)
				shown[i].Width = Math.Max(width * (i + 1) / shown.Count - width * i / shown.Count, shown[i].MinimumWidth);
		}
	}
}
