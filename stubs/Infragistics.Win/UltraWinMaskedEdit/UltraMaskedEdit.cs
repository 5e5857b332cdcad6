// Stand-in for Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit (Infragistics.Win assembly, not served):
// a text field (a TextBox) that takes as many characters as its InputMask has places; '#', '9' and 'n'
// places take digits only.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public class UltraMaskedEdit : Infragistics.Win.UltraWinEditors.TextEditorControlBase
    {
        private string inputMask;

        public UltraMaskedEdit()
        {
            TextBox.KeyPress += (s, e) =>
            {
                if (DigitsOnly && !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar))
                    e.Handled = true;
            };
        }

        public MaskedEditTabNavigation TabNavigation { get; set; }
        public char PromptChar { get; set; }

        public string InputMask
        {
            get { return inputMask; }
            set
            {
                inputMask = value;
                if (!string.IsNullOrEmpty(value) && value.IndexOf('{') < 0)
                    TextBox.MaxLength = value.Length;
            }
        }

        private bool DigitsOnly
        {
            get { return !string.IsNullOrEmpty(inputMask) && inputMask.Trim('#', '9', 'n').Length == 0; }
        }
    }
}
