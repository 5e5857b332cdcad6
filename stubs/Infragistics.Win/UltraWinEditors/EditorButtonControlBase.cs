// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonControlBase (Infragistics.Win assembly, not
// served): an editor with buttons left and right of its text (ButtonsLeft, ButtonsRight); a click on one
// raises EditorButtonClick. Value and ValueChanged are the editor's value and its change.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public abstract class EditorButtonControlBase : UltraControlBase
    {
        private readonly EditorButtonsCollection buttonsLeft = new EditorButtonsCollection();
        private readonly EditorButtonsCollection buttonsRight = new EditorButtonsCollection();
        private readonly List<Control> shownButtons = new List<Control>();

        protected EditorButtonControlBase()
        {
            buttonsLeft.Changed += (s, e) => ShowButtons();
            buttonsRight.Changed += (s, e) => ShowButtons();
        }

        public EditorButtonsCollection ButtonsLeft { get { return buttonsLeft; } }
        public EditorButtonsCollection ButtonsRight { get { return buttonsRight; } }
        /// <summary>
        /// DisplayStyle and BorderStyle are only stored in this stub, unlike Infragistics, where
        /// they set the editor's look and border.
        /// </summary>
        public EmbeddableElementDisplayStyle DisplayStyle { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }

        public event EditorButtonEventHandler EditorButtonClick;
        public event EventHandler ValueChanged;

        public abstract object Value { get; set; }

        protected virtual void OnEditorButtonClick(EditorButtonEventArgs e)
        {
            EditorButtonClick?.Invoke(this, e);
        }

        protected virtual void OnValueChanged(EventArgs e)
        {
            ValueChanged?.Invoke(this, e);
        }

        /// <summary>
        /// Buttons are rebuilt only when a list changes, so setting Visible, Enabled or Text on a
        /// button already added changes nothing shown here, unlike Infragistics, which updates the
        /// button.
        /// </summary>
        private void ShowButtons()
        {
            foreach (var shown in shownButtons)
            {
                Controls.Remove(shown);
                shown.Dispose();
            }
            shownButtons.Clear();
            AddButtons(buttonsLeft, DockStyle.Left);
            AddButtons(buttonsRight, DockStyle.Right);
        }

        private void AddButtons(EditorButtonsCollection buttons, DockStyle dock)
        {
            foreach (var button in buttons)
            {
                if (!button.Visible)
                    continue;
                var editorButton = button;
                var shown = new Button { Dock = dock, Width = button.Width > 0 ? button.Width : 22, TabStop = false, Enabled = button.Enabled };
                var image = button.Appearance.Image as Image;
                if (image != null) shown.Image = image;
                else shown.Text = (button as EditorButton)?.Text ?? "...";
                shown.Click += (s, e) => OnEditorButtonClick(new EditorButtonEventArgs(editorButton));
                Controls.Add(shown);
                shown.SendToBack();
                shownButtons.Add(shown);
            }
            if (Inner != null)
                Inner.BringToFront();
        }
    }
}
