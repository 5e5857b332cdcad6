// Stand-in for Infragistics.Win.CheckBoxUIElement (Infragistics.Win assembly, not served): a check box drawn
// inside an element; a click (Click) turns its CheckState and raises ElementClick.
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class CheckBoxUIElement : UIElement
    {
        public CheckBoxUIElement(UIElement parent) : base(parent)
        {
        }

        public event UIElementEventHandler ElementClick;

        public CheckState CheckState { get; set; }

        public Size CheckSize
        {
            get { return new Size(13, 13); }
        }

        /// <summary>Called by the control that shows this element when the user clicks it.</summary>
        public void Click()
        {
            CheckState = CheckState == CheckState.Checked ? CheckState.Unchecked : CheckState.Checked;
            ElementClick?.Invoke(this, new UIElementEventArgs(this));
        }
    }
}
