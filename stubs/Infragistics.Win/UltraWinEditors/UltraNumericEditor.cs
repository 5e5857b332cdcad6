// Stand-in for Infragistics.Win.UltraWinEditors.UltraNumericEditor (Infragistics.Win assembly, not served):
// a number field (a TextBox) that takes digits, the decimal separator and a minus sign as its MaskInput
// allows ("-nnn,nnn.nn": n a digit, '-' a sign, '.' the decimals), keeps Value within MinValue..MaxValue
// and shows it with the mask's decimals. Empty (or Nothing, DBNull or "" set) is Nothing when Nullable, else 0.
using System;
using System.Globalization;
using System.Windows.Forms;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraNumericEditor : UltraWinEditorMaskedControlBase
    {
        private readonly TextBox textBox = new TextBox { TextAlign = HorizontalAlignment.Right };
        private object value = 0;
        private string maskInput = "-nnnnnnnnn";
        private NumericType numericType;
        private bool settingText;

        public UltraNumericEditor()
        {
            Host(textBox);
            Size = new System.Drawing.Size(100, textBox.PreferredHeight);
            textBox.KeyPress += FilterKey;
            textBox.TextChanged += (s, e) =>
            {
                if (settingText) return;
                object parsed = Parse(textBox.Text);
                if (!Equals(parsed, value))
                {
                    value = parsed;
                    OnValueChanged(EventArgs.Empty);
                }
            };
            textBox.Leave += (s, e) =>
            {
                var exit = new BeforeExitEditModeEventArgs(false, true);
                BeforeExitEditMode?.Invoke(this, exit);
                if (exit.Cancel) { textBox.Focus(); return; }
                Value = Clamp(value);
            };
            ShowValue();
        }

        public event EventHandler<BeforeExitEditModeEventArgs> BeforeExitEditMode;

        public object MinValue { get; set; }
        public object MaxValue { get; set; }
        public bool Nullable { get; set; }
        public string FormatString { get; set; }
        /// <summary>
        /// PromptChar, MaskDisplayMode, SpinButtonDisplayStyle and TabNavigation are only stored
        /// here and have no effect, unlike Infragistics, where they show prompt characters and spin
        /// buttons and steer the display and Tab.
        /// </summary>
        public char PromptChar { get; set; }
        public MaskMode MaskDisplayMode { get; set; }
        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
        public MaskedEditTabNavigation TabNavigation { get; set; }
        public bool ReadOnly { get { return textBox.ReadOnly; } set { textBox.ReadOnly = value; } }

        public NumericType NumericType
        {
            get { return numericType; }
            set { numericType = value; this.value = Convert(this.value); ShowValue(); }
        }

        public string MaskInput
        {
            get { return maskInput; }
            set { maskInput = value ?? ""; ShowValue(); }
        }

        public override object Value
        {
            get { return value; }
            set
            {
                object converted = Convert(value);
                bool changed = !Equals(converted, this.value);
                this.value = converted;
                ShowValue();
                if (changed) OnValueChanged(EventArgs.Empty);
            }
        }

        public void SelectAll()
        {
            textBox.SelectAll();
        }

        private int Decimals
        {
            get
            {
                int point = maskInput.IndexOf('.');
                return point < 0 || numericType == NumericType.Integer ? 0 : maskInput.Length - point - 1;
            }
        }

        private object Convert(object v)
        {
            if (v == null || v is DBNull || (v is string && ((string)v).Trim().Length == 0))
                return Nullable ? null : Convert(0);
            if (v is string)
                return Parse((string)v);
            switch (numericType)
            {
                case NumericType.Double: return System.Convert.ToDouble(v);
                case NumericType.Decimal: return System.Convert.ToDecimal(v);
                default: return System.Convert.ToInt32(Math.Round(System.Convert.ToDouble(v)));
            }
        }

        private object Parse(string text)
        {
            double number;
            text = text.Trim();
            if (text.Length == 0 || text == "-")
                return Nullable ? null : Convert(0);
            if (!double.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, out number))
                return value;
            return Convert(number);
        }

        private object Clamp(object v)
        {
            if (v == null || v is DBNull) return v;
            double number = System.Convert.ToDouble(v);
            if (MinValue != null && number < System.Convert.ToDouble(MinValue)) return Convert(MinValue);
            if (MaxValue != null && number > System.Convert.ToDouble(MaxValue)) return Convert(MaxValue);
            return v;
        }

        private void ShowValue()
        {
            settingText = true;
            try
            {
                if (value == null || value is DBNull) textBox.Text = "";
                else if (!string.IsNullOrEmpty(FormatString))
                    textBox.Text = System.Convert.ToDouble(value).ToString(FormatString, CultureInfo.CurrentCulture);
                else
                    textBox.Text = System.Convert.ToDecimal(value).ToString((maskInput.Contains(",") ? "N" : "F") + Decimals, CultureInfo.CurrentCulture);
            }
            finally
            {
                settingText = false;
            }
        }

        /// <summary>
        /// Any number of digits is let through, unlike an Infragistics mask, which takes no more
        /// digits than its n places (nine before the point for "-nnnnnnnnn").
        /// </summary>
        private void FilterKey(object sender, KeyPressEventArgs e)
        {
            var format = CultureInfo.CurrentCulture.NumberFormat;
            string c = e.KeyChar.ToString();
            bool allowed = char.IsControl(e.KeyChar) || char.IsDigit(e.KeyChar)
                || (c == format.NegativeSign && maskInput.StartsWith("-"))
                || (Decimals > 0 && (c == format.NumberDecimalSeparator || c == "," || c == "."))
                || c == format.NumberGroupSeparator;
            if (!allowed)
                e.Handled = true;
            else if (Decimals > 0 && (c == "," || c == ".") && c != format.NumberDecimalSeparator && c != format.NumberGroupSeparator)
            {
                e.Handled = true;
                textBox.SelectedText = format.NumberDecimalSeparator;
            }
        }
    }
}
