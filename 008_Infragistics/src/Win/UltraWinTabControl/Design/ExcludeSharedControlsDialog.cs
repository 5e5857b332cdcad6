/*
 * Lets a designer choose, for each tab, which controls on the shared controls page are excluded
 * from that tab. The constructor fills a checked list with wrapped shared controls and a combo box
 * with wrapped tabs, then selects the current tab, which raises SelectedIndexChanged and loads
 * that tab's check states. Check states are written back by ApplySettings, which runs from Apply,
 * from OK and before the combo moves to another tab. Every read and write goes through
 * DesignerInfo: either the interface passed to the constructor or the dialog's own explicit
 * implementation, which works on the tab control directly.
 */
#region Using directives
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Text;
using System.Windows.Forms; 
#endregion //Using directives

namespace Infragistics.Win.UltraWinTabControl.Design
{
    internal class ExcludeSharedControlsDialog : System.Windows.Forms.Form, ITabControlExcludeSharedControlsDesignerInfo
    {
		#region Members

		private System.Windows.Forms.CheckedListBox chkLstSharedControls;
		private System.Windows.Forms.ComboBox cmbTabs;
		private System.Windows.Forms.Label lblTab;
		private System.Windows.Forms.Label lblSharedControls;
		private System.Windows.Forms.Button cmdCancel;
		private System.Windows.Forms.Button cmdOK;
        private System.Windows.Forms.Button cmdApply;
        /// <summary>
        /// The tab whose exclusions the checked list currently shows; null until a combo item is
        /// selected, and ApplySettings writes nothing while it is null.
        /// </summary>
        private UltraTab tabBeingEdited;
        private UltraTabControlBase tabControl;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;

		#endregion Members

        /// <summary>
        /// Optional external implementation; when null, DesignerInfo falls back to this dialog's
        /// own implementation.
        /// </summary>
        ITabControlExcludeSharedControlsDesignerInfo _designerInfo = null;
        #region class TabSurrogate

        /// <summary>
        /// Combo box item for one tab; for example, a tab with index 2 and text "Details" is listed
        /// as "[2] - Details".
        /// </summary>
        public class TabSurrogate
        {
            private UltraTab _tab;

            #region Constructor

            public TabSurrogate(UltraTab tab)
            {
                _tab = tab;
            }

            #endregion //Constructor

            #region Properties

            public UltraTab Tab
            {
                get { return _tab; }
            }

            #endregion //Properties

            #region ToString

            public override string ToString()
            {
                return String.Format("[{0}] - {1}", _tab.Index, _tab.Text);
            }

            #endregion //ToString
        }

        #endregion //class TabSurrogate

        #region class ControlSurrogate

        /// <summary>
        /// Checked list item for one shared control, holding an optional display text in place of
        /// the control's own ToString.
        /// </summary>
        public class ControlSurrogate
        {
            private object _control;
            private string _text;

            #region Constructor

            public ControlSurrogate(object control, string text = null)
            {
                _control = control;
                _text = text;
            }

            #endregion //Constructor

            #region Properties

            public object Control
            {
                get { return _control; }
            }

            #endregion //Properties

            #region ToString

            public override string ToString()
            {
                // Null or empty text falls back to the wrapped object's ToString.
                if (string.IsNullOrEmpty(_text))
                    return _control.ToString();

                return _text;
            }

            #endregion //ToString
        }

        #endregion //class ControlSurrogate

        #region Constructors

