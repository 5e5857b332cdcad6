// Stand-in for Infragistics.Win.Misc.UltraLabel (Infragistics.Win assembly, not served): a label showing
// its text and image as its Appearance says.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.Misc
{
    public class UltraLabel : UltraControlBase
    {
        private readonly Label label = new Label();

        public UltraLabel()
        {
            Host(label);
            Size = new Size(100, 23);
        }

        public UIElementBorderStyle BorderStyleOuter { get; set; }
        public UIElementBorderStyle BorderStyleInner { get; set; }

        public override bool AutoSize
        {
            get { return base.AutoSize; }
            set
            {
                base.AutoSize = value;
                if (value) Size = label.PreferredSize;
            }
        }

        protected override void OnTextChanged(System.EventArgs e)
        {
            base.OnTextChanged(e);
            if (AutoSize) Size = label.PreferredSize;
        }
    }
}
