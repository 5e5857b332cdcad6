// Stand-in for Infragistics.Win.UltraWinGrid.UltraGrid (Infragistics is not served): the grid control.
// It raises its events from the user's actions in the DataGridView that UltraGridBase shows, and carries
// out PerformAction on its rows and cells.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGrid : UltraGridBase
	{
		public event EventHandler<ClickCellEventArgs> ClickCell;
		public event EventHandler<CellDataErrorEventArgs> CellDataError;
		public event EventHandler<DoubleClickCellEventArgs> DoubleClickCell;
		public event EventHandler<DoubleClickRowEventArgs> DoubleClickRow;
		public event EventHandler<CellEventArgs> AfterCellUpdate;
		public event EventHandler<CancelableCellEventArgs> BeforeCellUpdate;
		public event EventHandler<CellEventArgs> CellChange;
		public event EventHandler<CellEventArgs> ClickCellButton;
		public event EventHandler AfterCellActivate;
		public event EventHandler<CancelEventArgs> BeforeCellDeactivate;
		public event EventHandler AfterRowActivate;
		public event EventHandler<RowEventArgs> BeforeRowActivate;
		public event EventHandler<CancelEventArgs> BeforeEnterEditMode;
		public event EventHandler AfterEnterEditMode;
		public event EventHandler<BeforeExitEditModeEventArgs> BeforeExitEditMode;
		public event EventHandler AfterExitEditMode;
		public event EventHandler<CancelableRowEventArgs> BeforeRowUpdate;
		public event EventHandler<RowEventArgs> AfterRowUpdate;
		public event EventHandler<BeforeRowInsertEventArgs> BeforeRowInsert;
		public event EventHandler<RowEventArgs> AfterRowInsert;
		public event EventHandler<BeforeRowsDeletedEventArgs> BeforeRowsDeleted;
		public event EventHandler AfterRowsDeleted;
		public event EventHandler<CancelableRowEventArgs> BeforeRowExpanded;
		public event EventHandler<RowEventArgs> AfterRowExpanded;
		public event EventHandler<CancelableRowEventArgs> BeforeRowCollapsed;
		public event EventHandler<RowEventArgs> AfterRowCollapsed;
		public event EventHandler<RowEventArgs> AfterRowResize;
		public event EventHandler<BeforeSortChangeEventArgs> BeforeSortChange;
		public event EventHandler<BandEventArgs> AfterSortChange;
		public event EventHandler<AfterRowFilterChangedEventArgs> AfterRowFilterChanged;
		public event EventHandler<BeforeSelectChangeEventArgs> BeforeSelectChange;
		public event EventHandler<AfterSelectChangeEventArgs> AfterSelectChange;
		public event EventHandler<AfterColPosChangedEventArgs> AfterColPosChanged;
		public event EventHandler<RowScrollRegionEventArgs> AfterRowRegionScroll;
		public event EventHandler<ColScrollRegionEventArgs> AfterColRegionScroll;
		public event EventHandler<BeforeColumnChooserDisplayedEventArgs> BeforeColumnChooserDisplayed;
		public event EventHandler<CancelEventArgs> SelectionDrag;
		public event EventHandler<InitializeTemplateAddRowEventArgs> InitializeTemplateAddRow;
		public event EventHandler<ErrorEventArgs> Error;

		private bool inEditMode;
		private Rectangle dragBox = Rectangle.Empty;

		public RowUpdateCancelAction RowUpdateCancelAction { get; set; }

		public RowScrollRegion ActiveRowScrollRegion { get { return new RowScrollRegion(this); } }

		/// <summary>OnCellChangeOrLostFocus writes each cell change to the data source at once.</summary>
		public UpdateMode UpdateMode { get; set; }

		/// <summary>Changes the elements of the grid as they are made (such as a check box in a header).</summary>
		public IUIElementCreationFilter CreationFilter { get; set; }

		public UltraGrid()
		{
			View.CellClick += (s, e) =>
			{
				UltraGridCell cell = ViewCell(e.RowIndex, e.ColumnIndex);
				if (cell == null) return;
				ClickFollowed(cell);
				if (ClickCell != null) ClickCell(this, new ClickCellEventArgs(cell));
				if (cell.StyleResolved == ColumnStyle.Button && ClickCellButton != null) ClickCellButton(this, new CellEventArgs(cell));
			};
			View.CellDoubleClick += (s, e) =>
			{
				UltraGridCell cell = ViewCell(e.RowIndex, e.ColumnIndex);
				if (cell != null && DoubleClickCell != null) DoubleClickCell(this, new DoubleClickCellEventArgs(cell));
				UltraGridRow row = ViewRow(e.RowIndex);
				if (row != null && DoubleClickRow != null) DoubleClickRow(this, new DoubleClickRowEventArgs(row));
			};
			View.CellBeginEdit += (s, e) =>
			{
				UltraGridCell cell = ViewCell(e.RowIndex, e.ColumnIndex);
				if (cell == null || !cell.CanEdit) { e.Cancel = true; return; }
				if (cell.Row.IsTemplateAddRow)
				{
					UltraGridRow added = Rows.AddNewRow();
					if (added == null) { e.Cancel = true; return; }
					AddViewRow(added);
					RunSynced(() => SetActiveCore(added, added.Cells[cell.Column]));
				}
				// A cell begins editing as the active cell (a click on the current cell shown before any was activated).
				else if (cell != ActiveCell) RunSynced(() => SetActiveCore(cell.Row, cell));
				var c = new CancelEventArgs();
				if (BeforeEnterEditMode != null) BeforeEnterEditMode(this, c);
				e.Cancel = c.Cancel;
				if (!e.Cancel) { inEditMode = true; if (AfterEnterEditMode != null) AfterEnterEditMode(this, EventArgs.Empty); }
			};
			// The edit ends (Tab, Enter, a click elsewhere, EndEdit by code) before its text is committed:
			// BeforeExitEditMode may keep the cell in edit mode.
			// A value that a handler gives the cell here stays: the text read before the event is not written over it.
			View.CellValidating += (s, e) =>
			{
				KeepEditedValue = false;
				if (!inEditMode || !View.IsCurrentCellInEditMode || BeforeExitEditMode == null) return;
				var exit = new BeforeExitEditModeEventArgs(false);
				BeforeExitEditMode(this, exit);
				e.Cancel = exit.Cancel;
			};
			View.CellEndEdit += (s, e) =>
			{
				KeepEditedValue = false;
				UltraGridRow row = ViewRow(e.RowIndex);
				if (row != null && row.IsAddRow && !row.DataChanged) row.CancelUpdate();
				if (!inEditMode) return;
				inEditMode = false;
				if (AfterExitEditMode != null) AfterExitEditMode(this, EventArgs.Empty);
			};
			View.CurrentCellDirtyStateChanged += (s, e) =>
			{
				UltraGridCell cell = ActiveCell;
				if (cell != null && View.IsCurrentCellDirty && !(View.EditingControl is TextBoxBase) && CellChange != null) CellChange(this, new CellEventArgs(cell));
			};
			// Each change of the text being typed is a CellChange (Mono's text editor does not mark the cell dirty).
			View.EditingControlShowing += (s, e) => { e.Control.TextChanged -= EditTextChanged; e.Control.TextChanged += EditTextChanged; };
			View.CellPainting += (s, e) =>
			{
				UltraGridColumn col = e.RowIndex == -1 ? ViewColumn(e.ColumnIndex) : null;
				if (col == null || CreationFilter == null) return;
				// Of the header elements a CreationFilter makes, only check boxes are drawn over
				// the standard cell paint, unlike Infragistics, which draws every element in the
				// tree.
				HeaderUIElement he = UltraGridUIElement.CreateHeader(new UltraGridUIElement(this), col, e.CellBounds, this);
				e.Paint(e.CellBounds, DataGridViewPaintParts.All);
				foreach (UIElement child in he.ChildElements)
				{
					var cb = child as CheckBoxUIElement;
					if (cb != null) CheckBoxRenderer.DrawCheckBox(e.Graphics, cb.Rect.Location, cb.CheckState == CheckState.Checked
						? System.Windows.Forms.VisualStyles.CheckBoxState.CheckedNormal : System.Windows.Forms.VisualStyles.CheckBoxState.UncheckedNormal);
				}
				e.Handled = true;
			};
			View.ColumnHeaderMouseClick += (s, e) =>
			{
				UltraGridColumn col = ViewColumn(e.ColumnIndex);
				if (col == null || e.Button != MouseButtons.Left) return;
				if (ClickHeaderCheckBox(col, e.ColumnIndex, e.Location)) return;
				HeaderClickAction action = col.Band.OverrideResolved(o => o.HeaderClickAction, HeaderClickAction.Default);
				if (action == HeaderClickAction.Select || col.SortIndicator == SortIndicator.Disabled) return;
				col.ToggleSortFromHeader((action == HeaderClickAction.SortMulti || action == HeaderClickAction.ExternalSortMulti) && (ModifierKeys & Keys.Control) != 0);
			};
			View.ColumnDisplayIndexChanged += (s, e) =>
			{
				UltraGridColumn col = ViewColumn(e.Column.Index);
				if (col == null || Syncing) return;
				col.Band.Columns.MoveInView(col, e.Column.DisplayIndex);
				if (AfterColPosChanged != null) AfterColPosChanged(this, new AfterColPosChangedEventArgs(new[] { col.Header }));
			};
			// Mono raises Scroll many times a cell move and as the view is made again: a region scrolled only where its shown
			// rows or columns moved. Under ResizeAllColumns the columns fit the grid and do not scroll sideways.
			int top = 0, left = 0;
			View.Scroll += (s, e) =>
			{
				if (Syncing) return;
				if (e.ScrollOrientation == ScrollOrientation.VerticalScroll) { if (e.NewValue != top && AfterRowRegionScroll != null) AfterRowRegionScroll(this, new RowScrollRegionEventArgs()); top = e.NewValue; }
				else { if (e.NewValue != left && DisplayLayout.AutoFitStyle != AutoFitStyle.ResizeAllColumns && AfterColRegionScroll != null) AfterColRegionScroll(this, new ColScrollRegionEventArgs()); left = e.NewValue; }
			};
			View.RowHeightChanged += (s, e) =>
			{
				UltraGridRow row = ViewRow(e.Row.Index);
				if (row != null && !Syncing && AfterRowResize != null) AfterRowResize(this, new RowEventArgs(row));
			};
			View.SelectionChanged += (s, e) => { if (!Syncing) SelectionFromView(); };
			// A press on a row, its row selector included, may begin dragging the selected rows.
			View.MouseDown += (s, e) =>
			{
				UltraGridRow row = e.Button == MouseButtons.Left ? ViewRow(View.HitTest(e.X, e.Y).RowIndex) : null;
				Size d = SystemInformation.DragSize;
				dragBox = row == null ? Rectangle.Empty : new Rectangle(e.Location - new Size(d.Width / 2, d.Height / 2), d);
			};
			View.MouseUp += (s, e) => dragBox = Rectangle.Empty;
			View.MouseMove += (s, e) =>
			{
				if (dragBox.IsEmpty || (e.Button & MouseButtons.Left) == 0 || dragBox.Contains(e.Location)) return;
				dragBox = Rectangle.Empty;
				if (Selected.Rows.Count == 0 || SelectionDrag == null) return;
				SelectionDrag(this, new CancelEventArgs());
			};
			View.CellMouseClick += (s, e) =>
			{
				if (e.RowIndex == -1 && e.ColumnIndex == -1 && e.Button == MouseButtons.Left && HasColumnChooserButton) ShowColumnChooser();
			};
			View.DataError += (s, e) =>
			{
				var dataError = new CellDataErrorEventArgs();
				CellDataError?.Invoke(this, dataError);
				if (dataError.RaiseErrorEvent && Error != null) Error(this, new ErrorEventArgs(e.Exception == null ? "" : e.Exception.Message));
			};
		}

		/// <summary>Delete, where the code's KeyDown left it, deletes the selected rows.</summary>
		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.Handled || e.KeyCode != Keys.Delete || e.Modifiers != Keys.None || View.IsCurrentCellInEditMode) return;
			if (DisplayLayout.Bands.Count == 0 || DisplayLayout.Bands[0].OverrideResolved(o => o.AllowDelete, DefaultableBoolean.Default) == DefaultableBoolean.False) return;
			e.Handled = DeleteSelectedRows(true);
		}

		/// <summary>The row selector header shows the column chooser button (Override.RowSelectorHeaderStyle).</summary>
		internal bool HasColumnChooserButton
		{
			get
			{
				if (DisplayLayout.Bands.Count == 0) return false;
				RowSelectorHeaderStyle style = DisplayLayout.Bands[0].OverrideResolved(o => o.RowSelectorHeaderStyle, RowSelectorHeaderStyle.Default);
				return style == RowSelectorHeaderStyle.ColumnChooserButton || style == RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
					|| style == RowSelectorHeaderStyle.ColumnChooserButtonWithPrompt || style == RowSelectorHeaderStyle.ColumnChooserButtonAndExtender;
			}
		}

		/// <summary>The column chooser button was clicked: BeforeColumnChooserDisplayed, then the chooser of band 0.</summary>
		private void ShowColumnChooser()
		{
			var e = new BeforeColumnChooserDisplayedEventArgs();
			if (BeforeColumnChooserDisplayed != null) BeforeColumnChooserDisplayed(this, e);
			if (e.Cancel) return;
			using (var dialog = new ColumnChooserDialog(1))
			{
				dialog.ColumnChooserControl.SourceGrid = this;
				dialog.ColumnChooserControl.CurrentBand = DisplayLayout.Bands[0];
				dialog.ShowDialog(FindForm());
			}
		}

		/// <summary>A click on a check box that the CreationFilter put into a header turns it.</summary>
		private bool ClickHeaderCheckBox(UltraGridColumn col, int viewColumn, Point location)
		{
			if (CreationFilter == null) return false;
			Rectangle r = View.GetCellDisplayRectangle(viewColumn, -1, false);
			HeaderUIElement he = UltraGridUIElement.CreateHeader(new UltraGridUIElement(this), col, r, this);
			var p = new Point(r.X + location.X, r.Y + location.Y);
			foreach (UIElement child in he.ChildElements)
			{
				var cb = child as CheckBoxUIElement;
				if (cb == null || !cb.Rect.Contains(p)) continue;
				cb.Click();
				View.InvalidateCell(viewColumn, -1);
				return true;
			}
			return false;
		}

		private void SelectionFromView()
		{
			if (BeforeSelectChange != null)
			{
				// Both selection events name UltraGridRow as the type, even when Selected holds
				// cells, unlike Infragistics, which names the type of the objects whose selection
				// changes.
				var b = new BeforeSelectChangeEventArgs(typeof(UltraGridRow), Selected);
				BeforeSelectChange(this, b);
				if (b.Cancel) return;
			}
			Selected.ReadFromView();
			if (AfterSelectChange != null) AfterSelectChange(this, new AfterSelectChangeEventArgs(typeof(UltraGridRow)));
		}

		protected override bool OnBeforeRowActivate(UltraGridRow row)
		{
			if (BeforeRowActivate != null) BeforeRowActivate(this, new RowEventArgs(row));
			return true;
		}

		protected override void OnAfterRowActivate() { if (AfterRowActivate != null) AfterRowActivate(this, EventArgs.Empty); }

		protected override bool OnBeforeCellDeactivate()
		{
			if (BeforeCellDeactivate == null) return true;
			var e = new CancelEventArgs();
			BeforeCellDeactivate(this, e);
			return !e.Cancel;
		}

		protected override void OnAfterCellActivate() { if (AfterCellActivate != null) AfterCellActivate(this, EventArgs.Empty); }

		internal bool FireBeforeCellUpdate(UltraGridCell cell, object newValue)
		{
			if (BeforeCellUpdate == null) return true;
			var e = new CancelableCellEventArgs(cell, newValue);
			BeforeCellUpdate(this, e);
			return !e.Cancel;
		}

		internal void FireAfterCellUpdate(UltraGridCell cell)
		{
			if (AfterCellUpdate != null) AfterCellUpdate(this, new CellEventArgs(cell));
		}

		internal bool FireBeforeRowUpdate(UltraGridRow row)
		{
			if (BeforeRowUpdate == null) return true;
			var e = new CancelableRowEventArgs(row);
			BeforeRowUpdate(this, e);
			return !e.Cancel;
		}

		internal void FireAfterRowUpdate(UltraGridRow row) { if (AfterRowUpdate != null) AfterRowUpdate(this, new RowEventArgs(row)); }

		internal bool FireBeforeRowInsert(UltraGridBand band, UltraGridRow parentRow)
		{
			if (BeforeRowInsert == null) return true;
			var e = new BeforeRowInsertEventArgs(band, parentRow);
			BeforeRowInsert(this, e);
			return !e.Cancel;
		}

		internal void FireInitializeTemplateAddRow(UltraGridRow row)
		{
			if (InitializeTemplateAddRow != null) InitializeTemplateAddRow(this, new InitializeTemplateAddRowEventArgs(row));
		}

		internal void FireAfterRowInsert(UltraGridRow row) { if (AfterRowInsert != null) AfterRowInsert(this, new RowEventArgs(row)); }

		/// <summary>The selected rows (else the active row) are deleted, as by the Delete key.</summary>
		public bool DeleteSelectedRows(bool displayPrompt)
		{
			var rows = new System.Collections.Generic.List<UltraGridRow>();
			foreach (UltraGridRow r in Selected.Rows) rows.Add(r);
			if (rows.Count == 0 && ActiveRow != null) rows.Add(ActiveRow);
			return rows.Count > 0 && DeleteRows(rows.ToArray(), displayPrompt);
		}

		/// <summary>BeforeRowsDeleted (which may cancel or drop the prompt), the prompt, the deletion, AfterRowsDeleted.</summary>
		internal bool DeleteRows(UltraGridRow[] rows, bool displayPrompt)
		{
			var e = new BeforeRowsDeletedEventArgs(rows) { DisplayPromptMsg = displayPrompt };
			if (BeforeRowsDeleted != null) BeforeRowsDeleted(this, e);
			if (e.Cancel) return false;
			if (e.DisplayPromptMsg && MessageBox.Show(this, string.Format(Infragistics.Shared.SR.GetString("DeleteMultipleRowsPrompt"), rows.Length),
				Infragistics.Shared.SR.GetString("DeleteRowsMessageTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) return false;
			foreach (UltraGridRow r in rows) r.DeleteItem();
			if (AfterRowsDeleted != null) AfterRowsDeleted(this, EventArgs.Empty);
			return true;
		}

		internal bool FireBeforeRowExpandedOrCollapsed(UltraGridRow row, bool expand)
		{
			var e = new CancelableRowEventArgs(row);
			var h = expand ? BeforeRowExpanded : BeforeRowCollapsed;
			if (h != null) h(this, e);
			return !e.Cancel;
		}

		internal void FireAfterRowExpandedOrCollapsed(UltraGridRow row, bool expand)
		{
			var h = expand ? AfterRowExpanded : AfterRowCollapsed;
			if (h != null) h(this, new RowEventArgs(row));
		}

		internal bool FireBeforeSortChange(UltraGridBand band, SortedColumnsCollection newSort)
		{
			if (BeforeSortChange == null) return true;
			var e = new BeforeSortChangeEventArgs(band, newSort);
			BeforeSortChange(this, e);
			return !e.Cancel;
		}

		internal void FireAfterSortChange(UltraGridBand band) { if (AfterSortChange != null) AfterSortChange(this, new BandEventArgs(band)); }

		internal void FireAfterRowFilterChanged(UltraGridColumn column, ColumnFilter filter)
		{
			if (AfterRowFilterChanged != null) AfterRowFilterChanged(this, new AfterRowFilterChangedEventArgs(column, filter));
		}

		/// <summary>True while a cell of the grid is being edited in the DataGridView.</summary>
		public bool IsInEditMode { get { return View.IsCurrentCellInEditMode; } }

		/// <summary>
		/// Carries out a keyboard-like action on the active row or cell. Returns false when the action could
		/// not be done (no row to move to, nothing active).
		/// </summary>
		public bool PerformAction(UltraGridAction action)
		{
			return PerformAction(action, false, false);
		}

		public bool PerformAction(UltraGridAction action, bool shift, bool control)
		{
			// Shift and control are ignored in this stub, unlike Infragistics, which carries out
			// the action as if those keys were held down.
			return new GridActions(this).Perform(action);
		}

		private void EditTextChanged(object sender, EventArgs e)
		{
			UltraGridCell cell = ActiveCell;
			if (cell != null && inEditMode && View.EditingControl == sender && CellChange != null) CellChange(this, new CellEventArgs(cell));
		}

		internal void EnterEditMode()
		{
			if (View.CurrentCell != null && !View.IsCurrentCellInEditMode) View.BeginEdit(true);
		}

		internal bool ExitEditMode(bool cancel)
		{
			if (!View.IsCurrentCellInEditMode) return false;
			// Committed, the edit ends through CellValidating, which raises BeforeExitEditMode.
			if (!cancel) return View.EndEdit();
			if (BeforeExitEditMode != null)
			{
				var e = new BeforeExitEditModeEventArgs(cancel);
				BeforeExitEditMode(this, e);
				if (e.Cancel) return false;
			}
			View.CancelEdit();
			View.EndEdit();
			return true;
		}
	}
}
