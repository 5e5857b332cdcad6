// Stand-in for Infragistics.Win.UltraWinEditors.TextEditorControlBase (Infragistics.Win assembly, not
// served): an editor showing a TextBox; typing changes Text and Value and raises ValueChanged.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public abstract class TextEditorControlBase : EditorButtonControlBase
    {
        private readonly TextBox textBox = new TextBox();
        private object value;
        private bool settingValue;

        protected TextEditorControlBase()
        {
            Host(textBox);
            textBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            textBox.TextChanged += (s, e) =>
            {
                if (!settingValue)
                    value = textBox.Text;
                OnValueChanged(EventArgs.Empty);
            };
            Size = new System.Drawing.Size(100, textBox.PreferredHeight);
        }

        protected TextBox TextBox { get { return textBox; } }

        /// <summary>The value last set, or the typed text.</summary>
        public override object Value
        {
            get { return value ?? (object)textBox.Text; }
            set
            {
                settingValue = true;
                try
                {
                    this.value = value;
                    string text = value == null || value is DBNull ? "" : value.ToString();
                    textBox.Text = text;
                }
                finally
                {
                    settingValue = false;
                }
            }
        }

        public int MaxLength { get { return textBox.MaxLength; } set { textBox.MaxLength = value; } }
        public bool ReadOnly { get { return textBox.ReadOnly; } set { textBox.ReadOnly = value; } }
        public bool Multiline { get { return textBox.Multiline; } set { textBox.Multiline = value; } }
        public bool AcceptsReturn { get { return textBox.AcceptsReturn; } set { textBox.AcceptsReturn = value; } }
        public bool AcceptsTab { get { return textBox.AcceptsTab; } set { textBox.AcceptsTab = value; } }
        public bool WordWrap { get { return textBox.WordWrap; } set { textBox.WordWrap = value; } }
        public char PasswordChar { get { return textBox.PasswordChar; } set { textBox.PasswordChar = value; } }
        public CharacterCasing CharacterCasing { get { return textBox.CharacterCasing; } set { textBox.CharacterCasing = value; } }
        public ScrollBars Scrollbars { get { return textBox.ScrollBars; } set { textBox.ScrollBars = value; } }
        public bool ShowOverflowIndicator { get; set; }
        public ShowInkButton ShowInkButton { get; set; }
        public int TextLength { get { return textBox.TextLength; } }
        public int SelectionStart { get { return textBox.SelectionStart; } set { textBox.SelectionStart = value; } }
        public string SelectedText { get { return textBox.SelectedText; } set { textBox.SelectedText = value; } }

        public void SelectAll()
        {
            textBox.SelectAll();
        }
    }
}
