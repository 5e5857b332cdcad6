// Stand-in for Infragistics.Win.UltraWinEditors.UltraCheckEditor (Infragistics.Win assembly, not served):
// a check box; Checked, CheckState and the change events follow the user's clicks.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraCheckEditor : UltraControlBase
    {
        private readonly CheckBox checkBox = new CheckBox();

        public UltraCheckEditor()
        {
            Host(checkBox);
            Size = new System.Drawing.Size(120, 20);
            checkBox.CheckedChanged += (s, e) => CheckedChanged?.Invoke(this, e);
            checkBox.CheckStateChanged += (s, e) =>
            {
                CheckedValueChanged?.Invoke(this, e);
                ValueChanged?.Invoke(this, e);
            };
        }

        public event EventHandler CheckedChanged;
        public event EventHandler CheckedValueChanged;
        public event EventHandler ValueChanged;

        public System.Drawing.Color BackColorInternal { get { return checkBox.BackColor; } set { checkBox.BackColor = value; } }
        public bool Checked { get { return checkBox.Checked; } set { checkBox.Checked = value; } }
        public CheckState CheckState { get { return checkBox.CheckState; } set { checkBox.CheckState = value; } }
        public bool ThreeState { get { return checkBox.ThreeState; } set { checkBox.ThreeState = value; } }
        public System.Drawing.ContentAlignment CheckAlign { get { return checkBox.CheckAlign; } set { checkBox.CheckAlign = value; } }

        public object Value
        {
            get { return checkBox.CheckState == CheckState.Indeterminate ? null : (object)checkBox.Checked; }
            set
            {
                if (value == null || value is DBNull) checkBox.CheckState = ThreeState ? CheckState.Indeterminate : CheckState.Unchecked;
                else checkBox.Checked = Convert.ToBoolean(value);
            }
        }
    }
}
