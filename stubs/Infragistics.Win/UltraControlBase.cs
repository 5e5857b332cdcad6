// Stand-in for Infragistics.Win.UltraControlBase (Infragistics.Win assembly, not served): the base of the
// controls. A control that shows a Windows Forms control inside (Host) passes its text, focus, keys and
// mouse to and from it and shows its Appearance on it.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public class UltraControlBase : Control, ISupportInitialize
    {
        private Appearance appearance;
        private Control inner;

        /// <summary>The Windows Forms control shown inside, or null.</summary>
        protected Control Inner
        {
            get { return inner; }
        }

        protected void Host(Control control)
        {
            inner = control;
            control.Dock = DockStyle.Fill;
            Controls.Add(control);
            SetStyle(ControlStyles.Selectable, false);
            control.TextChanged += (s, e) => OnTextChanged(e);
            control.GotFocus += (s, e) => base.OnGotFocus(e);
            control.LostFocus += (s, e) => base.OnLostFocus(e);
            control.KeyDown += (s, e) => OnKeyDown(e);
            control.KeyUp += (s, e) => OnKeyUp(e);
            control.KeyPress += (s, e) => OnKeyPress(e);
            control.Click += (s, e) => OnClick(e);
            control.DoubleClick += (s, e) => OnDoubleClick(e);
            control.MouseDown += (s, e) => OnMouseDown(e);
            control.MouseUp += (s, e) => OnMouseUp(e);
            control.MouseMove += (s, e) => OnMouseMove(e);
            control.MouseEnter += (s, e) => OnMouseEnter(e);
            control.MouseLeave += (s, e) => OnMouseLeave(e);
            ApplyAppearance();
        }

        public Appearance Appearance
        {
            get
            {
                if (appearance == null)
                    Appearance = new Appearance();
                return appearance;
            }
            set
            {
                if (appearance != null)
                    appearance.PropertyChanged -= AppearanceChanged;
                appearance = value;
                if (appearance != null)
                    appearance.PropertyChanged += AppearanceChanged;
                ApplyAppearance();
            }
        }

        public DefaultableBoolean UseOsThemes { get; set; }

        private void AppearanceChanged(object sender, PropertyChangedEventArgs e)
        {
            ApplyAppearance();
        }

        /// <summary>Shows the Appearance on the inner control (or on this one).</summary>
        protected virtual void ApplyAppearance()
        {
            var target = inner ?? this;
            if (appearance == null)
            {
                if (inner != null)
                    inner.Font = Font;
                return;
            }
            if (inner != null)
                appearance.ApplyTo(inner, Font);
            else
            {
                if (!appearance.BackColor.IsEmpty) BackColor = appearance.BackColor;
                if (!appearance.ForeColor.IsEmpty) ForeColor = appearance.ForeColor;
            }
            target.Invalidate();
        }

        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            ApplyAppearance();
        }

        public override string Text
        {
            get { return inner != null ? inner.Text : base.Text; }
            set
            {
                if (inner != null) inner.Text = value;
                else base.Text = value;
            }
        }

        public new bool Focused
        {
            get { return base.Focused || (inner != null && inner.Focused); }
        }

        protected override void OnGotFocus(EventArgs e)
        {
            if (inner != null && inner.CanFocus)
                inner.Focus();
            else
                base.OnGotFocus(e);
        }

        protected override void OnLostFocus(EventArgs e)
        {
            if (inner == null)
                base.OnLostFocus(e);
        }

        /// <summary>The control whose Enter is being raised, while it is.</summary>
        private static Control entering;

        protected override void OnEnter(EventArgs e)
        {
            Control before = entering;
            entering = this;
            try { base.OnEnter(e); }
            finally { entering = before; }
        }

        /// <summary>
        /// A control disabled while it has the focus hands it on, as Windows Forms does. Mono raises Enter before it moves
        /// the focus, and moves none once the control it leaves is disabled: once the change under way is done, if the
        /// focus stayed here, it goes to the control being entered (the one the code focused), else to the next control.
        /// </summary>
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            if (Enabled || inner == null || !inner.Focused || !IsHandleCreated) return;
            Control target = entering;
            BeginInvoke((Action)(() =>
            {
                Control container = GetContainerControl() as Control;
                if (Enabled || !inner.Focused || container == null) return;
                if (target != null && target.CanFocus) target.Focus();
                else container.SelectNextControl(this, true, true, true, true);
            }));
        }

        protected override void Select(bool directed, bool forward)
        {
            if (inner != null) inner.Select();
            else base.Select(directed, forward);
        }

        public virtual void BeginInit()
        {
        }

        public virtual void EndInit()
        {
            ApplyAppearance();
        }
    }
}
