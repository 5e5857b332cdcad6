// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridCell (Infragistics is not served): the cell of a row and
// column. Its Value is read from and written to the row's list item (through the column's property); an
// unbound column keeps the value in the cell.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridCell
	{
		private readonly UltraGridRow row;
		private readonly UltraGridColumn column;
		private object unboundValue;
		private AppearanceBase appearance, buttonAppearance, selectedAppearance;
		private Activation? activation;
		private ColumnStyle style;

		internal UltraGridCell(UltraGridRow row, UltraGridColumn column)
		{
			this.row = row;
			this.column = column;
		}

		public UltraGridRow Row { get { return row; } }
		public UltraGridColumn Column { get { return column; } }
		public UltraGridBand Band { get { return row.Band; } }
		public object Tag { get; set; }
		public string ToolTipText { get; set; }
		public bool TabStop { get; set; }
		public ValueList ValueList { get; set; }
		public System.ComponentModel.Component EditorComponent { get; set; }
		public bool Hidden { get; set; }

		/// <summary>Selects the text of the cell being edited.</summary>
		public void SelectAll()
		{
			UltraGrid g = row.Grid as UltraGrid;
			var box = g == null || g.ActiveCell != this ? null : g.View.EditingControl as System.Windows.Forms.TextBoxBase;
			if (box != null) box.SelectAll();
		}

		public AppearanceBase ButtonAppearance
		{
			get { return buttonAppearance ?? (buttonAppearance = new Appearance()); }
			set { buttonAppearance = value; }
		}

		public AppearanceBase SelectedAppearance
		{
			get { return selectedAppearance ?? (selectedAppearance = new Appearance()); }
			set { selectedAppearance = value; }
		}

		public object Value
		{
			get
			{
				if (column.Property == null || row.ListObject == null) return unboundValue;
				try { return column.Property.GetValue(row.ListObject); }
				catch (Exception) { return DBNull.Value; }
			}
			set { SetValue(value, false); }
		}

		/// <summary>
		/// The value as the grid shows it: the value list's text, else formatted with the column's Format; while the
		/// cell is edited, the text in its editor (Value is written when the edit ends).
		/// </summary>
		public string Text
		{
			get
			{
				if (IsInEditMode && ((UltraGrid)row.Grid).View.EditingControl != null) return ((UltraGrid)row.Grid).View.EditingControl.Text;
				object v = Value;
				if (v == null || v is DBNull) return "";
				ValueList vl = ValueList ?? column.ValueList;
				if (vl != null)
				{
					string t = vl.GetText(v);
					if (t != null) return t;
				}
				if (!string.IsNullOrEmpty(column.Format) && v is IFormattable)
					return ((IFormattable)v).ToString(column.Format, CultureInfo.CurrentCulture);
				return Convert.ToString(v, CultureInfo.CurrentCulture);
			}
		}

		/// <summary>A value typed into the DataGridView: BeforeCellUpdate, the write, then AfterCellUpdate.</summary>
		internal void SetValueFromUser(object value)
		{
			SetValue(value, true);
		}

		private void SetValue(object value, bool fromUser)
		{
			object v = ToColumnType(value);
			UltraGrid grid = row.Grid as UltraGrid;
			if (fromUser && grid != null && !grid.FireBeforeCellUpdate(this, v)) return;
			if (column.Property == null || row.ListObject == null) unboundValue = v;
			else
			{
				column.Property.SetValue(row.ListObject, v);
				row.MarkEdited();
			}
			row.Invalidate();
			// A value set by code while the cell is edited is shown by its editor, so that ending the edit keeps it
			// (a check box is its own editor, without an editing control).
			if (!fromUser && IsInEditMode)
			{
				grid.KeepEditedValue = true;
				var box = grid.View.CurrentCell as System.Windows.Forms.IDataGridViewEditingCell;
				if (grid.View.EditingControl != null) grid.View.RefreshEdit();
				else if (box != null)
				{
					box.EditingCellFormattedValue = Value is bool && (bool)Value;
					box.EditingCellValueChanged = false;
					grid.View.InvalidateCell(grid.View.CurrentCell);
				}
			}
			if (grid != null) grid.FireAfterCellUpdate(this);
			// An add row is written only when another row is activated (or by its Update), whatever the update mode.
			if (grid != null && grid.UpdateMode == UpdateMode.OnCellChangeOrLostFocus && !row.IsAddRow) row.Update();
		}

		private object ToColumnType(object value)
		{
			Type t = column.DataType;
			if (value == null || value is DBNull) return column.Property == null ? value : (object)DBNull.Value;
			if (t == null || t == typeof(object) || t.IsInstanceOfType(value)) return value;
			string s = value as string;
			if (s != null && s.Trim().Length == 0 && t != typeof(string)) return DBNull.Value;
			try { return Convert.ChangeType(value, t, CultureInfo.CurrentCulture); }
			catch (Exception) { return value; }
		}

		public AppearanceBase Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; row.Invalidate(); }
		}

		/// <summary>
		/// Colour to paint: the cell's, else the row's, else the column's, else the Override's active-row, add-row,
		/// alternate-row, row and cell appearance (viewIndex: the row's place in the grid, for alternate rows).
		/// </summary>
		internal Color ResolveColor(Func<AppearanceBase, Color> color, int viewIndex)
		{
			Color c;
			if (appearance != null && !(c = color(appearance)).IsEmpty) return c;
			if (row.HasCellAppearance && !(c = color(row.CellAppearance)).IsEmpty) return c;
			if (row.HasAppearance && !(c = color(row.Appearance)).IsEmpty) return c;
			if (column.HasCellAppearance && !(c = color(column.CellAppearance)).IsEmpty) return c;
			UltraGridBand band = row.Band;
			if (band == null) return Color.Empty;
			if (row.Activated && !(c = band.OverrideResolved(o => o.HasActiveRowAppearance ? color(o.ActiveRowAppearance) : Color.Empty, Color.Empty)).IsEmpty) return c;
			if (row.IsAddRow && !(c = band.OverrideResolved(o => o.HasAddRowAppearance ? color(o.AddRowAppearance) : Color.Empty, Color.Empty)).IsEmpty) return c;
			if (row.IsTemplateAddRow && !(c = band.OverrideResolved(o => o.HasTemplateAddRowAppearance ? color(o.TemplateAddRowAppearance) : Color.Empty, Color.Empty)).IsEmpty) return c;
			if (viewIndex % 2 == 1 && !(c = band.OverrideResolved(o => o.HasRowAlternateAppearance ? color(o.RowAlternateAppearance) : Color.Empty, Color.Empty)).IsEmpty) return c;
			if (!(c = band.OverrideResolved(o => o.HasRowAppearance ? color(o.RowAppearance) : Color.Empty, Color.Empty)).IsEmpty) return c;
			return band.OverrideResolved(o => o.HasCellAppearance ? color(o.CellAppearance) : Color.Empty, Color.Empty);
		}

		public Activation Activation
		{
			get { return activation ?? (row.Activation > column.CellActivation ? row.Activation : column.CellActivation); }
			set { activation = value; }
		}

		internal bool CanEdit { get { return Activation == Activation.AllowEdit && (row.Band == null || row.Band.AllowsUpdate); } }

		public ColumnStyle Style
		{
			get { return style; }
			set { style = value; }
		}

		internal ColumnStyle StyleResolved { get { return style != ColumnStyle.Default ? style : column.StyleResolved; } }

		public bool Activated
		{
			get { UltraGridBase g = row.Grid; return g != null && g.ActiveCell == this; }
			set { UltraGridBase g = row.Grid; if (g != null && value) g.ActiveCell = this; }
		}

		public bool Activate()
		{
			Activated = true;
			return Activated;
		}

		public bool Selected
		{
			get { UltraGridBase g = row.Grid; return g != null && g.Selected.Cells.Contains(this); }
			set
			{
				UltraGridBase g = row.Grid;
				if (g == null) return;
				if (value) g.Selected.Cells.Add(this); else g.Selected.Cells.Remove(this);
			}
		}

		public bool IsInEditMode
		{
			get { UltraGrid g = row.Grid as UltraGrid; return g != null && g.ActiveCell == this && g.IsInEditMode; }
		}

		public override string ToString() { return Text; }
	}
}
