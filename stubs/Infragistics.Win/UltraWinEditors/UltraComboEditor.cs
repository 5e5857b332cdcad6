// Stand-in for Infragistics.Win.UltraWinEditors.UltraComboEditor (Infragistics.Win assembly, not served):
// a drop-down list (a ComboBox) over a value list or a bound DataSource (DisplayMember, ValueMember).
// Value is the chosen entry's DataValue (or the typed text in DropDown style).
using System;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraComboEditor : EditorButtonControlBase
    {
        private readonly ComboBox comboBox = new ComboBox();
        private ValueList valueList = new ValueList();
        private DropDownStyle dropDownStyle;
        private object dataSource;
        private string displayMember, valueMember;
        private bool filling;

        public UltraComboEditor()
        {
            Host(comboBox);
            Size = new System.Drawing.Size(144, comboBox.PreferredHeight);
            valueList.ValueListItems.Changed += ItemsChanged;
            comboBox.DropDownStyle = ComboBoxStyle.DropDown;
            comboBox.SelectedIndexChanged += (s, e) =>
            {
                if (filling) return;
                OnSelectionChanged(EventArgs.Empty);
                OnValueChanged(EventArgs.Empty);
            };
            comboBox.TextUpdate += (s, e) => OnValueChanged(EventArgs.Empty);
            comboBox.DropDown += (s, e) =>
            {
                // Cancel set in BeforeDropDown is ignored and AfterDropDown follows at once,
                // unlike Infragistics, where Cancel keeps the list closed.
                var cancel = new CancelEventArgs();
                BeforeDropDown?.Invoke(this, cancel);
                AfterDropDown?.Invoke(this, EventArgs.Empty);
            };
            comboBox.DropDownClosed += (s, e) => AfterCloseUp?.Invoke(this, EventArgs.Empty);
        }

        public event EventHandler SelectionChanged;
        public event CancelEventHandler BeforeDropDown;
        public event EventHandler AfterDropDown;
        public event EventHandler AfterCloseUp;

        protected virtual void OnSelectionChanged(EventArgs e)
        {
            SelectionChanged?.Invoke(this, e);
        }

        public ValueListItemsCollection Items { get { return valueList.ValueListItems; } }

        public ValueList ValueList
        {
            get { return valueList; }
            set
            {
                valueList.ValueListItems.Changed -= ItemsChanged;
                valueList = value ?? new ValueList();
                valueList.ValueListItems.Changed += ItemsChanged;
                ItemsChanged(this, EventArgs.Empty);
            }
        }

        public DropDownStyle DropDownStyle
        {
            get { return dropDownStyle; }
            set
            {
                dropDownStyle = value;
                comboBox.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
            }
        }

        /// <summary>
        /// LimitToList, AutoCompleteMode and CharacterCasing are only stored in this stub, unlike
        /// Infragistics, where they limit, complete and case the typed text.
        /// </summary>
        public bool LimitToList { get; set; }
        public AutoCompleteMode AutoCompleteMode { get; set; }
        public CharacterCasing CharacterCasing { get; set; }
        /// <summary>
        /// ReadOnly here disables the whole ComboBox, so it is greyed and takes no focus, unlike
        /// Infragistics, where a read-only editor stays enabled and only refuses changes.
        /// </summary>
        public bool ReadOnly { get { return !comboBox.Enabled; } set { comboBox.Enabled = !value; } }
        public int MaxDropDownItems { get { return comboBox.MaxDropDownItems; } set { comboBox.MaxDropDownItems = Math.Max(1, value); } }
        public int MaxLength { get { return comboBox.MaxLength; } set { comboBox.MaxLength = value; } }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; FillFromDataSource(); }
        }

        public string DisplayMember
        {
            get { return displayMember; }
            set { displayMember = value; FillFromDataSource(); }
        }

        public string ValueMember
        {
            get { return valueMember; }
            set { valueMember = value; FillFromDataSource(); }
        }

        public int TextLength { get { return comboBox.Text.Length; } }
        public int SelectionStart { get { return comboBox.SelectionStart; } set { comboBox.SelectionStart = value; } }

        public int SelectedIndex
        {
            get { return comboBox.SelectedIndex; }
            set { comboBox.SelectedIndex = value; }
        }

        public ValueListItem SelectedItem
        {
            get { return comboBox.SelectedItem as ValueListItem; }
            set { comboBox.SelectedIndex = value == null ? -1 : comboBox.Items.IndexOf(value); }
        }

        public override object Value
        {
            get
            {
                var item = SelectedItem;
                if (item != null) return item.DataValue;
                return dropDownStyle == DropDownStyle.DropDownList || comboBox.Text.Length == 0 ? null : comboBox.Text;
            }
            set
            {
                int index = Items.IndexOf(value);
                if (index >= 0 || dropDownStyle == DropDownStyle.DropDownList || value == null || value is DBNull)
                {
                    if (index < 0 && comboBox.SelectedIndex < 0 && comboBox.Text.Length > 0)
                        comboBox.Text = "";
                    comboBox.SelectedIndex = index;
                }
                else
                {
                    comboBox.SelectedIndex = -1;
                    comboBox.Text = value.ToString();
                    OnValueChanged(EventArgs.Empty);
                }
            }
        }

        public bool IsItemInList()
        {
            return SelectedItem != null || FindStringExact(comboBox.Text) >= 0;
        }

        private int FindStringExact(string text)
        {
            for (int i = 0; i < Items.Count; i++)
                if (string.Equals(Items[i].DisplayText, text, StringComparison.OrdinalIgnoreCase))
                    return i;
            return -1;
        }

        private void ItemsChanged(object sender, EventArgs e)
        {
            object selected = SelectedItem;
            filling = true;
            try
            {
                comboBox.BeginUpdate();
                comboBox.Items.Clear();
                foreach (var item in Items)
                    comboBox.Items.Add(item);
                comboBox.EndUpdate();
            }
            finally
            {
                filling = false;
            }
            if (selected != null && comboBox.Items.Contains(selected))
                comboBox.SelectedItem = selected;
        }

        /// <summary>Makes the entries from the rows of the DataSource.</summary>
        private void FillFromDataSource()
        {
            if (dataSource == null)
                return;
            IList list;
            var listSource = dataSource as IListSource;
            list = listSource != null ? listSource.GetList() : dataSource as IList;
            if (list == null)
                return;
            var properties = ListBindingHelper.GetListItemProperties(list);
            var valueProperty = string.IsNullOrEmpty(valueMember) ? null : properties.Find(valueMember, true);
            var displayProperty = string.IsNullOrEmpty(displayMember) ? valueProperty : properties.Find(displayMember, true);
            if (valueProperty == null) valueProperty = displayProperty;
            var items = new ValueListItem[list.Count];
            for (int i = 0; i < list.Count; i++)
            {
                object row = list[i];
                object dataValue = valueProperty != null ? valueProperty.GetValue(row) : row;
                object display = displayProperty != null ? displayProperty.GetValue(row) : row;
                items[i] = new ValueListItem(dataValue, display == null || display is DBNull ? "" : display.ToString());
            }
            valueList.ValueListItems.Changed -= ItemsChanged;
            Items.Clear();
            Items.AddRange(items);
            valueList.ValueListItems.Changed += ItemsChanged;
            ItemsChanged(this, EventArgs.Empty);
        }
    }
}
