// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTab (Infragistics.Win assembly, not served): one
// tab of an UltraTabControl, with its page; Active and Selected make it the control's active and shown tab.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTab
    {
        private readonly ControlsList excludedSharedControls = new ControlsList();
        private bool visible = true, enabled = true;
        private string text;

        public UltraTab()
        {
        }

        public UltraTab(string key, string text)
        {
            Key = key;
            this.text = text;
        }

        internal UltraTabControl Control { get; set; }

        private Appearance appearance;

        public Appearance Appearance
        {
            get { return appearance ?? (appearance = new Appearance()); }
            set { appearance = value; }
        }

        public string Key { get; set; }
        public object Tag { get; set; }
        public int FixedWidth { get; set; }
        public UltraTabPageControl TabPage { get; set; }
        public ControlsList ExcludedSharedControls { get { return excludedSharedControls; } }

        public int Index
        {
            get { return Control == null ? -1 : Control.Tabs.IndexOf(this); }
        }

        public string Text
        {
            get { return text; }
            set { text = value; Control?.ShowTabs(); }
        }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Control?.ShowTabs(); }
        }

        public bool Enabled
        {
            get { return enabled; }
            set { enabled = value; Control?.ShowTabs(); }
        }

        public bool Active
        {
            get { return Control != null && Control.ActiveTab == this; }
            set { if (value && Control != null) Control.ActiveTab = this; }
        }

        public bool Selected
        {
            get { return Control != null && Control.SelectedTab == this; }
            set { if (value && Control != null) Control.SelectedTab = this; }
        }
    }
}