		/// <summary>
		/// Constructor
		/// </summary>
        public ExcludeSharedControlsDialog( UltraTabControlBase tabControl, ITabControlExcludeSharedControlsDesignerInfo designerInfo = null )
		{
            this.tabControl = tabControl;
            this.tabBeingEdited = null;

            _designerInfo = designerInfo;

			// Required for Windows Form Designer support
			//
			this.InitializeComponent();

			// Localize display
			this.lblTab.Text = Shared.SR.GetString("ExcludeSharedControlsDlgLabelTab");
			this.lblSharedControls.Text = Shared.SR.GetString("ExcludeSharedControlsDlgLabelControls");
			this.cmdApply.Text = Shared.SR.GetString("ExcludeSharedControlsDlgApply");
			this.cmdCancel.Text = Shared.SR.GetString("ExcludeSharedControlsDlgCancel");
			this.cmdOK.Text = Shared.SR.GetString("ExcludeSharedControlsDlgOk");
			this.Text = Shared.SR.GetString("ExcludeSharedControlsDlgTitle");

            // The title resource is used as a format string with the tab control's name as
            // argument; if the format is malformed, the FormatException is swallowed and the
            // unformatted title stays.
            try
            {
                this.Text = String.Format(this.Text, this.tabControl.Name);
            }
            catch (System.FormatException) { }

            #region Populate properties

            // Shared Controls
            Object[] sharedControls = this.DesignerInfo.GetSharedControls();
            List<ControlSurrogate> sharedControlsList = new List<ExcludeSharedControlsDialog.ControlSurrogate>(sharedControls.Length);
            for (int index = 0; index < sharedControls.Length; index++)
            {
                // The dialog's own GetControlToString returns null, so with no external designer
                // info every item shows the control's ToString.
                sharedControlsList.Add(new ControlSurrogate(sharedControls[index], DesignerInfo.GetControlToString(sharedControls[index])));
            }
            chkLstSharedControls.Items.AddRange(sharedControlsList.ToArray());

            // Tabs
            UltraTab[] tabs = this.DesignerInfo.GetTabs();
            List<TabSurrogate> tabsList = new List<ExcludeSharedControlsDialog.TabSurrogate>( tabs.Length );
            for ( int index = 0; index < tabs.Length; index++ )
            {
                tabsList.Add( new ExcludeSharedControlsDialog.TabSurrogate( tabs[ index ] ) );
            }
            this.cmbTabs.Items.AddRange( tabsList.ToArray() );

            // Set the initial tab
            UltraTab tabToSelect = this.tabControl.SelectedTab ?? this.tabControl.VisibleTabs.FirstSelectableTab;
            // FindIndex yields -1 when the chosen tab is not in the copied tab array.
            int itemIndex = new List<UltraTab>( tabs ).FindIndex( delegate( UltraTab tab )
            {
                return tab == tabToSelect;
            } );

            // Setting SelectedIndex raises SelectedIndexChanged, which sets tabBeingEdited and
            // loads the check states; with no tab to select the list stays unchecked and Apply has
            // no effect.
            if ( tabToSelect != null )
                this.cmbTabs.SelectedIndex = itemIndex; 

            #endregion //Populate properties
		}

		#endregion Constructors

		#region Dispose

