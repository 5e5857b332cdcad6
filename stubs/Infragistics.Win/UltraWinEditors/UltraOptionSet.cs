// Stand-in for Infragistics.Win.UltraWinEditors.UltraOptionSet (Infragistics.Win assembly, not served):
// one radio button per entry of Items; Value is the checked entry's DataValue.
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraOptionSet : UltraControlBase
    {
        private readonly FlowLayoutPanel panel = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, WrapContents = true };
        private readonly List<RadioButton> buttons = new List<RadioButton>();
        private ValueList valueList = new ValueList();
        private int checkedIndex = -1;
        private int itemSpacingVertical, itemSpacingHorizontal;

        public UltraOptionSet()
        {
            Host(panel);
            SetStyle(ControlStyles.Selectable, true);
            valueList.ValueListItems.Changed += (s, e) => ShowItems();
        }

        public event EventHandler ValueChanged;

        public ValueListItemsCollection Items { get { return valueList.ValueListItems; } }
        public UIElementBorderStyle BorderStyle { get; set; }
        public int MinColumnWidth { get; set; }

        /// <summary>Where the first option sits inside the control.</summary>
        public System.Drawing.Point ItemOrigin
        {
            get { return new System.Drawing.Point(panel.Padding.Left, panel.Padding.Top); }
            set { panel.Padding = new Padding(value.X, value.Y, 0, 0); }
        }
        public int ItemSpacingVertical { get { return itemSpacingVertical; } set { itemSpacingVertical = value; ShowItems(); } }
        public int ItemSpacingHorizontal { get { return itemSpacingHorizontal; } set { itemSpacingHorizontal = value; ShowItems(); } }

        public ValueList ValueList
        {
            get { return valueList; }
            set
            {
                valueList = value ?? new ValueList();
                valueList.ValueListItems.Changed += (s, e) => ShowItems();
                ShowItems();
            }
        }

        public int CheckedIndex
        {
            get { return checkedIndex; }
            set
            {
                if (value < -1 || value >= Items.Count) value = -1;
                if (value == checkedIndex) return;
                checkedIndex = value;
                for (int i = 0; i < buttons.Count; i++)
                    buttons[i].Checked = i == value;
                ValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public ValueListItem CheckedItem
        {
            get { return checkedIndex >= 0 && checkedIndex < Items.Count ? Items[checkedIndex] : null; }
            set { CheckedIndex = value == null ? -1 : Items.IndexOf(value); }
        }

        public object Value
        {
            get { return CheckedItem == null ? null : CheckedItem.DataValue; }
            set { CheckedIndex = Items.IndexOf(value); }
        }

        private void ShowItems()
        {
            panel.SuspendLayout();
            foreach (var button in buttons)
            {
                panel.Controls.Remove(button);
                button.Dispose();
            }
            buttons.Clear();
            for (int i = 0; i < Items.Count; i++)
            {
                int index = i;
                var button = new RadioButton
                {
                    Text = Items[i].DisplayText,
                    AutoSize = true,
                    Checked = i == checkedIndex,
                    Margin = new Padding(0, 0, itemSpacingHorizontal, itemSpacingVertical),
                };
                if (MinColumnWidth > 0) button.MinimumSize = new System.Drawing.Size(MinColumnWidth, 0);
                button.CheckedChanged += (s, e) =>
                {
                    if (button.Checked) CheckedIndex = index;
                };
                buttons.Add(button);
                panel.Controls.Add(button);
            }
            panel.ResumeLayout();
            ApplyAppearance();
        }
    }
}
