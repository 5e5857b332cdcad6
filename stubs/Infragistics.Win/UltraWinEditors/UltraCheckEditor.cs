// Stand-in for Infragistics.Win.UltraWinEditors.UltraCheckEditor (Infragistics.Win assembly, not served):
// a check box. Every change of its state, by click or by code, first raises BeforeCheckStateChanged (its
// Cancel keeps the old state), then CheckedChanged.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraCheckEditor : UltraControlBase
    {
        private readonly CheckBox checkBox = new CheckBox { AutoCheck = false };

        public UltraCheckEditor()
        {
            Host(checkBox);
            Size = new System.Drawing.Size(120, 20);
            checkBox.CheckedChanged += (s, e) => CheckedChanged?.Invoke(this, e);
            checkBox.Click += (s, e) => ChangeState(checkBox.Checked ? CheckState.Unchecked : CheckState.Checked);
        }

        public event CancelEventHandler BeforeCheckStateChanged;
        public event EventHandler CheckedChanged;

        public System.Drawing.Color BackColorInternal { get { return checkBox.BackColor; } set { checkBox.BackColor = value; } }
        public System.Drawing.ContentAlignment CheckAlign { get { return checkBox.CheckAlign; } set { checkBox.CheckAlign = value; } }

        public bool Checked
        {
            get { return checkBox.Checked; }
            set { ChangeState(value ? CheckState.Checked : CheckState.Unchecked); }
        }

        public CheckState CheckState
        {
            get { return checkBox.CheckState; }
            set { ChangeState(value); }
        }

        private void ChangeState(CheckState state)
        {
            if (state == checkBox.CheckState) return;
            var before = new CancelEventArgs();
            BeforeCheckStateChanged?.Invoke(this, before);
            if (!before.Cancel)
                checkBox.CheckState = state;
        }
    }
}
