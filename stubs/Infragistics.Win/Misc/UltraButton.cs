// Stand-in for Infragistics.Win.Misc.UltraButton (Infragistics.Win assembly, not served): a push button;
// a click (or PerformClick) raises Click and closes a dialog with its DialogResult.
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraButton : UltraControlBase, IButtonControl
    {
        private readonly Button button = new Button();

        public UltraButton()
        {
            Host(button);
            SetStyle(ControlStyles.Selectable, true);
            Size = new System.Drawing.Size(75, 23);
        }

        public UIElementButtonStyle ButtonStyle { get; set; }

        public DialogResult DialogResult
        {
            get { return button.DialogResult; }
            set { button.DialogResult = value; }
        }

        public void NotifyDefault(bool value)
        {
            button.NotifyDefault(value);
        }

        public void PerformClick()
        {
            if (CanSelect || Enabled)
                button.PerformClick();
        }
    }
}
