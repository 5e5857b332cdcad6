// Stand-in for List & Label's RTF editor control, built on the Windows Forms RichTextBox.
// Content is the RTF text (empty while the editor holds no text); plain text handed to it is taken as text.
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace combit.Reporting
{
    public class ListLabelRTFControl : RichTextBox
    {
        public ListLabelRTFControl() { }

        public ListLabelRTFControl(IContainer container) { container?.Add(this); }

        public ListLabel ParentComponent { get; set; }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Content
        {
            get { return TextLength == 0 ? "" : Rtf; }
            set
            {
                loading = true;
                try
                {
                    if (value != null && value.TrimStart().StartsWith("{\\rtf", StringComparison.Ordinal)) Rtf = value;
                    else Text = value ?? "";
                }
                finally { loading = false; }
            }
        }

        private bool loading;

        /// <summary>TextChanged tells of the user's changes: a Content the code sets is none (GLADRESSENBRIEF keeps its text list usable).</summary>
        protected override void OnTextChanged(EventArgs e) { if (!loading) base.OnTextChanged(e); }
    }
}
