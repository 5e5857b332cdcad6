// Stand-in for Infragistics.Win.FontData (Infragistics.Win assembly, not served): font settings of an
// appearance that change the owner's font (bold, italic, underline, size).
using System;
using System.Drawing;

namespace Infragistics.Win
{
    /// <summary>
    /// Bold, italic and underline set to Default keep the base font's style, and a size of 0 keeps
    /// its size; unlike Infragistics' FontData, there is no Name or Strikeout.
    /// </summary>
    public class FontData
    {
        private DefaultableBoolean bold, italic, underline;
        private float sizeInPoints;

        internal event EventHandler Changed;

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public DefaultableBoolean Bold { get { return bold; } set { bold = value; OnChanged(); } }
        public DefaultableBoolean Italic { get { return italic; } set { italic = value; OnChanged(); } }
        public DefaultableBoolean Underline { get { return underline; } set { underline = value; OnChanged(); } }
        public string BoldAsString { get { return bold.ToString(); } set { Bold = Parse(value); } }
        public float SizeInPoints { get { return sizeInPoints; } set { sizeInPoints = value; OnChanged(); } }

        private static DefaultableBoolean Parse(string value)
        {
            DefaultableBoolean result;
            return Enum.TryParse(value, true, out result) ? result : DefaultableBoolean.Default;
        }

        internal Font MakeFont(Font baseFont)
        {
            FontStyle style = baseFont.Style;
            style = Apply(style, FontStyle.Bold, bold);
            style = Apply(style, FontStyle.Italic, italic);
            style = Apply(style, FontStyle.Underline, underline);
            float size = sizeInPoints > 0 ? sizeInPoints : baseFont.SizeInPoints;
            if (style == baseFont.Style && size == baseFont.SizeInPoints)
                return baseFont;
            return new Font(baseFont.FontFamily, size, style, GraphicsUnit.Point);
        }

        private static FontStyle Apply(FontStyle style, FontStyle flag, DefaultableBoolean value)
        {
            if (value == DefaultableBoolean.True) return style | flag;
            if (value == DefaultableBoolean.False) return style & ~flag;
            return style;
        }
    }
}