		/// <summary>
		/// Dispose of the component.
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				if (components != null)
					components.Dispose();
			}
			base.Dispose( disposing );
		}

		#endregion Dispose

		#region InitializeComponent

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.chkLstSharedControls = new System.Windows.Forms.CheckedListBox();
			this.cmbTabs = new System.Windows.Forms.ComboBox();
			this.lblTab = new System.Windows.Forms.Label();
			this.lblSharedControls = new System.Windows.Forms.Label();
			this.cmdCancel = new System.Windows.Forms.Button();
			this.cmdOK = new System.Windows.Forms.Button();
            this.cmdApply = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// chkLstSharedControls
			// 
            this.chkLstSharedControls.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
						| System.Windows.Forms.AnchorStyles.Left)
						| System.Windows.Forms.AnchorStyles.Right)));
            this.chkLstSharedControls.CheckOnClick = true;
			this.chkLstSharedControls.Location = new System.Drawing.Point(32, 112);
			this.chkLstSharedControls.Name = "chkLstSharedControls";
			this.chkLstSharedControls.Size = new System.Drawing.Size(486, 169);
			this.chkLstSharedControls.TabIndex = 3;
            this.chkLstSharedControls.ItemCheck += new ItemCheckEventHandler(chkLstSharedControls_ItemCheck);
			// 
			// cmbTabs
			// 
            this.cmbTabs.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.cmbTabs.Location = new System.Drawing.Point(32, 40);
			this.cmbTabs.Name = "cmbTabs";
			this.cmbTabs.Size = new System.Drawing.Size(486, 21);
			this.cmbTabs.TabIndex = 1;
			this.cmbTabs.SelectedIndexChanged += new System.EventHandler(this.cmbTabs_SelectedIndexChanged);
			// 
			// lblTab
			// 
            this.lblTab.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.lblTab.Location = new System.Drawing.Point(16, 8);
			this.lblTab.Name = "lblTab";
			this.lblTab.Size = new System.Drawing.Size(502, 24);
			this.lblTab.TabIndex = 0;
			this.lblTab.Text = "&Tab:";
			this.lblTab.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// lblSharedControls
			// 
            this.lblSharedControls.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			this.lblSharedControls.Location = new System.Drawing.Point(16, 64);
			this.lblSharedControls.Name = "lblSharedControls";
			this.lblSharedControls.Size = new System.Drawing.Size(502, 40);
			this.lblSharedControls.TabIndex = 2;
			this.lblSharedControls.Text = "&List of controls that are on the shared controls page (checked items will be ex" +
				"cluded from the tab).";
			this.lblSharedControls.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// cmdCancel
			// 
            this.cmdCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cmdCancel.Location = new System.Drawing.Point(254, 310);
			this.cmdCancel.Name = "cmdCancel";
			this.cmdCancel.Size = new System.Drawing.Size(128, 24);
			this.cmdCancel.TabIndex = 5;
			this.cmdCancel.Text = "Cancel";
			this.cmdCancel.Click += new System.EventHandler(this.cmdCancel_Click);
			// 
			// cmdOK
			// 
            this.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right))));
			this.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.cmdOK.Location = new System.Drawing.Point(118, 310);
			this.cmdOK.Name = "cmdOK";
			this.cmdOK.Size = new System.Drawing.Size(128, 24);
			this.cmdOK.TabIndex = 4;
			this.cmdOK.Text = "OK";
			this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
			// 
            // cmdApply
            // 
            this.cmdApply.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right))));
            this.cmdApply.Enabled = false;
            this.cmdApply.Location = new System.Drawing.Point(390, 310);
            this.cmdApply.Name = "cmdApply";
            this.cmdApply.Size = new System.Drawing.Size(128, 24);
            this.cmdApply.TabIndex = 6;
            this.cmdApply.Text = "Apply";
            this.cmdApply.Click += new System.EventHandler(this.cmdApply_Click);
            // 
			// ExcludeSharedControlsDialog
			// 
			this.AcceptButton = this.cmdOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.CancelButton = this.cmdCancel;
			this.ClientSize = new System.Drawing.Size(528, 342);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.cmdApply,
																		  this.cmdCancel,
																		  this.cmdOK,
																		  this.lblSharedControls,
																		  this.lblTab,
																		  this.cmbTabs,
																		  this.chkLstSharedControls});
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ExcludeSharedControlsDialog";
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Exclude Shared Controls";
			this.ResumeLayout(false);

		}
		#endregion InitializeComponent

        #region Event Callbacks

        #region  Control events

        private void cmdApply_Click(object sender, EventArgs e)
        {
            this.ApplySettings();
        }

        /// <summary>
        /// Only enables Apply. ItemCheck is also raised by SetItemCheckState while a tab is loaded,
        /// which is why the tab-switch handler disables Apply again afterwards.
        /// </summary>
        private void chkLstSharedControls_ItemCheck(object sender, ItemCheckEventArgs e)
        {
            this.cmdApply.Enabled = true;
        }

        #endregion //Control events

        #region DialogButton
        
        /// <summary>
        /// Replaces the tab's whole exclusion set instead of diffing: it clears the existing
        /// exclusions, then adds every checked item, so unchecked items drop out. All changes run
        /// inside one designer transaction, and both the tab control and the tab page are notified
        /// before and after the changes.
        /// </summary>
        private void ApplySettings()
        {
            if (this.tabBeingEdited != null)
            {
                // Start a transaction
                object currentTransaction = DesignerInfo.CreateTransaction(Shared.SR.GetString("ExcludeSharedControlsTransaction"));

                // mark the TabControl as changed
                DesignerInfo.OnTabControlPropertiesChanged(this.tabControl);

                // mark the TabPage as changed
                UltraTabPageControl tabPageControl = this.tabBeingEdited.TabPage;
                DesignerInfo.OnTabPagePropertiesChanged(tabPageControl);

                // Clear current excluded shared controls
                if (this.tabBeingEdited.HasExcludedSharedControls)
                {
                    DesignerInfo.ClearExcludedSharedControls( this.tabBeingEdited );
                }

                // Add checked item to excluded shared controls
                for (int index = 0; index < this.chkLstSharedControls.Items.Count; index++)
                {
                    if (this.chkLstSharedControls.GetItemChecked(index))
                    {
                        DesignerInfo.AddControlToExcludedSharedControls( this.tabBeingEdited, ((ControlSurrogate)this.chkLstSharedControls.Items[index]).Control );
                    }
                }

                // Commit the transaction
                DesignerInfo.CommitTransaction( currentTransaction );

                // mark the TabControl as changed
                DesignerInfo.OnTabControlPropertiesChanged(this.tabControl);

                // mark the TabPage as changed
                DesignerInfo.OnTabPagePropertiesChanged(tabPageControl);
            }

            // Clears the highlight and disables Apply, so it is enabled again only by the next
            // check change.
            this.chkLstSharedControls.ClearSelected();
            this.cmdApply.Enabled = false;
        }

		private void cmdCancel_Click(object sender, System.EventArgs e)
		{
			// Closes without applying the current check states; changes already written by Apply
			// or by a tab switch remain.
			this.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.Close();
		}

		private void cmdOK_Click(object sender, System.EventArgs e)
		{
            // Writes the current tab's pending check states before the dialog closes.
            this.ApplySettings();
            
            this.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.Close();
		}

		#endregion DialogButton

        #region Tab ComboBox
        
        private void cmbTabs_SelectedIndexChanged(object sender, System.EventArgs e)
		{
            // Apply settings to any non null tab used with Excluded Shared Controls
            if (this.tabBeingEdited != null)
            {
                // Saves the previous tab's check states before the list is reloaded for the new
                // tab. This runs even when nothing changed, so each switch opens and commits a
                // transaction.
                this.ApplySettings();
            }

            // Get tab being edited
            this.tabBeingEdited = (this.cmbTabs.SelectedItem as TabSurrogate)?.Tab;

            // If non-null, update the UI
            if (this.tabBeingEdited != null)
            {
                for (int index = 0; index < this.chkLstSharedControls.Items.Count; index++)
                {
                    Object item = ((ControlSurrogate)this.chkLstSharedControls.Items[index]).Control;
                    // HasExcludedSharedControls short-circuits the lookup, so a tab without
                    // exclusions unchecks every item.
                    if ( this.tabBeingEdited.HasExcludedSharedControls &&
                         DesignerInfo.ExcludedSharedControlsContains( this.tabBeingEdited, item ) )
                    {
                        this.chkLstSharedControls.SetItemCheckState(index, CheckState.Checked);
                    }
                    else
                    {
                        this.chkLstSharedControls.SetItemCheckState(index, CheckState.Unchecked);                        
                    }
                }
            }
            
            // Resets the Apply button that the programmatic check changes above enabled, so a
            // freshly loaded tab shows no pending edits.
            this.chkLstSharedControls.ClearSelected();
            this.cmdApply.Enabled = false;
		}

		#endregion Tab ComboBox

        #endregion Event Callbacks

        #pragma warning disable 1591
        #region ITabControlExcludeSharedControlsDesignerInfo

        /// <summary>
        /// Returns the external designer info when one was supplied, otherwise this dialog's
        /// explicit interface implementation.
        /// </summary>
        private ITabControlExcludeSharedControlsDesignerInfo DesignerInfo
        {
            get
            {
                if ( _designerInfo != null )
                    return _designerInfo;

                return this;
            }
        }

        /// <summary>
        /// Copies the collection into a new array that the constructor uses to build the list
        /// items.
        /// </summary>
        object[] ITabControlExcludeSharedControlsDesignerInfo.GetSharedControls ()
        {
            object[] sharedControls = new object[ this.tabControl.SharedControls.Count ];
            this.tabControl.SharedControls.CopyTo( sharedControls, 0 );
            return sharedControls;
        }

        UltraTab[] ITabControlExcludeSharedControlsDesignerInfo.GetTabs ()
        {
            UltraTab[] tabs = new UltraTab[ this.tabControl.Tabs.Count ];
            this.tabControl.Tabs.CopyTo( tabs, 0 );
            return tabs;
        }

        object ITabControlExcludeSharedControlsDesignerInfo.CreateTransaction ( string description )
        {
            return this.tabControl.CreateTransaction( description );
        }

        /// <summary>
        /// CreateTransaction's result is passed straight through, so a null transaction is skipped
        /// here instead of committed.
        /// </summary>
        void ITabControlExcludeSharedControlsDesignerInfo.CommitTransaction ( object transaction )
        {
            // null check in case serialization failed.
            if ( transaction != null )
                ((System.ComponentModel.Design.DesignerTransaction)transaction).Commit();
        }

        void ITabControlExcludeSharedControlsDesignerInfo.OnTabControlPropertiesChanged ( UltraTabControlBase control )
        {
            control.OnPropertiesChanged();
        }

        void ITabControlExcludeSharedControlsDesignerInfo.OnTabPagePropertiesChanged ( UltraTabPageControl control )
        {
            if ( control != null )
                control.OnPropertiesChanged();
        }

        void ITabControlExcludeSharedControlsDesignerInfo.ClearExcludedSharedControls ( UltraTab tab )
        {
            tab.ExcludedSharedControls.Clear();
        }

        void ITabControlExcludeSharedControlsDesignerInfo.AddControlToExcludedSharedControls ( UltraTab tab, object control )
        {
            tab.ExcludedSharedControls.Add( control as System.Windows.Forms.Control );
        }

        bool ITabControlExcludeSharedControlsDesignerInfo.ExcludedSharedControlsContains ( UltraTab tab, object control )
        {
            return tab.ExcludedSharedControls.Contains( control as System.Windows.Forms.Control );
        }

        /// <summary>
        /// Always null, which makes ControlSurrogate fall back to the control's own ToString.
        /// </summary>
        string ITabControlExcludeSharedControlsDesignerInfo.GetControlToString(object control)
        {
            return null;
        }

        #endregion ITabControlExcludeSharedControlsDesignerInfo  
        #pragma warning restore 1591
    }
}
