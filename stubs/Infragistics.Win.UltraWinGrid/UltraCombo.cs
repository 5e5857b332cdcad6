// Stand-in for Infragistics.Win.UltraWinGrid.UltraCombo (Infragistics is not served): a drop-down list over the
// rows of its bound data, built on a Windows Forms ComboBox. Value is the ValueMember cell of the selected row,
// Text its DisplayMember cell.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraCombo : UltraGridBase
	{
		private readonly ComboBox box;
		private string valueMember = "";
		private string displayMember = "";
		private UltraGridRow selectedRow;
		private object value;
		private UltraComboStyle dropDownStyle;
		private AppearanceBase appearance;
		private bool filling;
		// Text the user typed since its value was last taken: only that becomes the value as the control is left.
		private bool textTyped;
		private AutoCompleteMode autoCompleteMode;

		public event EventHandler ValueChanged;
		public event Infragistics.Win.UltraWinEditors.EditorButtonEventHandler EditorButtonClick;

		public UltraCombo()
		{
			Controls.Remove(View);
			box = new ComboBox { Dock = DockStyle.Fill, DropDownStyle = ComboBoxStyle.DropDown, IntegralHeight = false };
			Controls.Add(box);
			// The user types into the box: Tab and the code's Focus reach it, not the control around it.
			SetStyle(ControlStyles.Selectable, false);
			Height = box.PreferredHeight;
			box.SelectedIndexChanged += (s, e) => { if (!filling) SelectRow(box.SelectedIndex >= 0 ? ViewRow(box.SelectedIndex) : null, true); };
			box.TextChanged += (s, e) => { if (!filling) OnTextChanged(e); };
			box.Validated += (s, e) => TakeTypedText();
			box.KeyDown += (s, e) => OnKeyDown(e);
			box.KeyPress += (s, e) => { textTyped = true; OnKeyPress(e); };
			box.Enter += (s, e) => OnEnter(e);
		}

		protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); box.Focus(); }

		/// <summary>The text typed is the value as the control is left, before the screen's Leave handler reads it.</summary>
		protected override void OnLeave(EventArgs e) { TakeTypedText(); base.OnLeave(e); }

		/// <summary>Typed text selects the row it names, or else (unless limited to the list) is the value itself.</summary>
		private void TakeTypedText()
		{
			if (filling || !textTyped) return;
			textTyped = false;
			if (box.DropDownStyle == ComboBoxStyle.DropDownList || box.SelectedIndex >= 0) return;
			UltraGridRow typed = FindRow(displayMember.Length > 0 ? displayMember : valueMember, box.Text);
			if (typed != null) SelectRow(typed, true);
			else if (LimitToList && box.Text.Length > 0) SetValue(value, selectedRow, true);
			else SetValue(box.Text.Length == 0 ? null : box.Text, null);
		}

		public string ValueMember
		{
			get { return valueMember; }
			set { valueMember = value ?? ""; FillItems(); }
		}

		public string DisplayMember
		{
			get { return displayMember; }
			set { displayMember = value ?? ""; FillItems(); }
		}

		public UltraComboStyle DropDownStyle
		{
			get { return dropDownStyle; }
			set
			{
				dropDownStyle = value;
				box.DropDownStyle = value == UltraComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
			}
		}

		public AppearanceBase Appearance
		{
			get
			{
				if (appearance == null)
				{
					appearance = new Appearance();
					appearance.PropertyChanged += (s, e) => ApplyAppearance();
				}
				return appearance;
			}
			set { appearance = value; if (value != null) value.PropertyChanged += (s, e) => ApplyAppearance(); ApplyAppearance(); }
		}

		private void ApplyAppearance()
		{
			box.BackColor = appearance == null || appearance.BackColor.IsEmpty ? SystemColors.Window : appearance.BackColor;
			box.ForeColor = appearance == null || appearance.ForeColor.IsEmpty ? SystemColors.WindowText : appearance.ForeColor;
		}

		public int MaxLength { get { return box.MaxLength; } set { box.MaxLength = value; } }
		public EmbeddableElementDisplayStyle DisplayStyle { get; set; }

		/// <summary>Only the rows' display texts may be typed; other text goes back to the selected row's.</summary>
		public bool LimitToList { get; set; }

		public AutoCompleteMode AutoCompleteMode
		{
			get { return autoCompleteMode; }
			set
			{
				autoCompleteMode = value;
				box.AutoCompleteSource = AutoCompleteSource.ListItems;
				box.AutoCompleteMode = value == AutoCompleteMode.Append ? System.Windows.Forms.AutoCompleteMode.Append : System.Windows.Forms.AutoCompleteMode.None;
			}
		}
		public Infragistics.Win.UltraWinEditors.EditorButtonsCollection ButtonsLeft { get; } = new Infragistics.Win.UltraWinEditors.EditorButtonsCollection();
		public Infragistics.Win.UltraWinEditors.EditorButtonsCollection ButtonsRight { get; } = new Infragistics.Win.UltraWinEditors.EditorButtonsCollection();

		/// <summary>The editor buttons the designer added are shown beside the list; a click raises EditorButtonClick.</summary>
		protected override void OnCreateControl()
		{
			base.OnCreateControl();
			AddButtons(ButtonsLeft, DockStyle.Left);
			AddButtons(ButtonsRight, DockStyle.Right);
			box.BringToFront();
		}

		private void AddButtons(Infragistics.Win.UltraWinEditors.EditorButtonsCollection buttons, DockStyle dock)
		{
			foreach (Infragistics.Win.UltraWinEditors.EditorButtonBase button in buttons)
			{
				if (!button.Visible) continue;
				var editorButton = button;
				var shown = new Button { Dock = dock, Width = button.Width > 0 ? button.Width : 22, TabStop = false, Text = "..." };
				shown.Click += (s, e) => EditorButtonClick?.Invoke(this, new Infragistics.Win.UltraWinEditors.EditorButtonEventArgs(editorButton));
				Controls.Add(shown);
			}
		}
		public CharacterCasing CharacterCasing { get; set; }
		public int MaxDropDownItems { get { return box.MaxDropDownItems; } set { box.MaxDropDownItems = Math.Max(1, value); } }
		public bool ReadOnly { get { return !box.Enabled; } set { box.Enabled = !value; } }

		public override string Text
		{
			get { return box.Text; }
			set
			{
				UltraGridRow row = FindRow(displayMember, value);
				if (row != null) SelectRow(row, true);
				else if (dropDownStyle != UltraComboStyle.DropDownList) { box.SelectedIndex = -1; box.Text = value; }
			}
		}

		/// <summary>The ValueMember value of the selected row (or the typed text when no row matches).</summary>
		[Bindable(true)]
		public object Value
		{
			get { return value; }
			set
			{
				UltraGridRow row = value == null || value is DBNull ? null : FindRow(valueMember, value);
				if (row != null) SelectRow(row, true);
				else SetValue(value, null);
			}
		}

		public UltraGridRow SelectedRow
		{
			get { return selectedRow; }
			set { SelectRow(value, true); }
		}

		public bool IsDroppedDown { get { return box.DroppedDown; } }

		public void ToggleDropdown() { box.DroppedDown = !box.DroppedDown; }

		/// <summary>True when the text is the display text of one of the rows.</summary>
		public bool IsItemInList() { return FindRow(displayMember, box.Text) != null; }

		private void SetValue(object newValue, UltraGridRow row)
		{
			SetValue(newValue, row, false);
		}

		/// <summary>Sets value and row (without a value, DBNull included, it is Nothing); showAgain puts the selected row's text back in the box.</summary>
		private void SetValue(object newValue, UltraGridRow row, bool showAgain)
		{
			if (newValue is DBNull) newValue = null;
			bool changed = !Equals(newValue, value);
			value = newValue;
			selectedRow = row;
			filling = true;
			try
			{
				int i = row == null ? -1 : ViewIndexOf(row);
				if (box.SelectedIndex != i || showAgain) box.SelectedIndex = i;
				if (i < 0 && dropDownStyle != UltraComboStyle.DropDownList) box.Text = newValue == null || newValue is DBNull ? "" : Convert.ToString(newValue);
			}
			finally { filling = false; }
			if (!changed) return;
			if (row != null) ActiveRow = row;
			if (ValueChanged != null) ValueChanged(this, EventArgs.Empty);
		}

		private void SelectRow(UltraGridRow row, bool raise)
		{
			SetValue(row == null ? null : CellValue(row, valueMember), row);
		}

		private static object CellValue(UltraGridRow row, string member)
		{
			if (row.Band == null || row.Band.Columns.Count == 0) return row.ListObject;
			return member.Length > 0 && row.Band.Columns.Exists(member) ? row.Cells[member].Value : row.Cells[0].Value;
		}

		private UltraGridRow FindRow(string member, object v)
		{
			for (int i = 0; i < ViewRowCount; i++)
			{
				UltraGridRow r = ViewRow(i);
				object cv = CellValue(r, member);
				if (Equals(cv, v) || (cv != null && v != null && string.Equals(Convert.ToString(cv), Convert.ToString(v), StringComparison.CurrentCulture)))
					return r;
			}
			return null;
		}

		/// <summary>Lists the display text of each shown row in the ComboBox.</summary>
		private void FillItems()
		{
			filling = true;
			try
			{
				box.BeginUpdate();
				box.Items.Clear();
				for (int i = 0; i < ViewRowCount; i++)
				{
					UltraGridRow r = ViewRow(i);
					object d = CellValue(r, displayMember.Length > 0 ? displayMember : valueMember);
					box.Items.Add(d == null || d is DBNull ? "" : (object)Convert.ToString(d));
				}
				box.EndUpdate();
				int sel = selectedRow == null ? -1 : ViewIndexOf(selectedRow);
				box.SelectedIndex = sel;
			}
			finally { filling = false; }
			// A list without the selected row leaves the value as it was, without its row.
			if (selectedRow != null && ViewIndexOf(selectedRow) < 0) SetValue(value, null);
			else if (selectedRow == null && value != null && !(value is DBNull))
			{
				UltraGridRow row = FindRow(valueMember, value);
				if (row != null) SelectRow(row, true);
			}
		}

		protected override void OnRowsRefreshed() { FillItems(); }

		/// <summary>A row made active by the code is the combo's selected row.</summary>
		protected override void OnAfterRowActivate()
		{
			if (ActiveRow != null && ActiveRow != selectedRow) SelectRow(ActiveRow, true);
			base.OnAfterRowActivate();
		}
	}
}
