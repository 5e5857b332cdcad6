// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridBase (Infragistics is not served): the common part of
// UltraGrid and UltraCombo. It binds a DataTable, DataView, DataSet member, BindingSource or any IList,
// exposes bands, columns, rows and cells over it, and shows the rows of the first band in a Windows Forms
// DataGridView (virtual mode: every value read and written goes through the cells to the bound data).
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public abstract class UltraGridBase : Control, ISupportInitialize
	{
		internal readonly DataGridView View;
		private readonly UltraGridLayout layout;
		private object dataSource;
		private string dataMember = "";
		private IList boundList;
		private IBindingList hookedList;
		private RowsCollection rows;
		private UltraGridRow activeRow, followedRow;
		private UltraGridCell activeCell;
		private Selected selected;
		private int initializing;
		private bool syncing;
		private bool viewDirty;
		private bool templateLine;
		private bool refreshQueued;
		private bool followFirst, activationQueued, inCellActivate;

		/// <summary>The edit being ended keeps the value that code gave its cell as it was ending (BeforeExitEditMode).</summary>
		internal bool KeepEditedValue;
		private readonly System.Collections.Generic.List<UltraGridColumn> viewColumns = new System.Collections.Generic.List<UltraGridColumn>();
		private readonly System.Collections.Generic.List<UltraGridRow> viewRows = new System.Collections.Generic.List<UltraGridRow>();
		private readonly System.Collections.Generic.Dictionary<UltraGridBand, System.Collections.Generic.List<UltraGridColumn>> bandColumns
			= new System.Collections.Generic.Dictionary<UltraGridBand, System.Collections.Generic.List<UltraGridColumn>>();

		public event EventHandler<InitializeLayoutEventArgs> InitializeLayout;
		public event EventHandler<InitializeRowEventArgs> InitializeRow;

		protected UltraGridBase()
		{
			layout = new UltraGridLayout(this);
			View = new GridView
			{
				KeyDownFirst = e => OnKeyDown(e),
				TabStep = this is UltraGrid ? back => ((UltraGrid)this).PerformAction(back ? UltraGridAction.PrevCellByTab : UltraGridAction.NextCellByTab) : (Func<bool, bool>)null,
				Dock = DockStyle.Fill, VirtualMode = true, AutoGenerateColumns = false,
				AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
				RowHeadersWidth = 24, BackgroundColor = SystemColors.Window,
				SelectionMode = DataGridViewSelectionMode.RowHeaderSelect,
			};
			Controls.Add(View);
			View.CellValueNeeded += (s, e) => { var c = ViewCell(e.RowIndex, e.ColumnIndex); e.Value = c == null ? null : c.Value; };
			View.CellParsing += (s, e) =>
			{
				var c = ViewCell(e.RowIndex, e.ColumnIndex);
				if (c != null && c.Row.ParentRow != null) e.ParsingApplied = true;
			};
			View.RowPostPaint += (s, e) =>
			{
				UltraGridRow row = ViewRow(e.RowIndex);
				if (row == null || !View.RowHeadersVisible || !row.HasChild()) return;
				var box = new Rectangle(e.RowBounds.Left + 4 + 8 * Level(row), e.RowBounds.Top + (e.RowBounds.Height - 9) / 2, 9, 9);
				e.Graphics.FillRectangle(SystemBrushes.Window, box);
				e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, box);
				e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 2, box.Top + 4, box.Right - 2, box.Top + 4);
				if (!row.Expanded) e.Graphics.DrawLine(SystemPens.ControlText, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2);
			};
			View.RowHeaderMouseClick += (s, e) =>
			{
				UltraGridRow row = ViewRow(e.RowIndex);
				if (row != null && e.Button == MouseButtons.Left && e.X < 16 + 8 * Level(row) && row.HasChild()) row.Expanded = !row.Expanded;
			};
			View.CellValuePushed += (s, e) =>
			{
				var c = ViewCell(e.RowIndex, e.ColumnIndex);
				if (c == null || KeepEditedValue) return;
				// A value list's cell is edited in the text it shows: that text stands for its item's value.
				ValueList vl = c.ValueList ?? c.Column.ValueList;
				object value = e.Value;
				if (vl != null && value is string)
					foreach (ValueListItem item in vl.ValueListItems)
						if (item.DisplayText == (string)value) { value = item.DataValue; break; }
				c.SetValueFromUser(value);
			};
			View.CellFormatting += ViewCellFormatting;
			View.CurrentCellChanged += (s, e) => { if (!syncing) ActivateFromView(); };
			View.DataError += (s, e) => { e.ThrowException = false; };
			View.MouseDown += (s, e) => OnMouseDown(e);
			View.MouseUp += (s, e) => OnMouseUp(e);
			View.MouseClick += (s, e) => OnMouseClick(e);
			View.MouseDoubleClick += (s, e) => OnMouseDoubleClick(e);
			View.Click += (s, e) => OnClick(e);
			View.DoubleClick += (s, e) => OnDoubleClick(e);
			View.KeyPress += (s, e) => OnKeyPress(e);
			View.KeyUp += (s, e) => OnKeyUp(e);
			View.Enter += (s, e) => OnEnter(e);
			View.DragEnter += (s, e) => OnDragEnter(e);
			View.DragOver += (s, e) => OnDragOver(e);
			View.DragDrop += (s, e) => OnDragDrop(e);
			View.DragLeave += (s, e) => OnDragLeave(e);
			View.GiveFeedback += (s, e) => OnGiveFeedback(e);
			View.Leave += (s, e) => { UpdateData(); };
			View.RowValidated += (s, e) => { if (viewDirty) RefreshView(); };
			View.CellEndEdit += (s, e) => { if (viewDirty) RefreshView(); };
			View.ColumnWidthChanged += (s, e) =>
			{
				UltraGridColumn col = syncing ? null : ViewColumn(e.Column.Index);
				if (col != null) col.SetWidthFromView(e.Column.Width);
			};
		}

		/// <summary>
		/// The DataGridView that shows the rows. Each key pressed in it or in a cell's editor is the grid's KeyDown: a key
		/// it would handle itself (Enter, Tab, Escape, the arrows) first, so that a handler that sets Handled keeps it
		/// from its own move; a key the editor keeps, from the editor, except the keys that type the cell's text.
		/// </summary>
		private sealed class GridView : DataGridView
		{
			internal Action<KeyEventArgs> KeyDownFirst;
			/// <summary>A Tab or Shift+Tab that no handler took steps as NextCellByTab / PrevCellByTab; past the last cell it leaves the grid.</summary>
			internal Func<bool, bool> TabStep;
			private Keys passed = Keys.None;

			internal GridView()
			{
				EditingControlShowing += (s, e) => { e.Control.KeyDown -= EditorKeyDown; e.Control.KeyDown += EditorKeyDown; };
			}

			/// <summary>
			/// Mono ends the edit as the grid is left, before the focus moves on: the cell's editor went with the window's
			/// focus, and the control being entered (clicked or tabbed to) got none. The grid holds it until then.
			/// </summary>
			protected override void OnLeave(EventArgs e)
			{
				if (EditingControl != null && EditingControl.Focused && SetFocus != null) SetFocus.Invoke(null, new object[] { Handle });
				base.OnLeave(e);
			}

			private static readonly System.Reflection.MethodInfo SetFocus = typeof(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
				?.GetMethod("SetFocus", System.Reflection.BindingFlags.Static | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Public);

			protected override bool ProcessDataGridViewKey(KeyEventArgs e)
			{
				KeyDownFirst(e);
				bool done = e.Handled || ((e.KeyData & ~Keys.Shift) == Keys.Tab && TabStep != null ? TabStep(e.Shift) : base.ProcessDataGridViewKey(e));
				// A key left to the editor reaches its KeyDown next: the grid's KeyDown was raised for it already.
				passed = done ? Keys.None : e.KeyData;
				return done;
			}

			private void EditorKeyDown(object sender, KeyEventArgs e)
			{
				if (passed == e.KeyData) passed = Keys.None;
				else if (!TypesText(e)) KeyDownFirst(e);
			}

			/// <summary>A key that types into the cell's text (a character, or Shift and Caps Lock for one) stays the editor's.</summary>
			private static bool TypesText(KeyEventArgs e)
			{
				Keys k = e.KeyCode;
				if (k == Keys.ShiftKey || k == Keys.Capital) return true;
				return (e.Modifiers & (Keys.Control | Keys.Alt)) == 0 && (k == Keys.Space || (k >= Keys.D0 && k <= Keys.Z)
					|| (k >= Keys.NumPad0 && k <= Keys.Divide) || (k >= Keys.OemSemicolon && k <= Keys.OemBackslash));
			}
		}

		/// <summary>Drops go to the DataGridView that shows the rows; its drag events are the grid's.</summary>
		public override bool AllowDrop
		{
			get { return base.AllowDrop; }
			set { base.AllowDrop = value; View.AllowDrop = value; }
		}

		#region Binding

		[DefaultValue(null)]
		public object DataSource
		{
			get { return dataSource; }
			set { SetDataBinding(value, dataMember); }
		}

		[DefaultValue("")]
		public string DataMember
		{
			get { return dataMember; }
			set { SetDataBinding(dataSource, value); }
		}

		public void SetDataBinding(object dataSource, string dataMember)
		{
			SetDataBinding(dataSource, dataMember, false);
		}

		public void SetDataBinding(object dataSource, string dataMember, bool hideNewColumns)
		{
			this.dataSource = dataSource;
			this.dataMember = dataMember ?? "";
			if (initializing == 0) Bind(hideNewColumns);
		}

		public UltraGridLayout DisplayLayout { get { return layout; } }

		/// <summary>The rows of the first band.</summary>
		public RowsCollection Rows
		{
			get { return rows ?? (rows = new RowsCollection(layout.Bands.Count > 0 ? layout.Bands[0] : null, null, null)); }
		}

		internal IList BoundList { get { return boundList; } }

		internal bool Syncing { get { return syncing; } }

		/// <summary>Runs a change of the DataGridView without taking its events back as user actions.</summary>
		internal void RunSynced(Action action)
		{
			bool was = syncing;
			syncing = true;
			try { action(); }
			finally { syncing = was; }
		}

		private void Bind(bool hideNewColumns)
		{
			// The edit of a cell ends with its row: the rows are shown anew from the new data.
			if (View.IsCurrentCellInEditMode) RunSynced(() => View.CancelEdit());
			if (hookedList != null) hookedList.ListChanged -= ListChanged;
			hookedList = null;
			activeRow = null;
			activeCell = null;
			if (selected != null) selected.Clear();
			object source = dataSource;
			string member = dataMember;
			if (source is DataSet && member.Length == 0 && ((DataSet)source).Tables.Count > 0)
				source = ((DataSet)source).Tables[0];
			boundList = source == null ? null : ListBindingHelper.GetList(source, member) as IList;
			layout.Bands.Build(boundList, hideNewColumns);
			hookedList = boundList as IBindingList;
			if (hookedList != null) hookedList.ListChanged += ListChanged;
			rows = new RowsCollection(layout.Bands.Count > 0 ? layout.Bands[0] : null, null, boundList);
			if (boundList != null) OnInitializeLayout(new InitializeLayoutEventArgs(layout));
			rows.EnsureRows();
			followFirst = true;
			RefreshView();
			EnsureView();
		}

		private void ListChanged(object sender, ListChangedEventArgs e)
		{
			if (e.ListChangedType == ListChangedType.PropertyDescriptorAdded || e.ListChangedType == ListChangedType.PropertyDescriptorDeleted
				|| e.ListChangedType == ListChangedType.PropertyDescriptorChanged)
			{
				Bind(false);
				return;
			}
			// The data's current position goes to its first item when the list is reset or gets its first item (not an
			// item it has a row for: Mono's DataView tells a new item written back, the grid's add row, as added again).
			if (e.ListChangedType == ListChangedType.Reset || (e.ListChangedType == ListChangedType.ItemAdded && boundList.Count == 1 && !rows.HasRow(boundList[0]))) followFirst = true;
			rows.ListChanged(e);
		}

		/// <summary>The list item whose row InitializeRow is running for: what the handler writes to it does not fire it again.</summary>
		internal object InitializingItem { get; private set; }

		internal void FireInitializeRow(UltraGridRow row, bool reInitialize)
		{
			object was = InitializingItem;
			InitializingItem = row.ListObject;
			try { OnInitializeRow(new InitializeRowEventArgs(row, reInitialize)); }
			finally { InitializingItem = was; }
		}

		protected virtual void OnInitializeLayout(InitializeLayoutEventArgs e)
		{
			if (InitializeLayout != null) InitializeLayout(this, e);
		}

		protected virtual void OnInitializeRow(InitializeRowEventArgs e)
		{
			if (InitializeRow != null) InitializeRow(this, e);
		}

		/// <summary>Writes pending edits of every row back to the data source.</summary>
		public bool UpdateData()
		{
			if (View.IsCurrentCellInEditMode) View.EndEdit();
			if (rows != null) rows.CommitAll();
			return true;
		}

		public void BeginInit() { initializing++; }

		public void EndInit()
		{
			if (initializing > 0 && --initializing == 0 && dataSource != null) Bind(false);
		}

		#endregion

		#region Active row and cell, selection

		public Selected Selected { get { return selected ?? (selected = new Selected(this)); } }

		public UltraGridRow ActiveRow
		{
			get { return activeRow; }
			set { SetActive(value, value == null ? null : (activeCell != null && activeCell.Row == value ? activeCell : null)); }
		}

		public UltraGridCell ActiveCell
		{
			get { return activeCell; }
			set { SetActive(value == null ? activeRow : value.Row, value); }
		}

		internal void SetActive(UltraGridRow row, UltraGridCell cell)
		{
			for (UltraGridRow p = row == null ? null : row.ParentRow; p != null; p = p.ParentRow) p.Expanded = true;
			EnsureView();
			// Set by code, the row followed from the start stays active without an AfterRowActivate.
			followedRow = null;
			SetActiveCore(row, cell);
		}

		internal void SetActiveCore(UltraGridRow row, UltraGridCell cell)
		{
			if (cell != activeCell && activeCell != null && !OnBeforeCellDeactivate()) return;
			// The edit of the cell being left ends while it is still the active cell; a cell that a handler activates
			// as the edit ends (KABEN220's cost type activates the amount) is the one that stays active, and an edit
			// that BeforeExitEditMode keeps open keeps its cell.
			UltraGridCell oldCell = activeCell;
			if (cell != activeCell && !syncing && View.IsCurrentCellInEditMode && (!View.EndEdit() || activeCell != oldCell)) return;
			if (row != activeRow || (row != null && row == followedRow))
			{
				if (row != null && !OnBeforeRowActivate(row)) return;
				followedRow = null;
				UltraGridRow old = activeRow;
				activeRow = row;
				if (old != null) InvalidateRow(old);
				if (row != null) InvalidateRow(row);
				if (old != null) old.Update();
				// An add row stays one, also written back when the grid lost the focus, until another row is activated.
				if (old != null) old.IsAddRow = false;
				activeCell = cell;
				SyncViewToActive(true);
				if (row != null) OnAfterRowActivate();
			}
			else
			{
				activeCell = cell;
				SyncViewToActive(true);
			}
			if (cell != null && cell != oldCell) RaiseAfterCellActivate();
		}

		/// <summary>
		/// AfterCellActivate for the new active cell. A handler that activates other cells sees them at once; when it
		/// returns, the event is raised again only if it left another cell active than the one it ran for.
		/// </summary>
		private void RaiseAfterCellActivate()
		{
			if (inCellActivate) return;
			inCellActivate = true;
			try
			{
				UltraGridCell raised;
				do { raised = activeCell; OnAfterCellActivate(); }
				while (activeCell != null && activeCell != raised);
			}
			finally { inCellActivate = false; }
		}

		/// <summary>A click on the row followed from the start activates it, also on the view's current cell.</summary>
		internal void ClickFollowed(UltraGridCell cell) { if (cell.Row == followedRow) RunSynced(() => SetActiveCore(cell.Row, cell)); }

		private void ActivateFromView()
		{
			DataGridViewCell vc = View.CurrentCell;
			if (vc == null) return;
			UltraGridRow row = vc.RowIndex >= 0 && vc.RowIndex < viewRows.Count ? viewRows[vc.RowIndex] : null;
			UltraGridCell cell = ViewCell(vc.RowIndex, vc.ColumnIndex);
			if (row != activeRow || cell != activeCell) RunSynced(() => SetActiveCore(row, cell));
		}

		private void SyncViewToActive(bool readSelection)
		{
			if (syncing || View.Parent == null) return;
			syncing = true;
			try
			{
				// A cell of the template add row is active in its line (a click there, before the typing adds the row).
				UltraGridRow shown = activeRow ?? (activeCell == null ? null : activeCell.Row);
				int r = shown == null ? -1 : shown.IsTemplateAddRow && templateLine ? viewRows.Count : viewRows.IndexOf(shown);
				int c = ViewColumnIndexOf(activeCell);
				if (r < 0 || r >= View.RowCount) { View.CurrentCell = null; return; }
				if (c < 0) c = View.CurrentCell != null ? View.CurrentCell.ColumnIndex : FirstVisibleViewColumn();
				if (c >= 0 && c < View.ColumnCount) View.CurrentCell = View.Rows[r].Cells[c];
			}
			catch (InvalidOperationException) { }
			finally
			{
				syncing = false;
				// Moving the current cell selects its row in the DataGridView; Selected tells the same.
				if (readSelection && selected != null) selected.ReadFromView();
			}
		}

		private int FirstVisibleViewColumn()
		{
			for (int i = 0; i < View.ColumnCount; i++) if (View.Columns[i].Visible) return i;
			return -1;
		}

		protected virtual bool OnBeforeRowActivate(UltraGridRow row) { return true; }
		protected virtual void OnAfterRowActivate() { }
		protected virtual bool OnBeforeCellDeactivate() { return true; }
		protected virtual void OnAfterCellActivate() { }

		#endregion

		#region View

		/// <summary>
		/// Marks the DataGridView to be made again from the current columns and rows; many changes in a row (as in
		/// InitializeLayout) are shown at once, when the grid next needs the view or the messages are next handled.
		/// </summary>
		internal void RefreshView()
		{
			viewDirty = true;
			if (!IsHandleCreated || refreshQueued) return;
			refreshQueued = true;
			BeginInvoke((Action)(() => { refreshQueued = false; EnsureView(); }));
		}

		protected override void OnHandleCreated(EventArgs e)
		{
			base.OnHandleCreated(e);
			EnsureView();
			ActivateFirstRow();
		}

		/// <summary>Makes the view again if it is out of date, but not while the user edits a cell or a new row.</summary>
		internal void EnsureView()
		{
			if (viewDirty && !syncing && !View.IsCurrentCellInEditMode && !View.IsCurrentRowDirty) RebuildView();
		}

		/// <summary>Shows the current columns and rows of the first band in the DataGridView.</summary>
		private void RebuildView()
		{
			viewDirty = false;
			syncing = true;
			try
			{
				viewColumns.Clear();
				viewRows.Clear();
				View.CurrentCell = null;
				View.ClearSelection();
				View.Rows.Clear();
				View.Columns.Clear();
				UltraGridBand band = layout.Bands.Count > 0 ? layout.Bands[0] : null;
				if (band == null) return;
				View.ColumnHeadersVisible = band.ColHeadersVisible;
				View.RowHeadersVisible = band.OverrideResolved(o => o.RowSelectors, DefaultableBoolean.Default) != DefaultableBoolean.False;
				View.SelectionMode = band.OverrideResolved(o => o.CellClickAction, CellClickAction.Default) == CellClickAction.RowSelect
					? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.RowHeaderSelect;
				View.MultiSelect = band.OverrideResolved(o => o.SelectTypeRow, SelectType.Default) != SelectType.Single;
				if (this is UltraGrid && ((UltraGrid)this).HasColumnChooserButton)
					View.TopLeftHeaderCell.ToolTipText = Infragistics.Shared.SR.GetString("ColumnChooserButtonToolTip");
				View.DefaultCellStyle.Font = FontOf(band.OverrideResolved(o => o.HasCellAppearance ? o.CellAppearance : null, null)) ?? Font;
				View.ColumnHeadersDefaultCellStyle.Font = FontOf(band.OverrideResolved(o => o.HasHeaderAppearance ? o.HeaderAppearance : null, null)) ?? Font;
				int rowHeight = band.OverrideResolved(o => o.DefaultRowHeight, 0);
				View.RowTemplate.Height = rowHeight > 0 ? rowHeight : View.RowTemplate.Height;
				foreach (UltraGridColumn col in band.Columns.InVisibleOrder())
				{
					DataGridViewColumn vc = col.CreateViewColumn();
					viewColumns.Add(col);
					View.Columns.Add(vc);
				}
				bandColumns.Clear();
				bandColumns[band] = viewColumns;
				AddViewRows(Rows);
				int wanted = 0;
				foreach (var cols in bandColumns.Values) wanted = Math.Max(wanted, cols.Count);
				for (int i = View.ColumnCount; i < wanted; i++)
					View.Columns.Add(new DataGridViewTextBoxColumn { HeaderText = "", SortMode = DataGridViewColumnSortMode.NotSortable });
				IBindingList bindingList = boundList as IBindingList;
				templateLine = this is UltraGrid && bindingList != null && bindingList.AllowNew
					&& band.OverrideResolved(o => o.AllowAddNew, AllowAddNew.No) != AllowAddNew.No;
				View.RowCount = viewRows.Count + (templateLine ? 1 : 0);
				View.ReadOnly = !band.AllowsUpdate;
			}
			finally { syncing = false; }
			SyncViewToActive(false);
			if (selected != null) selected.WriteToView();
			OnRowsRefreshed();
			ActivateFirstRow();
		}

		/// <summary>
		/// A grid follows the current position of its data: without an active row, the row of the first item
		/// becomes the active row, as its line shows, once the code that bound or filled the data has run.
		/// </summary>
		private void ActivateFirstRow()
		{
			if (!followFirst || !IsHandleCreated || activationQueued) return;
			activationQueued = true;
			BeginInvoke((Action)(() =>
			{
				activationQueued = false;
				EnsureView();
				if (!followFirst || viewDirty) return;
				followFirst = false;
				// Set as the code's own start finds it: no AfterRowActivate here, which would reach the
				// screens' handlers after their start guards (StartMerker) were reset; the row's first
				// activation (a click on it) raises it.
				if (this is UltraGrid && activeRow == null)
					foreach (UltraGridRow row in viewRows)
						if (row.ParentRow == null && row.ListIndex == 0) { activeRow = followedRow = row; InvalidateRow(row); SyncViewToActive(true); break; }
			}));
		}

		private static int Level(UltraGridRow row)
		{
			int n = 0;
			for (UltraGridRow p = row.ParentRow; p != null; p = p.ParentRow) n++;
			return n;
		}

		/// <summary>The grid's font in the size and weight an appearance gives (null: the grid's font).</summary>
		private Font FontOf(AppearanceBase appearance)
		{
			if (appearance == null) return null;
			FontData fd = appearance.FontData;
			float size = fd.SizeInPoints > 0 ? fd.SizeInPoints : Font.SizeInPoints;
			FontStyle style = fd.Bold == DefaultableBoolean.True ? FontStyle.Bold : FontStyle.Regular;
			return size == Font.SizeInPoints && style == Font.Style ? null : new Font(Font.FontFamily, size, style);
		}

		/// <summary>The rows shown were made again (UltraCombo lists them).</summary>
		protected virtual void OnRowsRefreshed() { }

		internal void InvalidateRow(UltraGridRow row)
		{
			int i = viewRows.IndexOf(row);
			if (i >= 0 && i < View.RowCount) View.InvalidateRow(i);
		}

		internal int ViewIndexOf(UltraGridRow row)
		{
			EnsureView();
			return templateLine && row != null && row.IsTemplateAddRow && row.ParentRow == null ? viewRows.Count : viewRows.IndexOf(row);
		}

		/// <summary>A row the user began in the template add row's line takes that line.</summary>
		internal void AddViewRow(UltraGridRow row)
		{
			if (!viewRows.Contains(row)) viewRows.Add(row);
		}

		/// <summary>The row shown in a line; with AllowAddNew the last line is the template add row.</summary>
		internal UltraGridRow ViewRow(int index)
		{
			if (index >= 0 && index < viewRows.Count) return viewRows[index];
			return templateLine && index == viewRows.Count ? Rows.TemplateAddRow : null;
		}

		internal int ViewRowCount { get { EnsureView(); return viewRows.Count; } }

		internal UltraGridColumn ViewColumn(int index) { return index >= 0 && index < viewColumns.Count ? viewColumns[index] : null; }

		/// <summary>The shown rows of a collection, each followed by the rows of its child bands while it is expanded.</summary>
		private void AddViewRows(RowsCollection rows)
		{
			foreach (UltraGridRow row in rows.SortedRows)
			{
				if (row.HiddenResolved) continue;
				viewRows.Add(row);
				if (!row.Expanded) continue;
				foreach (UltraGridChildBand child in row.ChildBands)
				{
					if (child.Band.Hidden) continue;
					if (!bandColumns.ContainsKey(child.Band)) bandColumns[child.Band] = child.Band.Columns.InVisibleOrder();
					AddViewRows(child.Rows);
				}
			}
		}

		/// <summary>The column of a row's band shown in a DataGridView column (a child row's columns fill them in their own order).</summary>
		internal UltraGridColumn ViewColumnOf(UltraGridRow row, int index)
		{
			System.Collections.Generic.List<UltraGridColumn> cols;
			if (row == null || row.Band == null || !bandColumns.TryGetValue(row.Band, out cols)) return null;
			return index >= 0 && index < cols.Count && index < View.ColumnCount ? cols[index] : null;
		}

		internal int ViewColumnIndexOf(UltraGridCell cell)
		{
			System.Collections.Generic.List<UltraGridColumn> cols;
			if (cell == null || cell.Row.Band == null || !bandColumns.TryGetValue(cell.Row.Band, out cols)) return -1;
			return cols.IndexOf(cell.Column);
		}

		internal int ViewColumnCountOf(UltraGridRow row)
		{
			System.Collections.Generic.List<UltraGridColumn> cols;
			if (row == null || row.Band == null || !bandColumns.TryGetValue(row.Band, out cols)) return 0;
			return Math.Min(cols.Count, View.ColumnCount);
		}

		internal UltraGridCell ViewCell(int rowIndex, int columnIndex)
		{
			UltraGridRow row = ViewRow(rowIndex);
			UltraGridColumn col = ViewColumnOf(row, columnIndex);
			return row == null || col == null ? null : row.Cells[col];
		}

		private void ViewCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
		{
			UltraGridCell cell = ViewCell(e.RowIndex, e.ColumnIndex);
			if (cell == null) return;
			bool childRow = cell.Row.ParentRow != null;
			if (childRow)
			{
				e.CellStyle.BackColor = SystemColors.Control;
				if (View.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) e.Value = cell.Value is bool && (bool)cell.Value;
				else e.Value = cell.Text;
				e.FormattingApplied = true;
			}
			else if (cell.Column.ValueList != null && !(e.Value is bool))
			{
				e.Value = cell.Text;
				e.FormattingApplied = true;
			}
			Color back = cell.ResolveColor(a => a.BackColor, e.RowIndex);
			if (!back.IsEmpty) e.CellStyle.BackColor = back;
			Color fore = cell.ResolveColor(a => a.ForeColor, e.RowIndex);
			if (!fore.IsEmpty) e.CellStyle.ForeColor = fore;
		}

		#endregion

		protected override void Dispose(bool disposing)
		{
			if (disposing && hookedList != null) hookedList.ListChanged -= ListChanged;
			base.Dispose(disposing);
		}
	}
}
