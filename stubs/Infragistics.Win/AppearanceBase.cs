// Stand-in for Infragistics.Win.AppearanceBase (Infragistics.Win assembly, not served): the look of an
// element (colours, alignment, font, image). Each change is announced, so that the owner shows it at once.
using System.ComponentModel;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Infragistics.Win
{
    /// <summary>
    /// Holds an element's colours, alignment, image, cursor and font settings and raises
    /// PropertyChanged with the property's name on each set, even when the value is unchanged, or
    /// with a null name after Reset; FontData changes are raised as FontData. MakeFont and ApplyTo
    /// turn these settings into a font and the look of a Windows Forms control. Unlike the
    /// Infragistics class, it has no AlphaLevel or ForeColorDisabled, so Alpha.UseAlphaLevel has no
    /// level to use here.
    /// </summary>
    public abstract class AppearanceBase : INotifyPropertyChanged
    {
        private Color backColor = Color.Empty, backColor2 = Color.Empty, backColorDisabled = Color.Empty;
        private Color borderColor2 = Color.Empty, foreColor = Color.Empty, borderColor = Color.Empty, borderColor3DBase = Color.Empty;
        private GradientStyle backGradientStyle;
        private GradientAlignment backGradientAlignment;
        private HAlign textHAlign, imageHAlign;
        private VAlign textVAlign, imageVAlign;
        private TextTrimming textTrimming;
        private object image;
        private Image imageBackground;
        private ImageBackgroundStyle imageBackgroundStyle;
        private Alpha borderAlpha, themedElementAlpha;
        private FontData fontData;
        private System.Windows.Forms.Cursor cursor;

        public event PropertyChangedEventHandler PropertyChanged;

        protected void Set<T>(ref T field, T value, [CallerMemberName] string name = null)
        {
            field = value;
            OnPropertyChanged(name);
        }

        protected void OnPropertyChanged(string name)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }

        public Color BackColor { get { return backColor; } set { Set(ref backColor, value); } }
        public Color BackColor2 { get { return backColor2; } set { Set(ref backColor2, value); } }
        public Color BackColorDisabled { get { return backColorDisabled; } set { Set(ref backColorDisabled, value); } }
        public Color ForeColor { get { return foreColor; } set { Set(ref foreColor, value); } }
        public Color BorderColor { get { return borderColor; } set { Set(ref borderColor, value); } }
        public Color BorderColor2 { get { return borderColor2; } set { Set(ref borderColor2, value); } }
        public Color BorderColor3DBase { get { return borderColor3DBase; } set { Set(ref borderColor3DBase, value); } }
        public GradientStyle BackGradientStyle { get { return backGradientStyle; } set { Set(ref backGradientStyle, value); } }
        public GradientAlignment BackGradientAlignment { get { return backGradientAlignment; } set { Set(ref backGradientAlignment, value); } }
        public HAlign TextHAlign { get { return textHAlign; } set { Set(ref textHAlign, value); } }
        public VAlign TextVAlign { get { return textVAlign; } set { Set(ref textVAlign, value); } }
        public TextTrimming TextTrimming { get { return textTrimming; } set { Set(ref textTrimming, value); } }
        public string TextHAlignAsString { get { return textHAlign.ToString(); } set { TextHAlign = (HAlign)System.Enum.Parse(typeof(HAlign), value, true); } }
        public string TextVAlignAsString { get { return textVAlign.ToString(); } set { TextVAlign = (VAlign)System.Enum.Parse(typeof(VAlign), value, true); } }
        public HAlign ImageHAlign { get { return imageHAlign; } set { Set(ref imageHAlign, value); } }
        public VAlign ImageVAlign { get { return imageVAlign; } set { Set(ref imageVAlign, value); } }
        /// <summary>An Image, or an index or key into the owner's image list.</summary>
        public object Image { get { return image; } set { Set(ref image, value); } }
        public Image ImageBackground { get { return imageBackground; } set { Set(ref imageBackground, value); } }
        public ImageBackgroundStyle ImageBackgroundStyle { get { return imageBackgroundStyle; } set { Set(ref imageBackgroundStyle, value); } }
        public Alpha BorderAlpha { get { return borderAlpha; } set { Set(ref borderAlpha, value); } }
        public Alpha ThemedElementAlpha { get { return themedElementAlpha; } set { Set(ref themedElementAlpha, value); } }
        public System.Windows.Forms.Cursor Cursor { get { return cursor; } set { Set(ref cursor, value); } }

        public FontData FontData
        {
            get
            {
                if (fontData == null)
                {
                    fontData = new FontData();
                    fontData.Changed += delegate { OnPropertyChanged("FontData"); };
                }
                return fontData;
            }
        }

        /// <summary>Puts every setting back to its default.</summary>
        public void Reset()
        {
            backColor = backColor2 = backColorDisabled = Color.Empty;
            foreColor = borderColor = borderColor2 = borderColor3DBase = Color.Empty;
            backGradientStyle = default(GradientStyle);
            backGradientAlignment = default(GradientAlignment);
            textHAlign = imageHAlign = HAlign.Default;
            textVAlign = imageVAlign = VAlign.Default;
            textTrimming = TextTrimming.Default;
            image = null;
            imageBackground = null;
            imageBackgroundStyle = ImageBackgroundStyle.Default;
            borderAlpha = themedElementAlpha = Alpha.Default;
            cursor = null;
            fontData = null;
            OnPropertyChanged(null);
        }

        /// <summary>The font to show: the given font changed by FontData.</summary>
        internal Font MakeFont(Font baseFont)
        {
            return fontData == null ? baseFont : fontData.MakeFont(baseFont);
        }

        /// <summary>Shows the colours, font and alignment on a Windows Forms control.</summary>
        internal void ApplyTo(Control control, Font defaultFont)
        {
            if (backColor.IsEmpty) control.ResetBackColor();
            else control.BackColor = backColor;
            if (foreColor.IsEmpty) control.ResetForeColor();
            else control.ForeColor = foreColor;
            if (cursor != null)
                control.Cursor = cursor;
            if (defaultFont != null)
                control.Font = MakeFont(defaultFont);
            var textBox = control as System.Windows.Forms.TextBox;
            if (textBox != null && textHAlign != HAlign.Default)
                textBox.TextAlign = textHAlign == HAlign.Right ? HorizontalAlignment.Right
                    : textHAlign == HAlign.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
            var label = control as Label;
            if (label != null)
                label.TextAlign = ToContentAlignment(textHAlign, textVAlign, ContentAlignment.TopLeft);
            var button = control as ButtonBase;
            if (button != null)
            {
                button.TextAlign = ToContentAlignment(textHAlign, textVAlign, button is System.Windows.Forms.Button ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft);
                var img = image as Image;
                // Only an Image object is put on the button; an index or key is ignored here,
                // whereas Infragistics looks it up in the owner's image list.
                if (img != null)
                {
                    button.Image = img;
                    button.ImageAlign = ToContentAlignment(imageHAlign, imageVAlign, ContentAlignment.MiddleLeft);
                }
            }
        }

        internal static ContentAlignment ToContentAlignment(HAlign h, VAlign v, ContentAlignment dflt)
        {
            int col = h == HAlign.Left ? 0 : h == HAlign.Center ? 1 : h == HAlign.Right ? 2 : -1;
            int row = v == VAlign.Top ? 0 : v == VAlign.Middle ? 1 : v == VAlign.Bottom ? 2 : -1;
            int d = (int)System.Math.Log((int)dflt, 2);
            if (col < 0) col = d % 4;
            if (row < 0) row = d / 4;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
    }
}
