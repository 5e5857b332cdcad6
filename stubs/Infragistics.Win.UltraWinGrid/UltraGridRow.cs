// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridRow (Infragistics is not served): a row over one item of
// the bound list, with its cells, child bands (the item's child relations), state, edit and delete.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridRow
	{
		private readonly UltraGridBand band;
		private readonly UltraGridRow parentRow;
		private readonly RowsCollection parentCollection;
		private readonly object listObject;
		private CellsCollection cells;
		private ChildBandsCollection childBands;
		private AppearanceBase appearance, cellAppearance, rowSelectorAppearance;
		private bool hidden;
		private bool expanded;
		private bool edited;
		private Activation activation = Activation.AllowEdit;
		private int height;

		internal UltraGridRow(UltraGridBand band, UltraGridRow parentRow, RowsCollection parentCollection, object listObject)
		{
			this.band = band;
			this.parentRow = parentRow;
			this.parentCollection = parentCollection;
			this.listObject = listObject;
		}

		public UltraGridBand Band { get { return band; } }
		public UltraGridRow ParentRow { get { return parentRow; } }
		public RowsCollection ParentCollection { get { return parentCollection; } }
		public object ListObject { get { return listObject; } }
		public object Tag { get; set; }
		public string ToolTipText { get; set; }
		public bool Fixed { get; set; }
		public ShowExpansionIndicator ExpansionIndicator { get; set; }
		public int RowSpacingAfter { get; set; }
		public int RowSpacingBefore { get; set; }
		public bool IsAddRow { get; internal set; }
		public bool IsTemplateAddRow { get; internal set; }
		public bool IsDataRow { get { return listObject != null; } }
		/// <summary>
		/// Fixed to false in this stub, as are IsSummaryRow, IsEmptyRow and IsGroupByRow below, so
		/// no row here ever counts as a filter, summary, empty or group-by row; in Infragistics
		/// these report true on the matching special rows.
		/// </summary>
		public bool IsFilterRow { get { return false; } }
		public bool IsSummaryRow { get { return false; } }
		public bool IsEmptyRow { get { return false; } }
		public bool IsGroupByRow { get { return false; } }

		/// <summary>The position of the item in the bound list.</summary>
		public int ListIndex { get; internal set; }

		/// <summary>The position of the row in its collection, in the order shown.</summary>
		public int Index { get { return parentCollection == null ? -1 : parentCollection.IndexOf(this); } }

		public int VisibleIndex
		{
			get
			{
				UltraGridBase grid = Grid;
				return grid == null || parentRow != null ? -1 : grid.ViewIndexOf(this);
			}
		}

		internal UltraGridBase Grid { get { return band == null ? null : band.Grid; } }

		public CellsCollection Cells { get { return cells ?? (cells = new CellsCollection(this)); } }

		public ChildBandsCollection ChildBands { get { return childBands ?? (childBands = new ChildBandsCollection(this)); } }

		public bool HasChild()
		{
			return HasChild(false);
		}

		public bool HasChild(bool excludeHidden)
		{
			foreach (UltraGridChildBand cb in ChildBands)
				if (!(excludeHidden && cb.Band.Hidden) && cb.Rows.Count > 0) return true;
			return false;
		}

		internal void InvalidateChildOrder()
		{
			if (childBands != null) foreach (UltraGridChildBand cb in childBands) cb.Rows.InvalidateOrder();
		}

		public AppearanceBase Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; Invalidate(); }
		}

		internal bool HasAppearance { get { return appearance != null; } }

		/// <summary>The look of every cell of the row.</summary>
		public AppearanceBase CellAppearance
		{
			get { return cellAppearance ?? (cellAppearance = new Appearance()); }
			set { cellAppearance = value; Invalidate(); }
		}

		internal bool HasCellAppearance { get { return cellAppearance != null; } }

		public AppearanceBase RowSelectorAppearance
		{
			get { return rowSelectorAppearance ?? (rowSelectorAppearance = new Appearance()); }
			set { rowSelectorAppearance = value; }
		}

		public Activation Activation
		{
			get { return activation; }
			set { activation = value; }
		}

		public bool Hidden
		{
			get { return hidden; }
			set { hidden = value; UltraGridBase g = Grid; if (g != null && parentRow == null) g.RefreshView(); }
		}

		/// <summary>True when the band's column filters reject the row.</summary>
		public bool IsFilteredOut { get { return band != null && !band.ColumnFilters.RowPasses(this); } }

		internal bool HiddenResolved { get { return hidden || IsFilteredOut; } }

		public bool Expanded
		{
			get { return expanded; }
			set
			{
				if (expanded == value) return;
				UltraGrid grid = Grid as UltraGrid;
				if (grid != null && !grid.FireBeforeRowExpandedOrCollapsed(this, value)) return;
				expanded = value;
				if (Grid != null) Grid.RefreshView();
				if (grid != null) grid.FireAfterRowExpandedOrCollapsed(this, value);
			}
		}

		internal void ExpandAll(bool recursive, bool expand)
		{
			Expanded = expand;
			if (!recursive || childBands == null) return;
			foreach (UltraGridChildBand cb in childBands)
				if (expand) cb.Rows.ExpandAll(true); else cb.Rows.CollapseAll(true);
		}

		public void ExpandAll() { ExpandAll(true, true); }
		public void CollapseAll() { ExpandAll(true, false); }

		/// <summary>
		/// With no height set and no band DefaultRowHeight above zero, this stub falls back to a
		/// fixed 20, unlike Infragistics, which works the default height out from the row's font
		/// and layout.
		/// </summary>
		public int Height
		{
			get
			{
				if (height > 0) return height;
				int h = band == null ? 0 : band.OverrideResolved(o => o.DefaultRowHeight, 0);
				return h > 0 ? h : 20;
			}
			set { height = value; }
		}

		public bool Selected
		{
			get { UltraGridBase g = Grid; return g != null && g.Selected.Rows.Contains(this); }
			set
			{
				UltraGridBase g = Grid;
				if (g == null) return;
				if (value) g.Selected.Rows.Add(this); else g.Selected.Rows.Remove(this);
			}
		}

		public bool Activated
		{
			get { UltraGridBase g = Grid; return g != null && g.ActiveRow == this; }
			set
			{
				UltraGridBase g = Grid;
				if (g == null) return;
				if (value && IsTemplateAddRow)
				{
					// An add row still untouched stays the new row (GLPGMVERW activates the template row on load and on "Neu").
					UltraGridRow current = g.ActiveRow;
					if (current != null && current.IsAddRow && !current.DataChanged && current.ParentCollection == parentCollection) return;
					UltraGridRow added = parentCollection.AddNewRow();
					if (added != null) g.ActiveRow = added;
					return;
				}
				g.ActiveRow = value ? this : (g.ActiveRow == this ? null : g.ActiveRow);
			}
		}

		public bool Activate()
		{
			Activated = true;
			return Activated;
		}

		/// <summary>True while cell edits of the row wait to be written back (IEditableObject.EndEdit).</summary>
		public bool DataChanged { get { return edited; } }

		internal void MarkEdited() { edited = true; }

		/// <summary>A new row holding only the template's values counts as untouched.</summary>
		internal void ClearEdited() { edited = false; }

		/// <summary>Writes the row's pending edits to the data source.</summary>
		public bool Update()
		{
			if (!edited) return true;
			UltraGrid grid = Grid as UltraGrid;
			if (grid != null && !grid.FireBeforeRowUpdate(this))
			{
				if (grid.RowUpdateCancelAction == RowUpdateCancelAction.DiscardChanges) CancelUpdate();
				return false;
			}
			var eo = listObject as IEditableObject;
			if (eo != null) eo.EndEdit();
			edited = false;
			if (grid != null) grid.FireAfterRowUpdate(this);
			return true;
		}

		internal void CommitIfEdited()
		{
			if (edited) Update();
			if (childBands != null) foreach (UltraGridChildBand cb in childBands) cb.Rows.CommitAll();
		}

		/// <summary>Drops the row's pending edits.</summary>
		public void CancelUpdate()
		{
			var eo = listObject as IEditableObject;
			if (eo != null) eo.CancelEdit();
			edited = false;
			Invalidate();
		}

		public bool Delete()
		{
			return Delete(true);
		}

		/// <summary>Removes the item from the bound list (a DataRowView deletes its DataRow).</summary>
		public bool Delete(bool displayPrompt)
		{
			UltraGrid grid = Grid as UltraGrid;
			if (grid != null) return grid.DeleteRows(new[] { this }, displayPrompt);
			DeleteItem();
			return true;
		}

		/// <summary>Removes the item from its list, without events.</summary>
		internal void DeleteItem()
		{
			UltraGridBase grid = Grid;
			if (grid != null && grid.ActiveRow == this) grid.SetActive(null, null);
			if (grid != null) grid.Selected.Rows.Remove(this);
			IList list = parentCollection == null ? null : parentCollection.List;
			if (listObject is DataRowView) ((DataRowView)listObject).Delete();
			else if (list != null && !list.IsReadOnly && !list.IsFixedSize) list.Remove(listObject);
			if (parentCollection != null) parentCollection.Remove(this);
			if (grid != null) grid.RefreshView();
		}

		/// <summary>Runs InitializeRow again for this row (as after a change of its data).</summary>
		public void Refresh()
		{
			UltraGridBase g = Grid;
			if (g != null) g.FireInitializeRow(this, true);
			Invalidate();
		}

		internal void Invalidate()
		{
			UltraGridBase g = Grid;
			if (g != null) g.InvalidateRow(this);
		}

		public override string ToString()
		{
			return band == null ? base.ToString() : band.Key + " row " + ListIndex;
		}
	}
}
