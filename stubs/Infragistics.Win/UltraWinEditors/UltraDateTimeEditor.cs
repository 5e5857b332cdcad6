// Stand-in for Infragistics.Win.UltraWinEditors.UltraDateTimeEditor (Infragistics.Win assembly, not
// served): a date field (a DateTimePicker) shown in FormatString/MaskInput. Value is the DateTime, or null
// when Nullable and empty (shown blank; Delete empties it, picking or typing a date fills it).
using System;
using System.Windows.Forms;
using Infragistics.Win.UltraWinMaskedEdit;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraDateTimeEditor : EditorButtonControlBase
    {
        private readonly DateTimePicker picker = new DateTimePicker { Format = DateTimePickerFormat.Custom };
        private bool isNull;
        /// <summary>The date, also one before the picker's first day (01.01.0001, the code's "no date"), which the picker shows as that day.</summary>
        private DateTime date = DateTime.Today;
        private string formatString, maskInput;
        /// <summary>The digits and separators typed so far, shown until they make a whole date in the field's format.</summary>
        private string typed = "";
        private bool settingValue;

        public UltraDateTimeEditor()
        {
            Nullable = true;
            picker.Value = DateTime.Today;
            Host(picker);
            Size = new System.Drawing.Size(144, picker.PreferredHeight);
            ShowFormat();
            picker.ValueChanged += (s, e) =>
            {
                if (settingValue) return;
                date = picker.Value;
                isNull = false;
                ShowFormat();
                OnValueChanged(EventArgs.Empty);
            };
            picker.KeyDown += (s, e) =>
            {
                if ((e.KeyCode == Keys.Delete || e.KeyCode == Keys.Back) && Nullable && !ReadOnly)
                    Value = null;
            };
            picker.DropDown += (s, e) => BeforeDropDown?.Invoke(this, new System.ComponentModel.CancelEventArgs());
            picker.CloseUp += (s, e) => AfterCloseUp?.Invoke(this, EventArgs.Empty);
            picker.LostFocus += (s, e) => ShowFormat();
        }

        public event System.ComponentModel.CancelEventHandler BeforeDropDown;
        public event EventHandler AfterCloseUp;

        public bool Nullable { get; set; }
        /// <summary>A read-only date can be seen but not changed.</summary>
        public bool ReadOnly
        {
            get { return !picker.Enabled; }
            set { picker.Enabled = !value; }
        }

        public AutoFillDate AutoFillDate { get; set; }
        public ButtonDisplayStyle DropDownButtonDisplayStyle { get; set; }
        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
        public AutoFillTime AutoFillTime { get; set; }

        public string FormatString
        {
            get { return formatString; }
            set { formatString = value; ShowFormat(); }
        }

        public string MaskInput
        {
            get { return maskInput; }
            set { maskInput = value; ShowFormat(); }
        }

        public DateTime MaxDate { get { return picker.MaxDate; } set { picker.MaxDate = value; } }

        public DateTime DateTime
        {
            get { return date; }
            set { Value = value; }
        }

        public override object Value
        {
            get { return isNull ? null : (object)date; }
            set
            {
                bool wasNull = isNull;
                DateTime old = date;
                settingValue = true;
                try
                {
                    if (value == null || value is DBNull || (value is string && ((string)value).Length == 0))
                        isNull = Nullable;
                    else
                    {
                        date = Convert.ToDateTime(value);
                        picker.Value = date < picker.MinDate ? picker.MinDate : date > picker.MaxDate ? picker.MaxDate : date;
                        isNull = false;
                    }
                }
                finally
                {
                    settingValue = false;
                }
                ShowFormat();
                if (wasNull != isNull || old != date)
                    OnValueChanged(EventArgs.Empty);
            }
        }

        /// <summary>
        /// Takes a date typed into the field, empty or not, as the mask does: each digit or separator typed is shown, and
        /// once they make a whole date in the field's format ("15.01.2027") that is the value; leaving the field before drops
        /// them. The picker itself takes no digits into an empty field, and adds them to the part shown.
        /// </summary>
        protected override bool ProcessKeyPreview(ref Message m)
        {
            if (base.ProcessKeyPreview(ref m)) return true;
            char c = (char)m.WParam.ToInt32();
            if (m.Msg != 0x102 || ReadOnly || !(char.IsDigit(c) || (!char.IsLetter(c) && DisplayFormat().IndexOf(c) >= 0))) return false;
            typed += c;
            DateTime typedDate;
            if (DateTime.TryParseExact(typed, DisplayFormat(), null, System.Globalization.DateTimeStyles.None, out typedDate))
                Value = typedDate;
            else
            {
                picker.CustomFormat = "'" + typed + "'";
                picker.Invalidate();
            }
            OnKeyPress(new KeyPressEventArgs(c));
            return true;
        }

        /// <summary>Puts the caret into the date (a DateTimePicker marks its first part).</summary>
        public void SelectAll()
        {
            picker.Select();
        }

        /// <summary>Shows the date in its format, or blank when empty; what was typed and made no date is dropped.</summary>
        private void ShowFormat()
        {
            typed = "";
            picker.CustomFormat = isNull ? " " : DisplayFormat();
        }

        /// <summary>The format given (an input mask such as "{LOC}dd.mm.yyyy" gives dd.MM.yyyy).</summary>
        private string DisplayFormat()
        {
            string format = formatString;
            if (string.IsNullOrEmpty(format) && !string.IsNullOrEmpty(maskInput))
                format = maskInput.Replace("{LOC}", "").Replace("mm", "MM").Replace("hh", "HH").Replace(":MM", ":mm");
            if (string.IsNullOrEmpty(format) || format.StartsWith("{"))
                format = "dd.MM.yyyy";
            return format;
        }
    }
}
