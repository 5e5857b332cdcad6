// Stand-in for Infragistics.Win.UltraWinToolTip.UltraToolTipManager (Infragistics.Win assembly, not
// served): shows each control's UltraToolTipInfo as a tool tip (a Windows Forms ToolTip) when the mouse
// rests on it.
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolTip
{
    /// <summary>
    /// Tips are shown through a Windows Forms ToolTip, so formatted text appears as plain text
    /// fixed when SetUltraToolTip is called, and DisplayStyle and ContainingControl are only
    /// stored; Infragistics draws its tips itself, in the style DisplayStyle chooses.
    /// </summary>
    public class UltraToolTipManager : Component
    {
        private readonly ToolTip toolTip = new ToolTip();
        private readonly Dictionary<Control, UltraToolTipInfo> infos = new Dictionary<Control, UltraToolTipInfo>();
        private bool enabled = true;

        public UltraToolTipManager()
        {
            toolTip.Popup += (s, e) =>
            {
                UltraToolTipInfo info;
                if (e.AssociatedControl == null || !infos.TryGetValue(e.AssociatedControl, out info)) return;
                toolTip.ToolTipTitle = info.ToolTipTitle ?? "";
                var image = info.ToolTipImage == ToolTipImage.Default ? ToolTipImage : info.ToolTipImage;
                toolTip.ToolTipIcon = image == ToolTipImage.Info ? ToolTipIcon.Info
                    : image == ToolTipImage.Warning || image == ToolTipImage.Exclamation ? ToolTipIcon.Warning
                    : image == ToolTipImage.Error ? ToolTipIcon.Error : ToolTipIcon.None;
            };
        }

        public UltraToolTipManager(IContainer container) : this()
        {
            container.Add(this);
        }

        public Control ContainingControl { get; set; }
        public ToolTipDisplayStyle DisplayStyle { get; set; }

        /// <summary>The image of tips that give none of their own.</summary>
        public ToolTipImage ToolTipImage { get; set; }

        public int InitialDelay
        {
            get { return toolTip.InitialDelay; }
            set { toolTip.InitialDelay = value; }
        }

        public int AutoPopDelay
        {
            get { return toolTip.AutoPopDelay; }
            set { toolTip.AutoPopDelay = value; }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; toolTip.Active = value; }
        }

        public void SetUltraToolTip(Control control, UltraToolTipInfo info)
        {
            if (control == null) return;
            if (info == null)
            {
                infos.Remove(control);
                toolTip.SetToolTip(control, null);
                return;
            }
            infos[control] = info;
            toolTip.SetToolTip(control, info.Enabled == DefaultableBoolean.False ? null : info.DisplayText);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) toolTip.Dispose();
            base.Dispose(disposing);
        }
    }
}
