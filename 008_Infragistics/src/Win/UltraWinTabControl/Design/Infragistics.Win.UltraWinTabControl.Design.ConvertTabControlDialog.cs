/*
 * Converts a standard Windows Forms TabControl on the same form into the tabs of an
 * UltraTabControl at design time. The constructor fills a combo with every TabControl found by
 * walking down from the topmost parent of the target control. OK runs DoConversion, which wraps
 * ConvertTabControl in a designer transaction. Each step goes through DesignerInfo, which is
 * either a supplied ITabControlConvertTabControlDesignerInfo or the dialog's own explicit
 * implementation, so a caller can replace list building, labelling, transactions and conversion.
 * ConvertTabControl copies control-level settings and hands each TabPage to ConvertTabPage. It can
 * also move child controls and destroy the old control, with ConvertingInboxTab raised until
 * DoConversion's finally block clears it.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.ComponentModel.Design;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinTabControl.Design
{
	/// <summary>
	/// Implements the designer-info interface itself so that it can act as the default strategy
	/// when no other is supplied.
	/// </summary>
	internal class ConvertTabControlDialog : System.Windows.Forms.Form, ITabControlConvertTabControlDesignerInfo
	{
		#region Private Fields

		/// <summary>
		/// The UltraTabControl that receives the converted tabs; its Name is also formatted into
		/// the dialog title.
		/// </summary>
		private UltraTabControl tabControl;
		private System.Windows.Forms.Button cmdCancel;
		private System.Windows.Forms.Button cmdOK;
		private System.Windows.Forms.CheckBox chkReparent;
		private System.Windows.Forms.Label lblTabControl;
		private System.Windows.Forms.ComboBox cmbTabControl;
		private System.Windows.Forms.GroupBox grpOptions;
		private System.Windows.Forms.CheckBox chkDeleteTabControl;
		private System.Windows.Forms.CheckBox chkSetKeyValues;

		private System.ComponentModel.Container components = null;

		#endregion // Private Fields

		#region Constructor
		/// <summary>
		/// Fields are assigned before InitializeComponent and PopulateTabControlCombo because the
		/// combo is filled through DesignerInfo, which reads designerInfo and tabControl; a null
		/// designerInfo makes the dialog use its own implementation.
		/// </summary>
		public ConvertTabControlDialog( UltraTabControl tabControl, System.ComponentModel.Design.IDesignerHost designerHost, ITabControlConvertTabControlDesignerInfo designerInfo = null )
		{
			this.tabControl = tabControl;
			this.designerHost = designerHost;
			this.designerInfo = designerInfo;

			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();

			// Load the resource strings...
			this.lblTabControl.Text			= SR.GetString( "ConvertTabControlDlgLabelTabControl" );	
			this.grpOptions.Text			= SR.GetString( "ConvertTabControlDlgOptions" );			
			this.chkSetKeyValues.Text		= SR.GetString( "ConvertTabControlDlgSetKeyValues" );		
			this.chkDeleteTabControl.Text	= SR.GetString( "ConvertTabControlDlgDeleteTabControl" );	
			this.chkReparent.Text			= SR.GetString( "ConvertTabControlDlgReparent" );			
			this.cmdCancel.Text				= SR.GetString( "ConvertTabControlDlgCancel" );				
			this.cmdOK.Text					= SR.GetString( "ConvertTabControlDlgOk" );					

			this.Text						= SR.GetString( "ConvertTabControlDlgTitle" );				
			// The title resource is used as a format string with the control's name as argument
			// {0}; if it is not a valid format string, the FormatException is swallowed and the
			// raw title stays.
			try
			{
				this.Text = string.Format( this.Text, this.tabControl.Name );
			}
			catch (FormatException)
			{
			}

			PopulateTabControlCombo( );

			// OK is enabled only when at least one TabControl was found; setting SelectedIndex to
			// 0 also raises SelectedIndexChanged, which enables the options group.
			if ( this.cmbTabControl.Items.Count > 0 )
			{
				this.cmbTabControl.SelectedIndex = 0;
				this.cmdOK.Enabled = true;
			}
			else
				this.cmdOK.Enabled = false;
		}
		#endregion // Constructor

		#region ITabControlConvertTabControlDesignerInfo Members

		/// <summary>
		/// Returns the injected strategy when one was given, otherwise this dialog.
		/// </summary>
		private ITabControlConvertTabControlDesignerInfo DesignerInfo
		{
			get
			{
				return null != designerInfo ? designerInfo : this;
			}
		}

		object[] ITabControlConvertTabControlDesignerInfo.GetTabControlList( UltraTabControl tabControl )
		{
			// Climbs to the topmost ancestor so TabControls anywhere on the form are listed, not
			// only siblings; the target must have a parent, since root.Parent is read straight
			// away.
			System.Windows.Forms.Control root = tabControl.Parent;

			while ( null != root.Parent )
				root = root.Parent;

			System.Collections.Generic.List<object> list = new System.Collections.Generic.List<object>();

			// Depth-first walk that also finds TabControls nested inside other containers or
			// inside another TabControl's pages.
			PopulateTabControlComboHelper( root, list );

			return list.ToArray( );
		}

		/// <summary>
		/// Supplies no display text, so each ControlSurrogate is built with null as its text.
		/// </summary>
		string ITabControlConvertTabControlDesignerInfo.GetControlToString( object control )
		{
			return null;
		}

		/// <summary>
		/// The returned object may be null; CommitTransaction and CancelTransaction both accept
		/// null.
		/// </summary>
		object ITabControlConvertTabControlDesignerInfo.CreateTransaction( string description )
		{
			return this.tabControl.CreateTransaction( description );
		}

		void ITabControlConvertTabControlDesignerInfo.CommitTransaction( object transaction )
		{
			// A non-null transaction must be a DesignerTransaction, because the `as` cast is
			// dereferenced directly.
			if ( null != transaction )
				( transaction as System.ComponentModel.Design.DesignerTransaction ).Commit( );
		}

		void ITabControlConvertTabControlDesignerInfo.CancelTransaction( object transaction )
		{
			if ( null != transaction )
				( transaction as System.ComponentModel.Design.DesignerTransaction ).Cancel( );
		}

		/// <summary>
		/// ultra must be an UltraTabControl with a non-null Site and inbox a TabControl, since both
		/// casts and the Site are used without checks.
		/// </summary>
		void ITabControlConvertTabControlDesignerInfo.ConvertTabControl( System.ComponentModel.IComponent ultra, System.ComponentModel.IComponent inbox, bool deleteInbox, bool setKeyValues, bool reparentChildControls )
		{
			UltraTabControl tabControl = ultra as UltraTabControl;
			System.Windows.Forms.TabControl inboxTabControl = inbox as System.Windows.Forms.TabControl;

			// notify our site that we are changing, designer will create undo record and
			// then mark us dirty for serialization
			IComponentChangeService ccs = null;
			ISite site = tabControl.Site;
			ccs = site.GetService( typeof( IComponentChangeService ) ) as IComponentChangeService;

			// Changing notifications are raised up front for both controls so the designer
			// records undo before anything is changed; Changed is raised once the changes are made.
			if ( null != ccs )
			{
				ccs.OnComponentChanging( tabControl, null );

				ccs.OnComponentChanging( inboxTabControl, null );
			}

			// Snapshot of the tabs that existed before conversion, so ConvertTabPage matches pages
			// only against these and not against tabs it creates for earlier pages; with existing
			// key "General" and pages "General" and "Advanced", the first reuses the tab and the
			// second adds one.
			UltraTab[] existingTabs = new UltraTab[ tabControl.Tabs.Count ];
			tabControl.Tabs.CopyTo( existingTabs, 0 );

			tabControl.ConvertingInboxTab = true;

			// sync the properties
			tabControl.Size = inboxTabControl.Size;

			tabControl.ImageList = inboxTabControl.ImageList;
			tabControl.Enabled = inboxTabControl.Enabled;
			tabControl.Visible = inboxTabControl.Visible;

			tabControl.UseHotTracking = inboxTabControl.HotTrack ? DefaultableBoolean.True : DefaultableBoolean.False;

			// Dock and Anchor are copied only when the old control will be replaced, and they are
			// copied again after reparenting below.
			if ( true == deleteInbox )
			{
				tabControl.Dock = inboxTabControl.Dock;
				tabControl.Anchor = inboxTabControl.Anchor;
			}

			// get the tag
			if ( null != inboxTabControl.Tag && null == tabControl.Tag )
				tabControl.Tag = inboxTabControl.Tag;

			//
			// The Style needs to be set before re-parenting the child controls
			// on the inbox TabPages to the UltraTab TabPage.
			//
			switch ( inboxTabControl.Appearance )
			{
				case TabAppearance.Normal :
					tabControl.Style = UltraTabControlStyle.PropertyPage;
					break;

				// FlatButtons and Buttons both become state buttons; only FlatButtons also sets a
				// flat button style.
				case TabAppearance.FlatButtons :
					tabControl.Style = UltraTabControlStyle.StateButtons;
					tabControl.TabButtonStyle = UIElementButtonStyle.Flat;
					break;

				case TabAppearance.Buttons :
					tabControl.Style = UltraTabControlStyle.StateButtons;
					break;
			}

			// get the orientation
			switch ( inboxTabControl.Alignment )
			{
				// Each alignment maps to the orientation on the same side, e.g. Left gives
				// LeftTop.
				case TabAlignment.Top :
					tabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft;
					break;

				case TabAlignment.Bottom :
					tabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft;
					break;

				case TabAlignment.Left :
					tabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop;
					break;

				case TabAlignment.Right :
					tabControl.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.RightTop;
					break;
			}

			// set the layout
			switch ( inboxTabControl.SizeMode )
			{
				// Layout comes from SizeMode and Multiline together, e.g. Fixed with Multiline
				// true gives MultiRowFixed and Normal with Multiline false gives
				// SingleRowAutoSize.
				case TabSizeMode.FillToRight :
					if ( true == inboxTabControl.Multiline )
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowSizeToFit;
					else
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit;
					break;

				case TabSizeMode.Fixed :
					if ( true == inboxTabControl.Multiline )
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowFixed;
					else
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowFixed;
					break;

				case TabSizeMode.Normal :
					if ( true == inboxTabControl.Multiline )
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.MultiRowAutoSize;
					else
						tabControl.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowAutoSize;
					break;
			}

			// The page size is taken from the first page only; with no pages, TabPageSize and the
			// tabs are left as they were.
			if ( inboxTabControl.TabPages.Count > 0 )
			{
				// set the size of the tab page
				tabControl.TabPageSize = inboxTabControl.TabPages[0].Size;

				// convert each tab page
				foreach ( TabPage tabPage in inboxTabControl.TabPages )
				{
					// Each page gets its own changing and changed pair around its conversion so
					// the designer records the child controls leaving it.
					if ( null != ccs )
						ccs.OnComponentChanging( tabPage, null );

					ConvertTabPage( inboxTabControl, tabPage, existingTabs, setKeyValues, reparentChildControls );

					if ( null != ccs )
						ccs.OnComponentChanged( tabPage, null, null, null );
					// When deleting, each page is destroyed right after its contents have been
					// converted.
					if ( true == deleteInbox )
						this.designerHost.DestroyComponent( tabPage );
				}
			}

			if ( null != ccs )
				ccs.OnComponentChanged( inboxTabControl, null, null, null );

			// Now that the UltraTabs have been added to the TabControl replace the old TabControl with the new one
			if ( true == deleteInbox )
			{
				string oldName = inboxTabControl.Name;

				// initialize the location of the tab control
				tabControl.Parent = inboxTabControl.Parent;
				tabControl.Location = inboxTabControl.Location;
				tabControl.Dock = inboxTabControl.Dock;
				tabControl.Anchor = inboxTabControl.Anchor;

				this.designerHost.DestroyComponent( inboxTabControl );
			}

			// The change notice for the UltraTabControl is raised last, after all tabs and
			// reparenting are done.
			if ( null != ccs )
				ccs.OnComponentChanged( tabControl, null, null, null );
		}

		#endregion	// ITabControlConvertTabControlDesignerInfo Members

		#region Dispose
		protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				if ( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion // Dispose

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.cmdCancel = new System.Windows.Forms.Button();
			this.cmdOK = new System.Windows.Forms.Button();
			this.lblTabControl = new System.Windows.Forms.Label();
			this.cmbTabControl = new System.Windows.Forms.ComboBox();
			this.grpOptions = new System.Windows.Forms.GroupBox();
			this.chkSetKeyValues = new System.Windows.Forms.CheckBox();
			this.chkDeleteTabControl = new System.Windows.Forms.CheckBox();
			this.chkReparent = new System.Windows.Forms.CheckBox();
			this.grpOptions.SuspendLayout();
			this.SuspendLayout();
			// 
			// cmdCancel
			// 
			this.cmdCancel.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right ) ) );
			this.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cmdCancel.Location = new System.Drawing.Point( 314, 250 );
			this.cmdCancel.Name = "cmdCancel";
			this.cmdCancel.Size = new System.Drawing.Size( 128, 24 );
			this.cmdCancel.TabIndex = 4;
			this.cmdCancel.Text = "Cancel";
			this.cmdCancel.Click += new System.EventHandler( this.cmdCancel_Click );
			// 
			// cmdOK
			// 
			this.cmdOK.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right ) ) );
			this.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.cmdOK.Location = new System.Drawing.Point( 178, 250 );
			this.cmdOK.Name = "cmdOK";
			this.cmdOK.Size = new System.Drawing.Size( 128, 24 );
			this.cmdOK.TabIndex = 3;
			this.cmdOK.Text = "OK";
			this.cmdOK.Click += new System.EventHandler( this.cmdOK_Click );
			// 
			// lblTabControl
			// 
			this.lblTabControl.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.lblTabControl.Location = new System.Drawing.Point( 8, 8 );
			this.lblTabControl.Name = "lblTabControl";
			this.lblTabControl.Size = new System.Drawing.Size( 434, 24 );
			this.lblTabControl.TabIndex = 0;
			this.lblTabControl.Text = "Select &TabControl to convert:";
			this.lblTabControl.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// cmbTabControl
			// 
			this.cmbTabControl.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.cmbTabControl.Location = new System.Drawing.Point( 24, 40 );
			this.cmbTabControl.Name = "cmbTabControl";
			this.cmbTabControl.Size = new System.Drawing.Size( 418, 21 );
			this.cmbTabControl.TabIndex = 1;
			this.cmbTabControl.SelectedIndexChanged += new System.EventHandler( this.cmbTabControl_SelectedIndexChanged );
			// 
			// grpOptions
			// 
			this.grpOptions.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom )
				| System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.grpOptions.Controls.AddRange( new System.Windows.Forms.Control[] {
																					  this.chkSetKeyValues,
																					  this.chkDeleteTabControl,
																					  this.chkReparent} );
			this.grpOptions.Enabled = false;
			this.grpOptions.Location = new System.Drawing.Point( 16, 80 );
			this.grpOptions.Name = "grpOptions";
			this.grpOptions.Size = new System.Drawing.Size( 426, 152 );
			this.grpOptions.TabIndex = 2;
			this.grpOptions.TabStop = false;
			this.grpOptions.Text = "&Options";
			// 
			// chkSetKeyValues
			// 
			this.chkSetKeyValues.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.chkSetKeyValues.Checked = true;
			this.chkSetKeyValues.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkSetKeyValues.Location = new System.Drawing.Point( 24, 32 );
			this.chkSetKeyValues.Name = "chkSetKeyValues";
			this.chkSetKeyValues.Size = new System.Drawing.Size( 392, 24 );
			this.chkSetKeyValues.TabIndex = 3;
			this.chkSetKeyValues.Text = "Set UltraTab '&Key' properties to TabPage 'Text' properties";
			// 
			// chkDeleteTabControl
			// 
			this.chkDeleteTabControl.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.chkDeleteTabControl.Checked = true;
			this.chkDeleteTabControl.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkDeleteTabControl.Location = new System.Drawing.Point( 24, 100 );
			this.chkDeleteTabControl.Name = "chkDeleteTabControl";
			this.chkDeleteTabControl.Size = new System.Drawing.Size( 392, 24 );
			this.chkDeleteTabControl.TabIndex = 1;
			this.chkDeleteTabControl.Text = "&Delete TabControl after conversion is completed.";
			// 
			// chkReparent
			// 
			this.chkReparent.Anchor = ( (System.Windows.Forms.AnchorStyles)( ( ( System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left )
				| System.Windows.Forms.AnchorStyles.Right ) ) );
			this.chkReparent.Checked = true;
			this.chkReparent.CheckState = System.Windows.Forms.CheckState.Checked;
			this.chkReparent.Location = new System.Drawing.Point( 24, 66 );
			this.chkReparent.Name = "chkReparent";
			this.chkReparent.Size = new System.Drawing.Size( 392, 24 );
			this.chkReparent.TabIndex = 0;
			this.chkReparent.Text = "Re-&parent child controls from each TabPage";
			this.chkReparent.CheckedChanged += new System.EventHandler( this.chkReparent_CheckedChanged );
			// 
			// ConvertTabControlDialog
			// 
			this.AcceptButton = this.cmdOK;
			this.AutoScaleBaseSize = new System.Drawing.Size( 5, 13 );
			this.CancelButton = this.cmdCancel;
			this.ClientSize = new System.Drawing.Size( 458, 288 );
			this.Controls.AddRange( new System.Windows.Forms.Control[] {
																			this.grpOptions,
																			this.cmdCancel,
																			this.cmdOK,
																			this.lblTabControl,
																			this.cmbTabControl} );
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "ConvertTabControlDialog";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Convert Tab Control";
			this.grpOptions.ResumeLayout( false );
			this.ResumeLayout( false );

		}
		#endregion

		#region Methods

		#region Private

		#region PopulateTabControlCombo
		/// <summary>
		/// Wraps each listed control, together with its display text from DesignerInfo, in a
		/// ControlSurrogate; DoConversion later reads the selected surrogate's Control.
		/// </summary>
		private void PopulateTabControlCombo( )
		{
			object [] controls = this.DesignerInfo.GetTabControlList( this.tabControl );
			List<ExcludeSharedControlsDialog.ControlSurrogate> list = new List<ExcludeSharedControlsDialog.ControlSurrogate>( controls.Length );

			for ( int i = 0; i < controls.Length; i++ )
				list.Add( new ExcludeSharedControlsDialog.ControlSurrogate( controls[i], this.DesignerInfo.GetControlToString(controls[i]) ) );

			this.cmbTabControl.Items.AddRange( list.ToArray( ) );
		}
		#endregion	// PopulateTabControlCombo
		#region PopulateTabControlComboHelper
		/// <summary>
		/// Recurses into every child, including the children of controls already added, so nested
		/// TabControls are listed after their container.
		/// </summary>
		private void PopulateTabControlComboHelper( System.Windows.Forms.Control container, List<object> list )
		{
			foreach ( System.Windows.Forms.Control c in container.Controls )
			{
				if ( c is System.Windows.Forms.TabControl )
					list.Add( c );

				PopulateTabControlComboHelper( c, list );
			}
		}
		#endregion	// PopulateTabControlComboHelper
		
		#region DoConversion
		/// <summary>
		/// Does nothing without a selection; if conversion throws, the transaction is cancelled,
		/// the exception is swallowed in design mode and rethrown otherwise; the finally block runs
		/// in every case.
		/// </summary>
		private void DoConversion( )
		{
			ExcludeSharedControlsDialog.ControlSurrogate cs = this.cmbTabControl.SelectedItem as ExcludeSharedControlsDialog.ControlSurrogate;
			if ( null == cs )
				return;

			object transaction = this.DesignerInfo.CreateTransaction( SR.GetString( "ConvertTabControlTransaction" ) );

			// If the selected surrogate holds something other than a TabControl, this is null and
			// is passed on as it is.
			System.Windows.Forms.TabControl inboxTabControl = cs.Control as System.Windows.Forms.TabControl;

			try
			{
				this.DesignerInfo.ConvertTabControl( this.tabControl, inboxTabControl, this.chkDeleteTabControl.Checked,
					this.chkSetKeyValues.Checked, this.chkReparent.Checked );
			}
			catch ( System.Exception )
			{
				this.DesignerInfo.CancelTransaction( transaction );

				// At design time the exception is swallowed.
				// 
				if ( this.tabControl.IsDesignMode )
					return;

				throw;
			}
			finally
			{
				// The flag is cleared even after a failure, and the first tab is selected, or the
				// shared controls page shown when there are no tabs, before the commit.
				tabControl.ConvertingInboxTab = false;

				// select the first tab on the converted ultra so it will resize and all of the child controls
				// will be moved to the tab.
				if ( this.tabControl.Tabs.Count > 0 )
					this.tabControl.SelectedTab = this.tabControl.Tabs[ 0 ];
				else
					this.tabControl.ShowSharedControlsPage( );

				this.DesignerInfo.CommitTransaction( transaction );
			}
		}
		#endregion	// DoConversion

		#region ConvertTabPage
		/// <summary>
		/// For each existing tab, a Key equal to the page text matches; otherwise only tabs with a
		/// null or empty Key compare their Text, and the first match stops the search; e.g. for
		/// page "Setup", a tab with Key "" and Text "Setup" is reused, but a tab with Key "Other"
		/// and Text "Setup" is skipped.
		/// </summary>
		private void ConvertTabPage( System.Windows.Forms.TabControl inboxTabControl, TabPage tabPage, UltraTab [] existingTabs, bool setKeyValues, bool reparentChildControls )
		{
			UltraTab newTab = null;

			for ( int i = 0; i < existingTabs.Length; i++ )
			{
				// First match the key to the text. If the key doesn't match, match the tab text
				// to the page text IF the key is empty.
				if ( existingTabs[ i ].Key == tabPage.Text )
					newTab = existingTabs[ i ];
				else if ( existingTabs[ i ].Key == null || existingTabs[ i ].Key.Length < 1 )
				{
					if ( existingTabs[ i ].Text == tabPage.Text )
						newTab = existingTabs[ i ];
				}

				// if the tab was found break out of the loop
				if ( newTab != null )
					break;
			}

			// if the Ultra tab was not found add a new one
			if ( null == newTab )
			{
				// we will pass the text to the key for the text to map correctly.
				if ( setKeyValues )
					newTab = this.tabControl.Tabs.Add( tabPage.Text );
				else
					newTab = this.tabControl.Tabs.Add( );
				
				newTab.Text = tabPage.Text;
				Size size = newTab.TabPage.Size;
			}
		
			// The following values are copied only where the UltraTab's own value is empty, so
			// settings already on a reused tab are kept.
			if ( tabPage.Text != null && tabPage.Text.Length > 0 && newTab.Text.Length < 1 )
				newTab.Text = tabPage.Text;
		
			if ( tabPage.ToolTipText != null && tabPage.ToolTipText.Length > 0 && newTab.ToolTipText.Length < 1 )
				newTab.ToolTipText = tabPage.ToolTipText;

			if ( null != tabPage.Tag && null == newTab.Tag )
				newTab.Tag = tabPage.Tag;

			// The ImageIndex is copied only when it lies within the old ImageList, which was
			// already assigned to the UltraTabControl, and it is stored as the tab's
			// Appearance.Image.
			if ( null != inboxTabControl.ImageList && tabPage.ImageIndex >= 0 && tabPage.ImageIndex < inboxTabControl.ImageList.Images.Count && null == newTab.Appearance.Image )
				newTab.Appearance.Image = tabPage.ImageIndex;

			if ( null != tabPage.BackgroundImage && null == newTab.Appearance.ImageBackground )
				newTab.Appearance.ImageBackground = tabPage.BackgroundImage;

			// Re-parent the child controls on the page only when requested.
			//
			if ( reparentChildControls )
			{
				// Index 0 is taken each time because setting Parent removes the control from
				// tabPage.Controls; the loop ends once the page is empty.
				while ( tabPage.Controls.Count > 0 )
				{
					tabPage.Controls[0].Parent = newTab.TabPage;
				}
			}
		}
		#endregion	// ConvertTabPage

		#endregion	// Private
		
		#endregion	// Methods

		#region EventHandlers

		#region cmdCancel_Click
		private void cmdCancel_Click( object sender, System.EventArgs e )
		{
			this.DialogResult = DialogResult.Cancel;
			this.Close( );
		}
		#endregion	// cmdCancel_Click

		#region cmdOK_Click
		/// <summary>
		/// DoConversion runs before the dialog closes, and the result is OK even when DoConversion
		/// returned early without a selection.
		/// </summary>
		private void cmdOK_Click( object sender, System.EventArgs e )
		{
			this.DoConversion( );
			this.DialogResult = DialogResult.OK;

			this.Close( );
		}
		#endregion	// cmdOK_Click
		
		#region cmbTabControl_SelectedIndexChanged
		private void cmbTabControl_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The options are enabled only while an item is selected.
			this.grpOptions.Enabled = null != this.cmbTabControl.SelectedItem;
		}
		#endregion	// cmbTabControl_SelectedIndexChanged

		#region chkReparent_CheckedChanged
		/// <summary>
		/// Deleting requires reparenting: clearing Re-parent also clears and disables the delete
		/// option, and checking it again re-enables delete but leaves it unchecked.
		/// </summary>
		private void chkReparent_CheckedChanged(object sender, System.EventArgs e)
		{
			if ( false == this.chkReparent.Checked )
				this.chkDeleteTabControl.Checked = false;

			this.chkDeleteTabControl.Enabled = this.chkReparent.Checked;
		}
		#endregion	// chkReparent_CheckedChanged
		
		#endregion	// EventHandlers
		
		#region Private Variables / Properties
		/// <summary>
		/// Used to destroy the converted pages and the old control when deletion is chosen.
		/// </summary>
		private IDesignerHost designerHost = null;
		private ITabControlConvertTabControlDesignerInfo designerInfo = null;
		#endregion	// Private Variables / Properties
	}
}
