// Stand-in for Infragistics.Win.UltraWinTabControl.UltraTabControl (Infragistics.Win assembly, not served):
// a row of tab buttons above the page of the selected tab. A click on a tab makes it active (ActiveTabChanging,
// ActiveTabChanged) and selected (SelectedTabChanged): its page is shown, with the shared controls that the
// tab does not exclude moved onto it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTabControl
{
    public class UltraTabControl : UltraTabControlBase
    {
        private readonly FlowLayoutPanel strip = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, WrapContents = true, Padding = new Padding(0) };
        private readonly List<CheckBox> buttons = new List<CheckBox>();
        private readonly UltraTabsCollection tabs;
        private readonly ControlsList sharedControls = new ControlsList();
        private readonly List<Control> sharedPageControls = new List<Control>();
        private readonly Margins tabPageMargins = new Margins();
        private UltraTab activeTab, selectedTab;
        private Appearance clientAreaAppearance;

        public UltraTabControl()
        {
            tabs = new UltraTabsCollection(this);
            sharedControls.Changed += (s, e) => ShowSelected();
            Controls.Add(strip);
            Size = new Size(200, 100);
        }

        public event EventHandler<ActiveTabChangingEventArgs> ActiveTabChanging;
        public event EventHandler<ActiveTabChangedEventArgs> ActiveTabChanged;
        public event EventHandler<SelectedTabChangedEventArgs> SelectedTabChanged;

        public UltraTabsCollection Tabs { get { return tabs; } }
        public ControlsList SharedControls { get { return sharedControls; } }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        public Margins TabPageMargins { get { return tabPageMargins; } }

        public Appearance ClientAreaAppearance
        {
            get { return clientAreaAppearance ?? (clientAreaAppearance = new Appearance()); }
            set { clientAreaAppearance = value; }
        }

        public UltraTab ActiveTab
        {
            get { return activeTab; }
            set
            {
                if (value == activeTab) return;
                var changing = new ActiveTabChangingEventArgs(value);
                ActiveTabChanging?.Invoke(this, changing);
                if (changing.Cancel) return;
                activeTab = value;
                ActiveTabChanged?.Invoke(this, new ActiveTabChangedEventArgs(value));
            }
        }

        public UltraTab SelectedTab
        {
            get { return selectedTab; }
            set
            {
                if (value == selectedTab) return;
                selectedTab = value;
                ShowSelected();
                SelectedTabChanged?.Invoke(this, new SelectedTabChangedEventArgs(value));
            }
        }

        internal void TabsChanged()
        {
            if (selectedTab != null && !tabs.Contains(selectedTab)) selectedTab = null;
            if (activeTab != null && !tabs.Contains(activeTab)) activeTab = null;
            if (selectedTab == null)
                foreach (var tab in tabs)
                    if (tab.Visible)
                    {
                        activeTab = selectedTab = tab;
                        break;
                    }
            ShowTabs();
        }

        /// <summary>Makes one button per visible tab.</summary>
        internal void ShowTabs()
        {
            strip.SuspendLayout();
            foreach (var button in buttons)
            {
                strip.Controls.Remove(button);
                button.Dispose();
            }
            buttons.Clear();
            foreach (var tab in tabs)
            {
                if (!tab.Visible) continue;
                var thisTab = tab;
                var button = new CheckBox
                {
                    Appearance = System.Windows.Forms.Appearance.Button,
                    AutoCheck = false,
                    AutoSize = tab.FixedWidth <= 0,
                    Width = tab.FixedWidth > 0 ? tab.FixedWidth : 80,
                    Text = tab.Text,
                    Enabled = tab.Enabled,
                    Checked = tab == selectedTab,
                    TabStop = false,
                    Margin = new Padding(0),
                    Tag = tab,
                };
                button.Click += (s, e) =>
                {
                    ActiveTab = thisTab;
                    if (ActiveTab == thisTab) SelectedTab = thisTab;
                };
                buttons.Add(button);
                strip.Controls.Add(button);
            }
            strip.ResumeLayout();
            ShowSelected();
        }

        private void ShowSelected()
        {
            foreach (var button in buttons)
                button.Checked = button.Tag == selectedTab;
            var page = selectedTab == null ? null : selectedTab.TabPage;
            if (page != null)
            {
                // The controls placed on the shared page are shared controls too: kept once gathered, as showing
                // them on a tab takes them off the page.
                if (SharedControlsPage != null)
                    foreach (Control control in SharedControlsPage.Controls)
                        if (!sharedPageControls.Contains(control)) sharedPageControls.Add(control);
                var shared = new List<Control>(sharedControls);
                foreach (var control in sharedPageControls)
                    if (!shared.Contains(control)) shared.Add(control);
                foreach (var control in shared)
                    if (!selectedTab.ExcludedSharedControls.Contains(control))
                        control.Parent = page;
            }
            var children = new Control[Controls.Count];
            Controls.CopyTo(children, 0);
            foreach (var control in children)
                if (control is UltraTabPageControl)
                    control.Visible = control == page;
            PerformLayout();
        }

        /// <summary>The designer may fill the shared page after the tabs: the first showing places its controls.</summary>
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            ShowSelected();
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            var page = selectedTab == null ? null : selectedTab.TabPage;
            if (page == null) return;
            int top = strip.Bottom + tabPageMargins.Top;
            page.Bounds = new Rectangle(tabPageMargins.Left, top,
                Math.Max(0, Width - tabPageMargins.Left - tabPageMargins.Right),
                Math.Max(0, Height - top - tabPageMargins.Bottom));
            page.BringToFront();
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is UltraTabPageControl)
                e.Control.Visible = selectedTab != null && selectedTab.TabPage == e.Control;
        }
    }
}
