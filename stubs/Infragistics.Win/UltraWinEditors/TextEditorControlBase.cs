// Stand-in for Infragistics.Win.UltraWinEditors.TextEditorControlBase (Infragistics.Win assembly, not
// served): an editor showing a TextBox; its Value is its text, and typing changes it and raises ValueChanged.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public abstract class TextEditorControlBase : EditorButtonControlBase
    {
        private readonly TextBox textBox = new TextBox();

        protected TextEditorControlBase()
        {
            Host(textBox);
            textBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            textBox.TextChanged += (s, e) => OnValueChanged(EventArgs.Empty);
            textBox.KeyPress += (s, e) => TypeLineBreak(e);
            Size = new System.Drawing.Size(100, textBox.PreferredHeight);
        }

        protected TextBox TextBox { get { return textBox; } }

        /// <summary>Enter typed into a multi-line editor starts the new line with CR LF, as on Windows (Mono's TextBox puts a bare LF).</summary>
        private void TypeLineBreak(KeyPressEventArgs e)
        {
            if (e.KeyChar != '\r' || e.Handled || !textBox.Multiline || textBox.ReadOnly)
                return;
            textBox.SelectedText = "\r\n";
            e.Handled = true;
        }

        /// <summary>The text: a value set (a number, say) is shown and read back as its text; empty is an empty string.</summary>
        public override object Value
        {
            get { return textBox.Text; }
            set { textBox.Text = value == null || value is DBNull ? "" : value.ToString(); }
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
