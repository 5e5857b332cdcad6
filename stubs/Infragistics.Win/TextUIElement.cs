// Stand-in for Infragistics.Win.TextUIElement (Infragistics.Win assembly, not served): the text part of an element.
namespace Infragistics.Win
{
    public class TextUIElement : UIElement
    {
        public TextUIElement(UIElement parent, string text) : base(parent)
        {
            Text = text;
        }

        public string Text { get; set; }
    }
}
