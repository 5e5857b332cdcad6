/*
 * Lets the user pick a popup menu from the main menu bar, or a visible toolbar or one of its
 * nested popup menus, and then add, delete, reorder, reset or modify the tools it holds. On load,
 * LoadMenubarCombo and LoadToolbarCombo walk the manager's toolbars and fill two combos with
 * ToolsHolder items, using the recursive ProcessTools and a shared StackEx that holds the caption
 * path of the current descent. Which combo is Enabled decides the current mode, and every other
 * method reads that flag. LoadToolsList fills the owner-drawn lstTools with ToolWrapper rows, some
 * of them flagged as separators. The button handlers change the tools collection or the
 * CustomizedIsFirstInGroup flags, reload the list, restore the selection and let
 * SetButtonsEnabledStatus recompute the buttons. Modify Selection hands the tool to the owning
 * CustomizeDialog's context menu and reloads the list when that menu reports back.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.AppStyling.Runtime;
using Infragistics.Win.AppStyling;
using Infragistics.Win.IGControls;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraMessageBox;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinToolbars;
using Infragistics.Win.UltraWinToolbars.Design;

namespace Infragistics.Win.UltraWinToolbars
{            
    /// <summary>
	/// Summary description for CustomizeDialogRearrangeCommands.
	/// </summary>
	public class CustomizeDialogRearrangeCommands : AppStyledDialogBase, IOwnedForm
	{                
        #region Private Classes

        /// <summary>
        /// Combo item pairing a toolbar or popup menu with the caption path leading to it. Callers
        /// read the item's DataValue back as this type to find which tools collection to show or
        /// edit.
        /// </summary>
        private class ToolsHolder
        {
            #region Private Vars

            /// <summary>
            /// Holds either a toolbar or a popup menu tool. The two casting properties below tell
            /// which one it is.
            /// </summary>
            private object   toolsHolder;
            /// <summary>
            /// Captions ordered root first, as produced by StackEx.ToStringArray.
            /// </summary>
            private string[] toolsHolderPath;

            #endregion Private Vars

            #region Constructor

            /// <summary>
            /// The path array is a fresh snapshot of the stack, so later pushes and pops during the
            /// walk do not change it.
            /// </summary>
            internal ToolsHolder( object toolsHolder, string[] toolsHolderPath )
			{
                this.toolsHolder     = toolsHolder;
                this.toolsHolderPath = toolsHolderPath;
			}

            #endregion Constructor

            #region ToString Override

            /// <summary>
            /// Joins the captions with " | ", so the path {"Standard", "Zoom"} gives "Standard |
            /// Zoom". The 200-character capacity is only an initial buffer size and does not cap
            /// the length.
            /// </summary>
            public override string ToString()
            {
                System.Text.StringBuilder sb = new System.Text.StringBuilder( 200 );

                foreach ( string path in toolsHolderPath )
                {
                    // The separator is placed only between captions, never before the first one.
                    if ( sb.Length > 0 )
                        sb.Append( " | " );
                    sb.Append( path );
                }

                return sb.ToString();
            }

            #endregion ToString Override

            #region Internal Properties

            /// <summary>
            /// The as-cast yields null when the held object is a popup menu rather than a toolbar.
            /// </summary>
            internal IUltraToolbarDesignerInfo Toolbar
            {
                get
                {
                    return this.toolsHolder as IUltraToolbarDesignerInfo;
                }
            }

            /// <summary>
            /// The as-cast yields null when the held object is a toolbar. Callers test this
            /// property before Toolbar, so a popup menu wins if both casts succeed.
            /// </summary>
            internal IPopupMenuToolDesignerInfo PopupMenuTool
            {
                get
                {
                    return this.toolsHolder as IPopupMenuToolDesignerInfo;
                }
            }

            #endregion Internal Properties
        }

        /// <summary>
        /// Stack of the toolbars and popup menus on the current descent path. The combo loaders
        /// push on entry and pop on exit so that each holder can capture its full caption path.
        /// </summary>
        private class StackEx : Stack
        {
            #region Contstructor

            internal StackEx()
            {
            }

            #endregion Contstructor

            #region ToStringArray

            /// <summary>
            /// A Stack enumerates from the most recently pushed item down to the first one.
            /// Reversing the array therefore puts the root first. Example: pushing toolbar "Main"
            /// and then menu "&amp;File" enumerates as "File", "Main" and returns {"Main", "File"}.
            /// Objects of any other type are skipped, and every "&amp;" is removed from captions.
            /// </summary>
            internal string[] ToStringArray()
            {
                // The initial capacity of 5 is only a sizing hint.
                List<string> names = new List<string>( 5 );

                IEnumerator enumerator = this.GetEnumerator();
                while ( enumerator.MoveNext() )
                {
                    if ( enumerator.Current is IUltraToolbarDesignerInfo )
                        names.Add( ((IUltraToolbarDesignerInfo)enumerator.Current).Text.Replace( @"&", "" ) );
                    else if ( enumerator.Current is IPopupMenuToolDesignerInfo )
                        names.Add( ((IPopupMenuToolDesignerInfo)enumerator.Current).CustomizerCaptionResolved.Replace( @"&", "" ) );
                }

                // Can't sort since we want the order to preserved based on the hierarchical
                // level, with the parent being the first element and elements lower within
                // the heirarchy being appended to the end.
                //
                names.TrimExcess();
                // ToArray copies the list, so reversing the array leaves no link to the stack.
                string[] array = names.ToArray();
                // Reverses into root-to-leaf order, which the existing note explains must not be
                // replaced by a sort.
                Array.Reverse( array );
                return array;
            }

            #endregion ToStringArray
        }
        #endregion // Private Classes

		#region Private Members
		
		/// <summary>
		/// Designer-created controls. Their literal texts are replaced by localized strings in
		/// InitializeDialogStrings.
		/// </summary>
		private UltraLabel    lblChoose;
		private IGRadioButton opMenuBar;
		private IGRadioButton opToolbar;
		private UltraButton   cmdReset;
		private UltraButton   cmdAdd;
		private UltraButton   cmdDelete;
		private UltraButton   cmdMoveUp;
		private UltraButton   cmdMoveDown;
		private UltraButton   cmdClose;
        private System.ComponentModel.IContainer components;
		/// <summary>
		/// Lists only popup menus found under main menu bar toolbars. It is enabled while the menu
		/// bar radio button is selected, and its Enabled flag is how the other methods recognize
		/// menu bar mode.
		/// </summary>
		private UltraComboEditor coMenubar;
		/// <summary>
		/// Lists the visible toolbars and the popup menus under the toolbars that are not main menu
		/// bars. It starts disabled, and only this combo or coMenubar is enabled at a time.
		/// </summary>
		private UltraComboEditor coToolbar;
		/// <summary>
		/// Owner-drawn list whose items are ToolWrapper objects. A separator row carries the same
		/// Tool reference as the tool row that follows it.
		/// </summary>
		private ListBox lstTools;
		private UltraButton cmdModifySelection;
		private UltraLabel lblCommands;
        private Infragistics.Win.AppStyling.Runtime.InboxControlStyler inboxControlStyler1;
        private Infragistics.Win.Misc.UltraGroupBox backgroundPanel;

        // structures
        private IUltraToolbarsManagerDesignerInfo toolbarsManager;
        /// <summary>
        /// Owning customize dialog. It displays the tool context menu for Modify Selection and
        /// raises the events this form hooks.
        /// </summary>
        private CustomizeDialog customizeDialog;
        /// <summary>
        /// Ensures the context menu handlers are attached only once and are detached in OnClosed
        /// only if they were attached.
        /// </summary>
        private bool hookedCustomizeDialogContextMenuClosedOrClickedEvent;
        /// <summary>
        /// Tool that was selected when Modify Selection was clicked. It is used to reselect that
        /// tool after the list reloads.
        /// </summary>
        private IToolBaseDesignerInfo   modifySelectionTool;
        
        // used to track button enabled status update behavior
        private bool buttonEnabledStateSuspended = false;
        
        #endregion Private Members

		#region Constructor
       
		/// <summary>
		/// Constructor
		/// </summary>
        public CustomizeDialogRearrangeCommands( UltraToolbarsManager toolbarsManager, CustomizeDialog customizeDialog )
            : this( (IUltraToolbarsManagerDesignerInfo)toolbarsManager, customizeDialog )
        {
        }

		/// <summary>
		/// Constructor
		/// </summary>
        internal CustomizeDialogRearrangeCommands( IUltraToolbarsManagerDesignerInfo toolbarsManager, CustomizeDialog customizeDialog )
		{
			// Must run first, because InitializeDialogStrings and the window settings below
			// overwrite values that InitializeComponent sets.
			this.InitializeComponent();
            this.toolbarsManager = toolbarsManager;
            this.customizeDialog = customizeDialog;
            // Replaces the designer's literal captions with localized text and derives the
            // accessible names from that text.
            this.InitializeDialogStrings();

            // Cannot maximize in design environment if that was enabled.
            //
            this.MaximizeBox = true;
            this.MinimizeBox = true;
            // Turns ControlBox back on after InitializeComponent cleared it. The net result is a
            // fixed-border dialog with a control box but with no maximize or minimize buttons.
            this.ControlBox = true;
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
		}
        #endregion Constructor

        #region Public Methods, Properties & Event handlers

        #region Dispose

        /// <summary>
        /// Disposes of the object.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // components owns the InboxControlStyler, which was constructed with this container,
            // so disposing the container releases it.
            if ( disposing )
            {
                if (this.components != null)
                {
                    this.components.Dispose();
                }
            }
            base.Dispose( disposing );
        }

        #endregion Dispose

		#region OnClosed

        /// <summary>
        /// Called when the form has been closed.
        /// </summary>
        protected override void OnClosed( EventArgs e )
        {
            base.OnClosed( e );

            // Removes the handlers added by cmdModifySelection_Click. Otherwise the
            // CustomizeDialog's events would keep referencing and calling this closed form. The
            // flag is cleared so a second close does not try to detach again.
            if ( this.hookedCustomizeDialogContextMenuClosedOrClickedEvent )
            {
                this.customizeDialog.OnToolContextMenuClosed -= new System.EventHandler( this.OnToolContextMenuClosedOrClicked );
                this.customizeDialog.OnToolContextMenuClicked -= new System.EventHandler( this.OnToolContextMenuClosedOrClicked );
                this.hookedCustomizeDialogContextMenuClosedOrClickedEvent = false;
            }
        }

        #endregion // OnClosed

        #region OnLoad

        /// <summary>
        /// Called when the form is loaded.
        /// </summary>
        protected override void OnLoad( EventArgs e )
        {
            // The styler is configured before base.OnLoad raises Load, whose handler fills the
            // combos and the list. The content is therefore built with the final styling settings.
            inboxControlStyler1.ApplyAppStyling = (this.UseAppStyling) ? Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.Always : Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.IfAttached;
            inboxControlStyler1.DefaultStyleSetName = this.StyleSetName;
            inboxControlStyler1.DefaultStyleLibraryName = this.StyleLibraryName;
            
            base.OnLoad( e );

            // Runs after the controls have been loaded, so the child controls pick up this
            // dialog's style library, style set and app-styling choice.
            StyleUtilities.SynchronizeComponentRoleSettingsOnChildren( this, this.UseAppStyling, this.StyleSetName, true, this.StyleLibraryName );
        }

        #endregion // OnLoad

        #endregion Public Methods, Properties & Event handlers

        #region Private Methods

        #region InitializeComponent

        /// <summary>
        /// Initialize form's components
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance10 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomizeDialogRearrangeCommands));
            this.lblChoose = new Infragistics.Win.Misc.UltraLabel();
            this.opMenuBar = new Infragistics.Win.IGControls.IGRadioButton();
            this.opToolbar = new Infragistics.Win.IGControls.IGRadioButton();
            this.coMenubar = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.coToolbar = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.lblCommands = new Infragistics.Win.Misc.UltraLabel();
            this.lstTools = new System.Windows.Forms.ListBox();
            this.cmdReset = new Infragistics.Win.Misc.UltraButton();
            this.cmdAdd = new Infragistics.Win.Misc.UltraButton();
            this.cmdDelete = new Infragistics.Win.Misc.UltraButton();
            this.cmdMoveUp = new Infragistics.Win.Misc.UltraButton();
            this.cmdMoveDown = new Infragistics.Win.Misc.UltraButton();
            this.cmdClose = new Infragistics.Win.Misc.UltraButton();
            this.cmdModifySelection = new Infragistics.Win.Misc.UltraButton();
            this.inboxControlStyler1 = new Infragistics.Win.AppStyling.Runtime.InboxControlStyler(this.components);
            this.backgroundPanel = new Infragistics.Win.Misc.UltraGroupBox();
            ((System.ComponentModel.ISupportInitialize)(this.coMenubar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.coToolbar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.inboxControlStyler1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.backgroundPanel)).BeginInit();
            this.backgroundPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblChoose
            // 
            appearance10.BackColor = System.Drawing.Color.Transparent;
            this.lblChoose.Appearance = appearance10;
            this.lblChoose.Location = new System.Drawing.Point(8, 8);
            this.lblChoose.Name = "lblChoose";
            this.lblChoose.Size = new System.Drawing.Size(304, 16);
            this.lblChoose.TabIndex = 0;
            this.lblChoose.Text = "Choose a menu or toolbar to rearrange:";
            // 
            // opMenuBar
            // 
            this.opMenuBar.BackColor = System.Drawing.Color.Transparent;
            this.opMenuBar.Checked = true;
            this.opMenuBar.Location = new System.Drawing.Point(12, 29);
            this.opMenuBar.Name = "opMenuBar";
            this.opMenuBar.Size = new System.Drawing.Size(112, 16);
            this.inboxControlStyler1.SetStyleSettings(this.opMenuBar, new Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default));
            this.opMenuBar.TabIndex = 1;
            this.opMenuBar.TabStop = true;
            this.opMenuBar.Text = "Menu &Bar:";
            this.opMenuBar.UseVisualStyleBackColor = false;
            this.opMenuBar.CheckedChanged += new System.EventHandler(this.opMenuBar_CheckedChanged);
            // 
            // opToolbar
            // 
            this.opToolbar.BackColor = System.Drawing.Color.Transparent;
            this.opToolbar.Location = new System.Drawing.Point(12, 53);
            this.opToolbar.Name = "opToolbar";
            this.opToolbar.Size = new System.Drawing.Size(112, 16);
            this.inboxControlStyler1.SetStyleSettings(this.opToolbar, new Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default));
            this.opToolbar.TabIndex = 3;
            this.opToolbar.Text = "&Toolbar:";
            this.opToolbar.UseVisualStyleBackColor = false;
            this.opToolbar.CheckedChanged += new System.EventHandler(this.opToolbar_CheckedChanged);
            // 
            // coMenubar
            // 
            this.coMenubar.DropDownResizeHandleStyle = Infragistics.Win.DropDownResizeHandleStyle.StandardResizable;
            this.coMenubar.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.coMenubar.Location = new System.Drawing.Point(130, 25);
            this.coMenubar.Name = "coMenubar";
            this.coMenubar.Size = new System.Drawing.Size(242, 22);
            this.coMenubar.TabIndex = 2;
            this.coMenubar.SelectionChanged += new System.EventHandler(this.coMenubar_SelectionChanged);
            // 
            // coToolbar
            // 
            this.coToolbar.DropDownResizeHandleStyle = Infragistics.Win.DropDownResizeHandleStyle.StandardResizable;
            this.coToolbar.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList;
            this.coToolbar.Enabled = false;
            this.coToolbar.Location = new System.Drawing.Point(130, 48);
            this.coToolbar.Name = "coToolbar";
            this.coToolbar.Size = new System.Drawing.Size(242, 22);
            this.coToolbar.TabIndex = 4;
            this.coToolbar.SelectionChanged += new System.EventHandler(this.coToolbar_SelectionChanged);
            // 
            // lblCommands
            // 
            appearance1.BackColor = System.Drawing.Color.Transparent;
            this.lblCommands.Appearance = appearance1;
            this.lblCommands.Location = new System.Drawing.Point(8, 80);
            this.lblCommands.Name = "lblCommands";
            this.lblCommands.Size = new System.Drawing.Size(66, 16);
            this.lblCommands.TabIndex = 5;
            this.lblCommands.Text = "&Commands:";
            // 
            // lstTools
            // 
            this.lstTools.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable;
            this.lstTools.IntegralHeight = false;
            this.lstTools.Location = new System.Drawing.Point(13, 102);
            this.lstTools.Name = "lstTools";
            this.lstTools.Size = new System.Drawing.Size(211, 255);
            this.inboxControlStyler1.SetStyleSettings(this.lstTools, new Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default));
            this.lstTools.TabIndex = 6;
            this.lstTools.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.lstTools_DrawItem);
            this.lstTools.MeasureItem += new System.Windows.Forms.MeasureItemEventHandler(this.lstTools_MeasureItem);
            this.lstTools.SelectedIndexChanged += new System.EventHandler(this.lstTools_SelectedIndexChanged);
            // 
            // cmdReset
            // 
            this.cmdReset.Location = new System.Drawing.Point(12, 363);
            this.cmdReset.Name = "cmdReset";
            this.cmdReset.Size = new System.Drawing.Size(75, 23);
            this.cmdReset.TabIndex = 12;
            this.cmdReset.Text = "&Reset...";
            this.cmdReset.Click += new System.EventHandler(this.cmdReset_Click);
            // 
            // cmdAdd
            // 
            this.cmdAdd.Location = new System.Drawing.Point(260, 104);
            this.cmdAdd.Name = "cmdAdd";
            this.cmdAdd.Size = new System.Drawing.Size(112, 23);
            this.cmdAdd.TabIndex = 7;
            this.cmdAdd.Text = "&Add...";
            this.cmdAdd.Click += new System.EventHandler(this.cmdAdd_Click);
            // 
            // cmdDelete
            // 
            this.cmdDelete.Location = new System.Drawing.Point(260, 136);
            this.cmdDelete.Name = "cmdDelete";
            this.cmdDelete.Size = new System.Drawing.Size(112, 23);
            this.cmdDelete.TabIndex = 8;
            this.cmdDelete.Text = "&Delete";
            this.cmdDelete.Click += new System.EventHandler(this.cmdDelete_Click);
            // 
            // cmdMoveUp
            // 
            this.cmdMoveUp.Location = new System.Drawing.Point(260, 168);
            this.cmdMoveUp.Name = "cmdMoveUp";
            this.cmdMoveUp.Size = new System.Drawing.Size(112, 23);
            this.cmdMoveUp.TabIndex = 9;
            this.cmdMoveUp.Text = "Move &Up";
            this.cmdMoveUp.Click += new System.EventHandler(this.cmdMoveUp_Click);
            // 
            // cmdMoveDown
            // 
            this.cmdMoveDown.Location = new System.Drawing.Point(260, 200);
            this.cmdMoveDown.Name = "cmdMoveDown";
            this.cmdMoveDown.Size = new System.Drawing.Size(112, 23);
            this.cmdMoveDown.TabIndex = 10;
            this.cmdMoveDown.Text = "Move Dow&n";
            this.cmdMoveDown.Click += new System.EventHandler(this.cmdMoveDown_Click);
            // 
            // cmdClose
            // 
            this.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.cmdClose.Location = new System.Drawing.Point(297, 363);
            this.cmdClose.Name = "cmdClose";
            this.cmdClose.Size = new System.Drawing.Size(75, 23);
            this.cmdClose.TabIndex = 13;
            this.cmdClose.Text = "Close";
            this.cmdClose.Click += new System.EventHandler(this.cmdClose_Click);
            // 
            // cmdModifySelection
            // 
            this.cmdModifySelection.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            appearance3.Image = ((object)(resources.GetObject("appearance3.Image")));
            appearance3.ImageHAlign = Infragistics.Win.HAlign.Right;
            appearance3.ImageVAlign = Infragistics.Win.VAlign.Middle;
            appearance3.TextHAlignAsString = "Left";
            appearance3.TextVAlignAsString = "Bottom";
            this.cmdModifySelection.Appearance = appearance3;
            this.cmdModifySelection.Enabled = false;
            this.cmdModifySelection.Location = new System.Drawing.Point(260, 229);
            this.cmdModifySelection.Name = "cmdModifySelection";
            this.cmdModifySelection.Size = new System.Drawing.Size(112, 23);
            this.cmdModifySelection.TabIndex = 11;
            this.cmdModifySelection.Text = "Modify Selection";
            this.cmdModifySelection.Click += new System.EventHandler(this.cmdModifySelection_Click);
            // 
            // inboxControlStyler1
            // 
            this.inboxControlStyler1.ApplyAppStyling = Infragistics.Win.AppStyling.Runtime.ApplyAppStyling.IfAttached;
            // 
            // backgroundPanel
            // 
            this.backgroundPanel.BorderStyle = Infragistics.Win.Misc.GroupBoxBorderStyle.Etched;
            this.backgroundPanel.Controls.Add(this.cmdModifySelection);
            this.backgroundPanel.Controls.Add(this.lblChoose);
            this.backgroundPanel.Controls.Add(this.cmdMoveDown);
            this.backgroundPanel.Controls.Add(this.cmdMoveUp);
            this.backgroundPanel.Controls.Add(this.cmdDelete);
            this.backgroundPanel.Controls.Add(this.cmdAdd);
            this.backgroundPanel.Controls.Add(this.cmdReset);
            this.backgroundPanel.Controls.Add(this.opMenuBar);
            this.backgroundPanel.Controls.Add(this.lstTools);
            this.backgroundPanel.Controls.Add(this.opToolbar);
            this.backgroundPanel.Controls.Add(this.cmdClose);
            this.backgroundPanel.Controls.Add(this.lblCommands);
            this.backgroundPanel.Controls.Add(this.coMenubar);
            this.backgroundPanel.Controls.Add(this.coToolbar);
            this.backgroundPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.backgroundPanel.Location = new System.Drawing.Point(0, 0);
            this.backgroundPanel.Name = "backgroundPanel";
            this.backgroundPanel.Size = new System.Drawing.Size(384, 398);
            this.backgroundPanel.TabIndex = 0;
            // 
            // CustomizeDialogRearrangeCommands
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
            this.CancelButton = this.cmdClose;
            this.ClientSize = new System.Drawing.Size(384, 398);
            this.ControlBox = false;
            this.Controls.Add(this.backgroundPanel);
            this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "CustomizeDialogRearrangeCommands";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.inboxControlStyler1.SetStyleSettings(this, new Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default));
            this.Text = "Rearrange Commands";
            this.Load += new System.EventHandler(this.CustomizeDialogRearrangeCommands_Load);
            ((System.ComponentModel.ISupportInitialize)(this.coMenubar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.coToolbar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.inboxControlStyler1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.backgroundPanel)).EndInit();
            this.backgroundPanel.ResumeLayout(false);
            this.backgroundPanel.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion InitializeComponent

        #region InitializeDialogStrings

        /// <summary>
        /// Called once from the constructor, after InitializeComponent. Each caption comes from SR
        /// through a fixed resource key.
        /// </summary>
        private void InitializeDialogStrings()
        {
            // The form title is set first, because AccessibleName below copies it.
            this.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Title" );
			this.lblChoose.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Choose" );
            this.opMenuBar.Text =  SR.GetString( "CustomizeDlgRearrangeCommands_MenuBar" );
            this.opToolbar.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Toolbar" );
			this.lblCommands.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Commands" );
            this.cmdAdd.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Add" );
			this.cmdDelete.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Delete" );
            this.cmdMoveUp.Text = SR.GetString( "CustomizeDlgRearrangeCommands_MoveUp" );
            this.cmdMoveDown.Text  = SR.GetString( "CustomizeDlgRearrangeCommands_MoveDown" );
            this.cmdModifySelection.Text = SR.GetString( "CustomizeDlgRearrangeCommands_ModifySelection" );
			this.cmdReset.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Reset" );
            this.cmdClose.Text = SR.GetString( "CustomizeDlgRearrangeCommands_Close" );

            // Accessibility
            this.AccessibleName = this.Text;
            this.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Title_AccessibleDescription" );
            // Accessible names copy the already localized Text values, so they must come after the
            // Text assignments above.
            this.opMenuBar.AccessibleName = this.opMenuBar.Text;
            this.opMenuBar.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_MenuBar_AccessibleDescription" );
            // The combos have no label of their own, so they reuse the matching radio button's
            // name and description.
            this.coMenubar.AccessibleName = this.opMenuBar.Text;
            this.coMenubar.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_MenuBar_AccessibleDescription" );
            this.opToolbar.AccessibleName = this.opToolbar.Text;
            this.opToolbar.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Toolbar_AccessibleDescription" );
            this.coToolbar.AccessibleName = this.opToolbar.Text;
            this.coToolbar.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Toolbar_AccessibleDescription" );
			// The label gets only a name, with no description.
			this.lblCommands.AccessibleName = this.lblCommands.Text; 
            this.cmdAdd.AccessibleName = this.cmdAdd.Text;
            this.cmdAdd.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Add_AccessibleDescription" );
            this.cmdDelete.AccessibleName = this.cmdDelete.Text;
            this.cmdDelete.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Delete_AccessibleDescription" );
            this.cmdMoveUp.AccessibleName = this.cmdMoveUp.Text;
            this.cmdMoveUp.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_MoveUp_AccessibleDescription" );
            this.cmdMoveDown.AccessibleName = this.cmdMoveDown.Text;
            this.cmdMoveDown.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_MoveDown_AccessibleDescription" );
            this.cmdModifySelection.AccessibleName = this.cmdModifySelection.Text;
            this.cmdModifySelection.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_ModifySelection_AccessibleDescription" );
			this.cmdReset.AccessibleName = this.cmdReset.Text;
            this.cmdReset.AccessibleDescription = SR.GetString( "CustomizeDlgRearrangeCommands_Reset_AccessibleDescription" );
            this.cmdClose.AccessibleName = this.cmdClose.Text;
        }

        #endregion InitializeDialogStrings

        #region LoadMenubarCombo

        /// <summary>
        /// Unlike LoadToolbarCombo, this does not push the menu bar onto the stack or add it as an
        /// item. Only the popup menus found inside it appear, with paths that start at the
        /// top-level menu. For example, a File menu with a Recent submenu gives "File" and "File |
        /// Recent". Toolbars are not filtered by VisibleResolved here.
        /// </summary>
        private void LoadMenubarCombo()
        {
            // The stack starts empty, and ProcessTools leaves it empty again because every push is
            // matched by a pop.
            StackEx stackRoot = new StackEx();

            foreach ( IUltraToolbarDesignerInfo toolbar in this.toolbarsManager.Toolbars )
            {
                if ( toolbar.IsMainMenuBar )
                {
                    // Tree 'root'
                    this.ProcessTools( toolbar.Tools, stackRoot, this.coMenubar );
                }
            }

            // Preselects the first entry, so that a current holder exists for LoadToolsList and
            // the button logic. An empty combo keeps SelectedIndex at -1.
            if ( this.coMenubar.Items.Count > 0 )
                this.coMenubar.SelectedIndex = 0;
        }

        #endregion LoadMenubarCombo

        #region LoadToolbarCombo

        /// <summary>
        /// Each visible toolbar is pushed, listed under its own name and then popped, so its path
        /// never leaks into the next toolbar's entries. For example, toolbar "Standard" with popup
        /// "Zoom" gives "Standard" and "Standard | Zoom".
        /// </summary>
        private void LoadToolbarCombo()
        {
            StackEx stackRoot = new StackEx();

            foreach ( IUltraToolbarDesignerInfo toolbar in this.toolbarsManager.Toolbars )
            {
                //Push new root
                if ( toolbar.VisibleResolved )
                {
                    // The toolbar becomes the root of its own path.
                    stackRoot.Push( toolbar );
                    ToolsHolder holder = new ToolsHolder( toolbar, stackRoot.ToStringArray() );
                    this.coToolbar.Items.Add( holder );

                    // The main menu bar is listed as a toolbar, but its popup menus are left to
                    // coMenubar, so they do not appear twice.
                    if ( !toolbar.IsMainMenuBar )
                    {
                        // Tree structure 'root'
                        this.ProcessTools( toolbar.Tools, stackRoot, this.coToolbar );
                    }

                    // Restores the empty stack before the next toolbar.
                    stackRoot.Pop();
                }
            }

            // Preselects the first toolbar entry. This has no effect on the list until toolbar
            // mode is enabled.
            if ( this.coToolbar.Items.Count > 0 )
                this.coToolbar.SelectedIndex = 0;
        }

        #endregion // LoadToolbarCombo

        #region LoadToolsList
        
        /// <summary>
        /// Reloads from whichever combo is enabled and has a selection, checking the menu bar
        /// first. If neither applies, nothing is reloaded and the buttons are not refreshed. The
        /// edit handlers call this overload after changing a collection.
        /// </summary>
        private void LoadToolsList( )
        {
            if ( coMenubar.Enabled && this.coMenubar.SelectedIndex > -1 ) 
            {
                // Items[...].DataValue holds the ToolsHolder that was added while the combos were
                // being filled.
                this.LoadToolsList( this.coMenubar.Items[this.coMenubar.SelectedIndex].DataValue as ToolsHolder );
                return;
            }

            if ( coToolbar.Enabled && this.coToolbar.SelectedIndex > -1 ) 
            {
                this.LoadToolsList( this.coToolbar.Items[this.coToolbar.SelectedIndex].DataValue as ToolsHolder );
                return;
            }
        }

        /// <summary>
        /// A null holder skips the reload but still refreshes the buttons.
        /// </summary>
        private void LoadToolsList( ToolsHolder toolsHolder )
        {
            if ( toolsHolder != null ) 
            {
                // BeginUpdate and EndUpdate bracket the clear-and-fill, so the list repaints once
                // instead of once for each added item.
                this.lstTools.BeginUpdate();

                // Clear drops the previous selection, which is why callers back up SelectedIndex
                // before calling this method and restore it afterwards.
                this.lstTools.Items.Clear();

                // All Commands
                CategoryWrapper categoryWrapper = new CategoryWrapper( SR.GetString( "CustomizeCategoryAllCommands" ), 
                                                                       CategoryType.AllCommands );
                // Get the tools(toolbars) and theirs children
                if ( toolsHolder.PopupMenuTool != null ) 
                {
                    // A popup menu holder lists the menu's own tools. DesignerUtilities builds the
                    // ToolWrapper rows, including the separator rows.
                    DesignerUtilities.AddCollectionToolsToList( toolsHolder.PopupMenuTool.Tools, this.lstTools, categoryWrapper, false, true );
                } 
                else if ( toolsHolder.Toolbar != null ) 
                {
                    DesignerUtilities.AddCollectionToolsToList( toolsHolder.Toolbar.Tools, this.lstTools, categoryWrapper, false, true );                    
                }

                // Always resets the selection to the first row. Callers that want a different row
                // must assign SelectedIndex after this call.
                if ( this.lstTools.Items.Count > 0 )
                    this.lstTools.SelectedIndex = 0;

                this.lstTools.EndUpdate();
            }

            // Runs even when the holder is null, so the buttons reflect the new or empty list.
            this.SetButtonsEnabledStatus();
        }

        #endregion LoadToolsList

        #region ProcessTools

        /// <summary>
        /// Depth-first walk that adds one combo item for each popup menu reachable from the given
        /// tools. Other tool types produce no item and are not descended into. currentPath is
        /// shared across the recursion, and each push is paired with a pop, so the stack is
        /// unchanged when the call returns.
        /// </summary>
        private void ProcessTools( IToolsCollectionDesignerInfo tools, StackEx currentPath, UltraComboEditor combo )
        {
            foreach ( IToolBaseDesignerInfo toolBase in tools )
            {
                // Null for every tool that is not a popup menu, and such tools are skipped.
                IPopupMenuToolDesignerInfo menu = toolBase as IPopupMenuToolDesignerInfo;

                // Avoid cycling
                if ( menu != null )
                {
                    // Set when the menu appears among its own owners. Recursing into such a menu
                    // would never end.
                    bool recursiveCycleFound = false;
                    
                    // Climbs the owning-menu chain for as long as the current menu is owned by a
                    // menu. Example: menu A contains an instance of A. For the inner A, the first
                    // step finds an owner whose Key equals A's key, so that instance is skipped
                    // entirely and is not added to the combo.
                    for ( IPopupMenuToolDesignerInfo pMenu = menu; pMenu != null && pMenu.OwnerIsMenuInternal; pMenu = pMenu.OwningMenuInternal )
                    {
                        // Keys are compared, not references, so any instance of the same menu is
                        // caught.
                        if ( pMenu.OwningMenuInternal.Key == toolBase.Key)
                        {
                            recursiveCycleFound = true;
                            break;
                        }
                    }                    

                    // A menu found in its own chain gets no combo item and is not explored.
                    if ( !recursiveCycleFound )
                    {
                        //Push child
                        currentPath.Push( toolBase );
                        // The snapshot includes the menu itself as the last path element.
                        ToolsHolder holder = new ToolsHolder( toolBase, currentPath.ToStringArray() );
                        combo.Items.Add( holder );

                        // Recurses into the submenu's tools with the menu still on the stack, so
                        // descendants show it in their paths.
                        this.ProcessTools( menu.Tools, currentPath, combo );
                        //Pop child
                        currentPath.Pop();
                    }
                }
            }
        }

        #endregion ProcessTools

        #region SetButtonsEnabledStatus

        /// <summary>
        /// Recomputes every button from the combo selection, the list selection and the wrapper
        /// kinds around it. Reloads during the move helpers would call it several times midway, so
        /// the helpers suspend it and call it once at the end.
        /// </summary>
        private void SetButtonsEnabledStatus()
        {
            // Set only by the move helpers while they run.
            if ( this.buttonEnabledStateSuspended )
                return;

            //AddTool button & AddSeparator button
            if ( (coMenubar.Enabled && coMenubar.SelectedIndex < 0) || (coToolbar.Enabled && coToolbar.SelectedIndex < 0) )
                this.cmdAdd.Enabled = false;
            else
                this.cmdAdd.Enabled = true;    
            
            //Remove button
            this.cmdDelete.Enabled = this.cmdModifySelection.Enabled = ( this.lstTools.SelectedIndex > -1 );
            
            //MoveUp button
            if ( this.lstTools.SelectedIndex < 1 )
            {
                //The first element - cannot move up, or no more than two elements
                this.cmdMoveUp.Enabled = false;
            }
            else if ( this.lstTools.SelectedIndex == 1 )
            {             
                //The second element - it will be the first element
                ToolWrapper currentTool = this.CurrentSelectedToolWrapper;
                
                //If the tool is tool and is not the first in group than can move it up
                if ( currentTool != null )
                {
                    // At row 1, a tool that resolves as first in group cannot move up. Only a
                    // plain tool at row 1 may move into row 0.
                    if ( !currentTool.IsSeparator && currentTool.Tool.IsFirstInGroupResolved )
                    {
                        // Row 1 holds a tool that starts a group.
                        this.cmdMoveUp.Enabled = false;
                    }
                    else if ( currentTool.IsSeparator )
                    {
                        //User cannot move top sepatator because first tool must not be first in group
                        this.cmdMoveUp.Enabled = false;
                    }
                    else
                    {
                        //IsFirstInGroup = False
                        this.cmdMoveUp.Enabled = true;
                    }
                }
                else
                {
                    //by default set to false if current tool is null
                    this.cmdMoveUp.Enabled = false;
                }
            }
            else
            {
                //the rest of tols, can move up
                this.cmdMoveUp.Enabled = true;
            }
            
            //MoveDown button
            ToolWrapper currToolWrapper = this.CurrentSelectedToolWrapper;
            
            // An empty list also ends up here, because SelectedIndex -1 equals Count - 1 when
            // Count is 0, so Move Down is disabled.
            if ( this.lstTools.SelectedIndex == this.lstTools.Items.Count - 1 )
            {
                //The last element - cannot move dowm
                this.cmdMoveDown.Enabled = false;
            }
            else if ( this.lstTools.SelectedIndex == this.lstTools.Items.Count - 2 )
            {             
                //The previous to the last element - it will be the last element
                if ( currToolWrapper != null )
                {
                    // At the second to last row, a separator may not move down, while a tool may.
                    if ( currToolWrapper.IsSeparator )
                    {
                        //Cannot move the previous to the last element(separator) down
                        this.cmdMoveDown.Enabled = false;
                    }
                    else
                    {
                        // A tool at the second to last row may swap with the last row.
                        this.cmdMoveDown.Enabled = true;
                    }
                }
                else
                {
                    //By default set to false
                    this.cmdMoveDown.Enabled = false;
                }
            }
            else
            {
                // All other rows may move down.
                this.cmdMoveDown.Enabled = true;
            }
            
            //ModifySelection button
            if ( currToolWrapper != null )
            {
                // Enabled only for non-Separators
                this.cmdModifySelection.Enabled = !currToolWrapper.IsSeparator;
            }
            else
            {
                // Without a selected wrapper there is nothing to modify. This overrides the
                // earlier assignment that was tied to Delete.
                this.cmdModifySelection.Enabled = false;
            }

            //Reset button
            UltraComboEditor selectedEditor =   opMenuBar.Checked ? coMenubar :
                                                opToolbar.Checked ? coToolbar : 
                                                null;
            // The Reset button follows the combo of the checked radio button and needs only that
            // the combo has entries, not a selection.
            ValueListItemsCollection items = selectedEditor != null ? selectedEditor.Items : null;
            // An empty combo, or neither radio button checked, leaves Reset disabled.
            this.cmdReset.Enabled = items != null 
                                    && items.Count > 0;
        }

        #endregion SetButtonsEnabledStatus

        #region CurrentSelectedToolsCollection

        /// <summary>
        /// Resolves the tools collection that the edit handlers change. It uses the enabled combo's
        /// selected holder and prefers a popup menu over a toolbar. It returns null when that combo
        /// has no selection or when neither combo is enabled.
        /// </summary>
        private IToolsCollectionDesignerInfo CurrentSelectedToolsCollection
        {
            get
            {
                ToolsHolder toolsHolder = null;
                
                // If the menu bar combo is enabled but has no selection, the result is null
                // without trying the toolbar combo.
                if ( this.coMenubar.Enabled )
                {
                    if ( this.coMenubar.SelectedIndex < 0 )
                        return null;
                    else
                        toolsHolder = coMenubar.Items[ coMenubar.SelectedIndex ].DataValue as ToolsHolder;
                }
                else if ( this.coToolbar.Enabled )
                {
                    if ( this.coToolbar.SelectedIndex < 0 )
                        return null;
                    else
                        toolsHolder = coToolbar.Items[ coToolbar.SelectedIndex ].DataValue as ToolsHolder;
                }
                else
                    return null;
                
                // A holder that is neither a toolbar nor a popup menu also yields null.
                if ( toolsHolder != null ) 
                {
                    if ( toolsHolder.PopupMenuTool != null ) 
                    {
                        return toolsHolder.PopupMenuTool.Tools;
                    } 
                    else if ( toolsHolder.Toolbar != null ) 
                    {
                        return toolsHolder.Toolbar.Tools;
                    }
                }              

                return null;
            }
            
        }

        #endregion CurrentSelectedToolsCollection

        #region CurrentSelectedTool

        /// <summary>
        /// For a separator row this returns the tool below it, which is the tool whose
        /// first-in-group flag the separator stands for.
        /// </summary>
        private IToolBaseDesignerInfo CurrentSelectedTool
        {
            get
            {
                ToolWrapper toolWrapper = this.CurrentSelectedToolWrapper;

                if ( toolWrapper != null )
                    return toolWrapper.Tool;
                
                return null;
            }
        }

        #endregion CurrentSelectedTool

        #region CurrentSelectedToolWrapper

        /// <summary>
        /// Returns null when nothing is selected or the selected item is not a ToolWrapper.
        /// </summary>
        private ToolWrapper CurrentSelectedToolWrapper
        {
            get
            {
                if ( lstTools.SelectedIndex < 0 )
                    return null;

                return lstTools.Items[ lstTools.SelectedIndex ] as ToolWrapper;                    
            }
        }
        #endregion CurrentSelectedToolWrapper

        #region Event Handlers

        #region CustomizeDialogRearrangeCommands_Load

        /// <summary>
        /// Both combos are filled before the buttons are computed, because the Reset state depends
        /// on how many items the combos hold.
        /// </summary>
        private void CustomizeDialogRearrangeCommands_Load(object sender, System.EventArgs e)
        {
            this.LoadMenubarCombo();
            this.LoadToolbarCombo();
            this.SetButtonsEnabledStatus();
        }

        #endregion CustomizeDialogRearrangeCommands_Load

        #region opMenuBar_CheckedChanged

        /// <summary>
        /// Switches to menu bar mode by flipping the combos' Enabled flags, which every other
        /// method reads. The handler does not inspect Checked.
        /// </summary>
        private void opMenuBar_CheckedChanged(object sender, System.EventArgs e)
        {
        
            //Disable Toolbar combo box - Toolbars are not visualized (spec 10.)
            this.coToolbar.Enabled = false;
            //Enable Menubar combo box
            this.coMenubar.Enabled = true;

            // Calls the selection handler directly to reload the list for the combo's current
            // entry, because enabling the combo does not change its selection.
            this.coMenubar_SelectionChanged( this.coMenubar, EventArgs.Empty );
            
            this.SetButtonsEnabledStatus();
        }

        #endregion opMenuBar_CheckedChanged

        #region opToolbar_CheckedChanged

        /// <summary>
        /// Mirror of the menu bar handler: enables only the toolbar combo, reloads the list for its
        /// current entry and refreshes the buttons.
        /// </summary>
        private void opToolbar_CheckedChanged(object sender, System.EventArgs e)
        {
        
            //Disable the Menubar combo box - to make only Toolbars usable
            this.coMenubar.Enabled = false;
            //Enable Toolbar combo box
            this.coToolbar.Enabled = true;

            // Reloads the list for the toolbar combo's current entry, because enabling the combo
            // does not change its selection.
            this.coToolbar_SelectionChanged( this.coToolbar, EventArgs.Empty );

            this.SetButtonsEnabledStatus();
        }

        #endregion opToolbar_CheckedChanged
        
        #region coMenubar_SelectionChanged

        /// <summary>
        /// Ignores changes while the combo is disabled or has no selection. Otherwise it loads that
        /// holder's tools.
        /// </summary>
        private void coMenubar_SelectionChanged(object sender, System.EventArgs e)
        {
            if ( coMenubar.Enabled && this.coMenubar.SelectedIndex > -1 ) 
            {
                this.LoadToolsList( this.coMenubar.Items[this.coMenubar.SelectedIndex].DataValue as ToolsHolder );
            }
        }

        #endregion coMenubar_SelectionChanged

        #region coToolbar_SelectionChanged

        /// <summary>
        /// Ignores changes while the toolbar combo is disabled or has no selection. Otherwise it
        /// loads that holder's tools.
        /// </summary>
        private void coToolbar_SelectionChanged(object sender, System.EventArgs e)
        {
            if ( coToolbar.Enabled && this.coToolbar.SelectedIndex > -1 ) 
            {
                this.LoadToolsList( this.coToolbar.Items[this.coToolbar.SelectedIndex].DataValue as ToolsHolder );
            }
        }

        #endregion coToolbar_SelectionChanged
        
        #region lstTools_DrawItem

        /// <summary>
        /// The list uses variable owner drawing, so each row is painted by the shared
        /// DesignerUtilities routine, which receives the manager and this form.
        /// </summary>
        private void lstTools_DrawItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
        {
            DesignerUtilities.ProcessDrawItem( this.toolbarsManager, this, sender, e );
        }

        #endregion lstTools_DrawItem

        #region lstTools_MeasureItem

        /// <summary>
        /// Row heights come from the same shared helper, so each measurement matches what the draw
        /// handler paints.
        /// </summary>
        private void lstTools_MeasureItem(object sender, System.Windows.Forms.MeasureItemEventArgs e)
        {
            DesignerUtilities.ProcessMeasureItem( this.toolbarsManager, this, sender, e );
        }

        #endregion lstTools_MeasureItem

        #region cmdClose_Click

        /// <summary>
        /// Closing also triggers OnClosed, which detaches the context menu handlers.
        /// </summary>
        private void cmdClose_Click(object sender, System.EventArgs e)
        {
            this.Close();        
        }

        #endregion cmdClose_Click

        #region lstTools_SelectedIndexChanged

        /// <summary>
        /// Every selection change recomputes the buttons, except while the move helpers have them
        /// suspended.
        /// </summary>
        private void lstTools_SelectedIndexChanged(object sender, System.EventArgs e)
        {
            this.SetButtonsEnabledStatus();
        }

        #endregion lstTools_SelectedIndexChanged

        #region cmdAdd_Click

        /// <summary>
        /// Opens the add-command dialog with this form's styling. After OK, the chosen tool is
        /// inserted into the current collection just before the selected tool.
        /// </summary>
        private void cmdAdd_Click(object sender, System.EventArgs e)
        {
            CustomizeDialogAddCommand dlg = new CustomizeDialogAddCommand( this.toolbarsManager );
            dlg.SetApplicationStylingProperties( this.StyleLibraryName, this.StyleSetName, this.UseAppStyling );
            // Shown modally with this form as owner, so execution waits here until the user closes
            // it.
            dlg.ShowDialog(this);
        
            if ( dlg.DialogResult == DialogResult.OK ) 
            {
                // A cancelled choice, or OK with no tool chosen, inserts nothing.
                if ( dlg.SelectedTool == null )
                    return;
                
                //Insert selected tool or separator
                IToolsCollectionDesignerInfo toolsCollection = this.CurrentSelectedToolsCollection;

                // No current collection means no combo selection, so there is nowhere to insert.
                if ( toolsCollection != null )
                {
                    IToolBaseDesignerInfo selecteTool = this.CurrentSelectedTool;
                    
                    // Uses the collection position, not the list row, because separator rows make
                    // the two differ. With no selection the tool goes to the top. If the selected
                    // tool is not in the collection, the result is -1 and the insert is skipped.
                    int index = selecteTool == null ? 0 : toolsCollection.IndexOf( selecteTool );
                    
                    if ( index > -1 ) 
                    {
                        // Any exception from the insert or the reload is swallowed, leaving the
                        // list as it was last loaded.
                        try 
                        {
                            //Need to preserve the selected indexed
                            int selectedIdxBackup = ( this.lstTools.SelectedIndex >= 0 ) ? this.lstTools.SelectedIndex : 0;
                            
                            // Example: in [New, Open, Save] with no separators and Save selected
                            // at position 2, the new tool lands at 2 and Save moves to 3.
                            // Restoring row 2 then selects the inserted tool.
                            toolsCollection.InternalInsertAt( dlg.SelectedTool, index , false );
                            
                            //Refresh(reload) the tools list because it changed
                            this.LoadToolsList();

                            //Return back the selected index
                            this.lstTools.SelectedIndex = selectedIdxBackup;
                        } 
                        catch ( Exception )
                        {
                        }
                    }
                }
            }
            
            dlg.Dispose();
        }

        #endregion cmdAdd_Click

        #region cmdDelete_Click

        /// <summary>
        /// Deleting a separator row only clears the first-in-group flag of the tool below it.
        /// Deleting a tool row removes the tool from the current collection. Either way the list is
        /// reloaded and a nearby row is selected again.
        /// </summary>
        private void cmdDelete_Click(object sender, System.EventArgs e)
        {
            ToolWrapper grappedTool = this.CurrentSelectedToolWrapper;

            if ( grappedTool == null )
                return;
            
            // For a separator row this is the tool that follows the separator.
            IToolBaseDesignerInfo selectedTool = this.CurrentSelectedTool;

            if ( selectedTool == null )
                return;

            //If the selected tool is a separator then it should be unmarked as the first in group            
            if ( grappedTool.IsSeparator )
            {
                //Reset tool is first in group
                try 
                {
                    //Need to preserve the selected indexed
                    int selectedIdxBackup = this.lstTools.SelectedIndex;

                    // The tool stays in the collection, and only its group break goes away. Its
                    // row moves up into the separator's former row, so restoring the old index
                    // selects that tool.
                    selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                    
                    //Refresh(reload) the tools list because it changed
                    this.LoadToolsList();
                    
                    //Return back the selected index
                    this.lstTools.SelectedIndex = selectedIdxBackup;
                } 
                catch ( Exception )
                {
                }

                // Returns here so that a separator delete never removes the tool itself.
                return;
            }

            //Remove
            IToolsCollectionDesignerInfo selectedToolsCollection = this.CurrentSelectedToolsCollection;
            
            if ( selectedToolsCollection != null )
            {
                
                // The index is kept so the selection can stay at the same place after the row
                // disappears.
                int oldSelIndex = this.lstTools.SelectedIndex;
                // Unlike the separator branch, this removal and reload run without a try/catch.
                selectedToolsCollection.Remove( selectedTool );
                
                //Refresh(reload) the tools list because it changed
                this.LoadToolsList();
                
                //Select the previous index if it is 
                if ( oldSelIndex < this.lstTools.Items.Count )
                    this.lstTools.SelectedIndex = oldSelIndex;
                else
                {
                    // Need to update the index to match the item count.
                    //
                    if ( this.lstTools.Items.Count > 0 )
                        this.lstTools.SelectedIndex = this.lstTools.Items.Count - 1;
                }
            }
        }

        #endregion cmdDelete_Click

        #region cmdMoveUp_Click

        /// <summary>
        /// Brackets the helper in BeginUpdate and EndUpdate inside try/finally. The list then
        /// repaints once even though the helper may reload it, and EndUpdate runs even if the
        /// helper throws.
        /// </summary>
        private void cmdMoveUp_Click(object sender, System.EventArgs e)
        {
            try 
            {
                this.lstTools.BeginUpdate();
                this.cmdMoveUp_ClickHelper();
            } 
            finally
            {
                this.lstTools.EndUpdate();
            }
        }

        /// <summary>
        /// Moves the selected row up by one. A separator moves by shifting the first-in-group flag
        /// to the previous tool. A tool crossing a separator changes group without changing order.
        /// Otherwise the tool swaps places with the previous tool in the collection, and the group
        /// flag is fixed up first where needed.
        /// </summary>
        private void cmdMoveUp_ClickHelper()
        {
            // Saves the previous suspension state instead of assuming it was false, so a nested
            // caller keeps its own suspension.
            bool oldState = this.buttonEnabledStateSuspended;
            this.buttonEnabledStateSuspended = true;
            try
            {
                ToolWrapper currToolWrapper = this.CurrentSelectedToolWrapper;

                if ( currToolWrapper == null )
                    return;

                IToolBaseDesignerInfo selectedTool = currToolWrapper.Tool;

                if ( selectedTool == null )
                {
                    // This should not happen
                    return;    
                }

                IToolsCollectionDesignerInfo selectedToolsCollection = this.CurrentSelectedToolsCollection;
            
                if ( selectedToolsCollection == null )
                {
                    // This should not happen
                    return;
                }

                // Position in the collection. It differs from the list row whenever separator rows
                // sit above the tool.
                int toolsCollIndex = selectedToolsCollection.IndexOf( currToolWrapper.Tool );

                //Move up only separator
                if ( currToolWrapper.IsSeparator )
                {
                    // A separator may move up only if the previous tool is at position 1 or later,
                    // so a group never starts at position 0. Example: [A, B, C] with C first in
                    // group shows A, B, Sep, C. Moving up makes B first in group instead, giving
                    // A, Sep, B, C, and the selection moves from row 2 to row 1.
                    if ( toolsCollIndex > 1 )
                    {
                        try 
                        {
                            //Need to preserve the selected indexed
                            int selectedIdxBackup = this.lstTools.SelectedIndex;

                            //The ordering should remain - Unmark the separator and mark the tool as the first in group
                            selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                            // The tool before the separator's tool now starts the group, and the
                            // order of the tools is unchanged.
                            selectedToolsCollection[toolsCollIndex - 1].CustomizedIsFirstInGroup = DefaultableBoolean.True;

                            //Refresh(reload) the tools list because it changed
                            this.LoadToolsList();
                    
                            //Return back the selected index
                            this.lstTools.SelectedIndex = selectedIdxBackup - 1;

                        } 
                        catch (Exception)
                        {
                        }
                    }
                    // A separator move never reorders the collection.
                    return;
                }

                if ( this.lstTools.SelectedIndex > 0 )
                {
                    // The rows before and after the selection decide how group flags change before
                    // any swap.
                    ToolWrapper prevTool = this.lstTools.Items[ this.lstTools.SelectedIndex - 1] as ToolWrapper;
                    // nextTool is null when the selection is the last row.
                    ToolWrapper nextTool = (this.lstTools.Items.Count - 1 ) > this.lstTools.SelectedIndex ? 
                                            this.lstTools.Items[ this.lstTools.SelectedIndex + 1] as ToolWrapper : 
                                            null;
                
                    // The selected tool starts a group, and its separator is directly above it.
                    // Moving up only moves the tool into the group above. Example: A, Sep, B, C
                    // with B selected becomes A, B, Sep, C, because the flag moves from B to C.
                    if ( prevTool.IsSeparator )
                    {
                        //Unmark current as first in group
                        selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                        
                        //Make sure it is not null
                        if ( nextTool != null && !nextTool.IsSeparator )
                        {
                            // The next tool takes over the group start, so the separator now
                            // appears above it.
                            nextTool.Tool.CustomizedIsFirstInGroup = DefaultableBoolean.True;
                        }
                        //Refresh(reload) the tools list because it changed
                        this.LoadToolsList();
                
                        //Return back the selected index
                        this.lstTools.SelectedIndex = IndexOfTool( this.lstTools.Items, selectedTool );
                        // No collection move is needed, because only the flags changed.
                        return;
                    }
                    else if ( this.lstTools.SelectedIndex > 1 )
                    {
                        // Need to deswap to this order:

                        // Tool that is first in group
                        // Separator
                        // 1st selected

                        ToolWrapper wrapper = this.lstTools.Items[ this.lstTools.SelectedIndex - 2] as ToolWrapper;
                        // The rows are Sep, prev, current, so prev starts the group. The flag
                        // moves to the current tool, and after the swap below the group again
                        // starts right after the separator.
                        if ( wrapper.IsSeparator )
                        {
                            prevTool.Tool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                            currToolWrapper.Tool.CustomizedIsFirstInGroup = DefaultableBoolean.True;
                        }
                    }
                }

                // The swap is skipped for the first tool in the collection.
                if ( toolsCollIndex > 0 )
                {
                    try 
                    {
                        //Need to preserve the selected indexed
                        int selectedIdxBackup = this.lstTools.SelectedIndex;

                        // Moves the tool one position earlier, and the tool before it shifts one
                        // position later.
                        selectedToolsCollection.ChangeIndexOf( selectedTool, toolsCollIndex - 1 );

                        //Refresh(reload) the tools list because it changed
                        this.LoadToolsList();

                        //Return back the selected index because it changes
                        this.lstTools.SelectedIndex = IndexOfTool( this.lstTools.Items, selectedTool );

                    } 
                    catch ( Exception )
                    {
                    }
                }
            }
            finally
            {
                // Restores the saved state and then recomputes the buttons once for the final
                // selection.
                this.buttonEnabledStateSuspended = oldState;
               
                this.SetButtonsEnabledStatus();
            }
        }

        /// <summary>
        /// Returns the index of the specified tool within the specified list.
        /// </summary>
        /// <param name="list">The list to search.</param>
        /// <param name="tool">The tool to search for.</param>
        /// <returns>The index of the tool within the list or -1 if the tool was not found or is located within a separator.</returns>
        private static int IndexOfTool( System.Collections.IList list, IToolBaseDesignerInfo tool )
        {
            // Linear search by reference. Separator rows carry the same tool as the row after
            // them, so skipping them makes the search land on the tool's own row. A result of -1
            // assigned to SelectedIndex clears the selection.
            if ( list != null && list.Count > 0 )
            {
                for ( int i = 0; i < list.Count; i++ )
                {
                    ToolWrapper wrapper = list[i] as ToolWrapper;
                    
                    if ( wrapper != null && wrapper.Tool != null && !wrapper.IsSeparator && wrapper.Tool == tool )
                        return i;
                }
            }

            // Also reached for a null or empty list.
            return -1;
        }

        #endregion cmdMoveUp_Click

        #region cmdMoveDown_Click

        /// <summary>
        /// Same single-repaint bracketing as Move Up, around the Move Down helper.
        /// </summary>
        private void cmdMoveDown_Click(object sender, System.EventArgs e)
        {
            try 
            {
                this.lstTools.BeginUpdate();
                this.cmdMoveDown_ClickHelper();
            } 
            finally
            {
                this.lstTools.EndUpdate();
            }
        }
		
		/// <summary>
		/// Mirror of the Move Up helper. A separator moves by shifting the first-in-group flag to
		/// the next tool. A tool crossing a separator changes group without changing order.
		/// Otherwise the tool swaps with the next tool in the collection, and the flags are fixed
		/// up first when the tool starts a group.
		/// </summary>
		private void cmdMoveDown_ClickHelper( )
		{
            // Saves the prior suspension so that nested suspensions stay intact.
            bool oldState = this.buttonEnabledStateSuspended;
            this.buttonEnabledStateSuspended = true;
		    try
		    {
                ToolWrapper currToolWrapper = this.CurrentSelectedToolWrapper;

                if ( currToolWrapper == null )
                    return;

                IToolBaseDesignerInfo selectedTool = currToolWrapper.Tool;

                if ( selectedTool == null )
                {
                    // This should not happen
                    return;    
                }

                IToolsCollectionDesignerInfo selectedToolsCollection = this.CurrentSelectedToolsCollection;
            
                if ( selectedToolsCollection == null )
                {
                    // This should not happen
                    return;
                }

                // The collection position, which the separator branch and the final swap both use.
                int toolsCollIndex = selectedToolsCollection.IndexOf( currToolWrapper.Tool );

                //Move down only separator
                if ( currToolWrapper.IsSeparator )
                {
                    // A separator may move down only if a tool follows its own tool. Example: A,
                    // Sep, B, C with B first in group becomes A, B, Sep, C, and the selection
                    // moves from row 1 to row 2.
                    if ( toolsCollIndex < selectedToolsCollection.Count - 1 )
                    {
                        try 
                        {
                            //Need to preserve the selected indexed
                            int selectedIdxBackup = this.lstTools.SelectedIndex;

                            //The ordering should remain - Unmark the separator and mark the tool as the first in group
                            selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                            // The tool after the separator's tool now starts the group.
                            selectedToolsCollection[toolsCollIndex + 1 ].CustomizedIsFirstInGroup = DefaultableBoolean.True;

                            //Refresh(reload) the tools list because it changed
                            this.LoadToolsList();
                    
                            //Return back the selected index
                            this.lstTools.SelectedIndex = selectedIdxBackup + 1;

                        } 
                        catch (Exception)
                        {
                        }
                    }
                    // A separator move never reorders the collection.
                    return;
                }

                if ( this.lstTools.SelectedIndex < this.lstTools.Items.Count - 1 )
                {
                    ToolWrapper nextTool = this.lstTools.Items[ this.lstTools.SelectedIndex + 1] as ToolWrapper;
                
                    // The separator below belongs to the next tool. Moving the current tool past
                    // it makes the current tool start that group: A, Cur, Sep, N becomes A, Sep,
                    // Cur, N, with no reordering.
                    if ( nextTool.IsSeparator )
                    {
                        //Mark current as first in group and unmark next as first in group - because we are moving the current below the separator  
                        selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.True;
                        // The next tool stops starting a group, so exactly one tool keeps the
                        // group break.
                        nextTool.Tool.CustomizedIsFirstInGroup = DefaultableBoolean.False;

                        //Refresh(reload) the tools list because it changed
                        this.LoadToolsList();
                
                        //Return back the selected index because it changes
                        this.lstTools.SelectedIndex = IndexOfTool( this.lstTools.Items, selectedTool );
                        // Only the flags changed, so the collection swap is skipped.
                        return;
                    }
                    else if ( this.lstTools.SelectedIndex > 0 )
                    {
                        // The rows are Sep, current, next, so the current tool starts the group.
                        // The flag moves to the next tool, so that after the swap below the group
                        // still starts right after the separator: Sep, N, Cur.
                        ToolWrapper wrapper = this.lstTools.Items[ this.lstTools.SelectedIndex - 1] as ToolWrapper;
                        // This branch does not return, so control continues to the collection swap
                        // below. toolsCollIndex is still valid because changing the flags does not
                        // change the collection order.
                        if ( wrapper.IsSeparator )
                        {
                            selectedTool.CustomizedIsFirstInGroup = DefaultableBoolean.False;
                            
                            // swap. Need to ensure only the 1st tool is marked as first in group.
                            nextTool.Tool.CustomizedIsFirstInGroup = DefaultableBoolean.True;

                            //Refresh(reload) the tools list because it changed
                            this.LoadToolsList();

                            //Return back the selected index because it changes
                            this.lstTools.SelectedIndex = IndexOfTool( this.lstTools.Items, selectedTool );
                        }
                    }
                }

                // The last tool in the collection cannot move further down.
                if ( toolsCollIndex < selectedToolsCollection.Count - 1 )
                {
                    try 
                    {
                        //Need to preserve the selected indexed
                        int selectedIdxBackup = this.lstTools.SelectedIndex;

                        // Moves the tool one position later, and the tool after it shifts one
                        // position earlier.
                        selectedToolsCollection.ChangeIndexOf( selectedTool, toolsCollIndex + 1 );

                        //Refresh(reload) the tools list because it changed
                        this.LoadToolsList();

                        //Return back the selected index because it changes
                        this.lstTools.SelectedIndex = IndexOfTool( this.lstTools.Items, selectedTool );

                    } 
                    catch ( Exception )
                    {
                    }
                }
		    }
            finally
            {
                // Restores the saved state and recomputes the buttons once.
                this.buttonEnabledStateSuspended = oldState;
               
                this.SetButtonsEnabledStatus();
            }
		}
        #endregion cmdMoveDown_Click

        #region cmdModifySelection_Click

        /// <summary>
        /// Shows the customize dialog's context menu for the selected tool just below this button,
        /// and remembers the tool so the list can reselect it when the menu closes or a command is
        /// clicked.
        /// </summary>
        private void cmdModifySelection_Click(object sender, System.EventArgs e)
        {
            IToolBaseDesignerInfo tool = this.CurrentSelectedTool;

            if ( tool == null )
                return;

            // Screen point at the button's bottom-left corner, which the drop-down position aligns
            // to the menu's top-left corner.
            Point pointScreen = cmdModifySelection.PointToScreen( new Point(0, cmdModifySelection.Height) );
            Rectangle rectScreen = cmdModifySelection.RectangleToScreen( cmdModifySelection.ClientRectangle );

            // Stored so OnToolContextMenuClosedOrClicked can find the same tool again after the
            // reload.
            this.modifySelectionTool = this.CurrentSelectedTool;

            // Attaches only on the first use. OnClosed detaches the handlers when this flag is
            // set.
            if ( !this.hookedCustomizeDialogContextMenuClosedOrClickedEvent )
            {
                this.customizeDialog.OnToolContextMenuClosed += new System.EventHandler( this.OnToolContextMenuClosedOrClicked );
                this.customizeDialog.OnToolContextMenuClicked += new System.EventHandler( this.OnToolContextMenuClosedOrClicked );
                this.hookedCustomizeDialogContextMenuClosedOrClickedEvent = true;
            }

            // The CustomizeDialog displays the menu. This form learns the outcome only through the
            // hooked events.
            this.customizeDialog.DisplayToolContextMenu( tool, pointScreen, rectScreen, DropDownPosition.AlignTopLeftWithBottomLeft );
        }

        #endregion cmdModifySelection_Click

        #region cmdReset_Click
        
        /// <summary>
        /// Asks for confirmation, then discards the customizations of the current collection,
        /// reloads the list and keeps the selection within range.
        /// </summary>
        private void cmdReset_Click(object sender, System.EventArgs e)
        {
            string title;
            string message;

            if ( coMenubar.Enabled )
            {
                // Confirmation message
                title = SR.GetString( "CustomizeDlgRearrangeCommands_ResetMenuTitle" );
                // The message is formatted with the combo's displayed text, which is the holder's
                // caption path.
                message = SR.GetString( "CustomizeDlgRearrangeCommands_ResetMenuMessage", coMenubar.Text );
            }
            else
            {
                // Confirmation message
                title = SR.GetString( "CustomizeDlgRearrangeCommands_ResetToolbarTitle" );
                message = SR.GetString( "CustomizeDlgRearrangeCommands_ResetToolbarMessage", coToolbar.Text );
            }

			// Button2, which is No, is the default, so pressing Enter does not reset.
			DialogResult result = UltraMessageBoxManager.Show(  this,             //Parent
																message,          //Message
                                                                title,            //Title
																MessageBoxButtons.YesNo,
																MessageBoxIcon.Question,
																MessageBoxDefaultButton.Button2 );

			if ( result == DialogResult.Yes )
			{
                //Need to preserve the selected indexed
                int selectedIdxBackup = this.lstTools.SelectedIndex;
                
				// Only the collection shown in the list is reset, not the whole manager.
				IToolsCollectionDesignerInfo toolsCollection = this.CurrentSelectedToolsCollection;

				if ( toolsCollection != null ) 
				{
                    // Discard all customization in tools collection
                    toolsCollection.ResetCustomizations();
                }
                
                // Reloads even when there was no collection, which also refreshes the buttons.
                this.LoadToolsList();

                // Return back the selected index because it might change
                if ( selectedIdxBackup > -1 && this.lstTools.Items.Count > 0 )
                {
                    // make sure its still within range
                    if ( selectedIdxBackup < this.lstTools.Items.Count )
                        this.lstTools.SelectedIndex = selectedIdxBackup;
                    else
                        this.lstTools.SelectedIndex = this.lstTools.Items.Count - 1;
                }
            }
        }
	    #endregion cmdReset_Click

        #region OnToolContextMenuClosedOrClicked

        /// <summary>
        /// Runs when the customize dialog's context menu closes or one of its items is clicked. The
        /// chosen command may have changed the tools, so the list is rebuilt and the remembered
        /// tool is reselected by reference.
        /// </summary>
        internal void OnToolContextMenuClosedOrClicked( object sender, System.EventArgs e )
        {
            // The reload first selects row 0. That selection stays if the remembered tool is no
            // longer in the list.
            this.LoadToolsList();

            // modifySelectionTool is never cleared, so later events keep reselecting the last tool
            // modified.
            if ( this.modifySelectionTool != null )
            {
                for ( int i = 0; i < this.lstTools.Items.Count; i++ )
                {
                    ToolWrapper wrapper = this.lstTools.Items[ i ] as ToolWrapper;

                    // Separator rows share the tool reference, so they are skipped in order to
                    // select the tool's own row.
                    if ( wrapper != null && wrapper.Tool == this.modifySelectionTool && !wrapper.IsSeparator )
                    {
                        this.lstTools.SelectedIndex = i;
                        break;
                    }
                }
            }
        }

        #endregion // OnToolContextMenuClosedOrClicked

        #region IOwnedForm.Owner

        /// <summary>
        /// Explicit interface member: the dialog reports the owner that the manager gives for its
        /// dialogs, or null when no manager is set.
        /// </summary>
        Control IOwnedForm.Owner
        {
            get
            {
                if ( this.toolbarsManager == null )
                    return null;

                return this.toolbarsManager.GetDialogOwner( );
            }
        }

        #endregion // IOwnedForm.Owner

        #endregion Event Handlers

        #endregion Private Methods
    }
}
