/*
 * Shows a dialog where the user picks a tool type and enters a caption, key, customizer caption
 * and category, then adds a new tool to the toolbars manager. On load it fills the type list with
 * definitions filtered by the placement flags and an optional type limit. It fills the category
 * list from the categories of existing tools, then generates a unique default key and caption. Add
 * rejects a duplicate key, creates the instance through the manager, copies the entered values
 * onto its shared properties, adds it and notifies the customizer. It then records the type in a
 * static field shared by every dialog instance and refills the fields for the next tool, unless
 * the dialog closes after one add. KeyPress flags record user typing so automatic caption-to-key
 * syncing and regeneration stop.
 */
namespace Infragistics.Win.UltraWinToolbars
{
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.ComponentModel;
	using System.Drawing;
	using System.Globalization;
	using System.Text;
	using System.Windows.Forms;
	using Infragistics.Win.Misc;

	using Infragistics.Shared;
	using Infragistics.Win;
	using Infragistics.Win.UltraWinToolbars.Design;
	using Infragistics.Win.UltraMessageBox;

	public class CustomizeDialogNewTool : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.ImageList imageList1;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.ComboBox coType;
		private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox txtToolKey;
		// Only display tools that are valid based on where the tools will be added.
		//
		private bool ensureVisibleOnMenus;
		private bool ensureVisibleOnToolbars;

		// Filters tools based on whether they are visible on vertical toolbars.
		//
		private bool ensureVisibleOnVerticalToolbars;

		// Filters tools based on whether they are visible on a ribbon group.
		//
		private bool ensureVisibleOnRibbonGroup;

		/// <summary>
		/// Like the other ensureVisible flags, this is only read by IncludeToolInList, which
		/// forwards it to DesignerUtilities.IsToolDefinitionValid.
		/// </summary>
		private bool ensureVisibleOnApplicationMenuArea;

		private bool ensureVisibleOnQat;

		/// <summary>
		/// Stays IgnoreTaskPaneInfo unless the task-pane constructor supplies a mode; the
		/// type-limited constructor always passes IgnoreTaskPaneInfo.
		/// </summary>
		private TaskPaneFilterMode taskPaneFilterMode = TaskPaneFilterMode.IgnoreTaskPaneInfo;

		// The customize dialog is notified through OnNewToolAdded when a new tool is added.
		//
		private IUltraToolbarsManagerDesignerInfo toolbarsManager;
		private System.Windows.Forms.ComboBox coCategory;
		private System.Windows.Forms.Label label5;
		/// <summary>
		/// Receives OnNewToolAdded once for each tool that Tools.Add accepted in cmdAdd_Click.
		/// </summary>
		private Infragistics.Win.UltraWinToolbars.Design.IToolbarCustomizer customizeDialog;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.TextBox txtToolCaption;

		// DefaultCategory is the default category that should be preselected in the dialog.
		//
		private bool toolKeyChangedByUser = false;
		private bool toolCaptionChangedByUser = false;
		/// <summary>
		/// Matched case-insensitively against the category items in InitCategoryCombo; empty means
		/// the empty-category item is selected.
		/// </summary>
		private string defaultCategory = string.Empty;
		private System.Windows.Forms.TextBox txtToolCustomizerCaption;
		private System.Windows.Forms.Button cmdAdd;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Button cmdClose;

		// Support to add a single tool and close
		private bool autoCloseDialog;
		/// <summary>
		/// Guid.Empty means no limit; otherwise it restricts the type list to compatible tool types
		/// and preselects that type.
		/// </summary>
		private System.Guid limitToToolTypeId = System.Guid.Empty;

		/// <summary>
		/// Leaves every placement flag false, the type limit empty and auto-close off. The form is
		/// set to a fixed dialog border with no minimize or maximize box.
		/// </summary>
		internal CustomizeDialogNewTool( IUltraToolbarsManagerDesignerInfo toolbarsManager, Infragistics.Win.UltraWinToolbars.Design.IToolbarCustomizer customizeDialog, string defaultCategory )
		{
			InitializeComponent( );
			this.InitializeDialogStrings( );
			this.toolbarsManager = toolbarsManager;
			this.customizeDialog = customizeDialog;
			this.defaultCategory = defaultCategory;

			this.MaximizeBox = true;
			this.MinimizeBox = true;
			this.ControlBox = true;
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
		}

		/// <summary>
		/// Chains through the placement-flag constructor with IgnoreTaskPaneInfo, then stores the
		/// type limit and the auto-close option.
		/// </summary>
		internal CustomizeDialogNewTool( IUltraToolbarsManagerDesignerInfo toolbarsManager, Infragistics.Win.UltraWinToolbars.Design.IToolbarCustomizer customizeDialog, string defaultCategory, bool ensureVisibleOnMenus
			, bool ensureVisibleOnToolbars, bool ensureVisibleOnVerticalToolbars, bool ensureVisibleOnRibbonGroup
			, bool ensureVisibleOnApplicationMenuArea, bool ensureVisibleOnQat
			, System.Guid typeToCreate, bool autoCloseDialog )
			: this( toolbarsManager, customizeDialog, defaultCategory, ensureVisibleOnMenus, ensureVisibleOnToolbars, ensureVisibleOnVerticalToolbars, ensureVisibleOnRibbonGroup
			, ensureVisibleOnApplicationMenuArea, ensureVisibleOnQat, TaskPaneFilterMode.IgnoreTaskPaneInfo )
		{
			this.limitToToolTypeId = typeToCreate;
			this.autoCloseDialog = autoCloseDialog;
		}

		internal CustomizeDialogNewTool( IUltraToolbarsManagerDesignerInfo toolbarsManager, Infragistics.Win.UltraWinToolbars.Design.IToolbarCustomizer customizeDialog, string defaultCategory, bool ensureVisibleOnMenus
			, bool ensureVisibleOnToolbars, bool ensureVisibleOnVerticalToolbars, bool ensureVisibleOnRibbonGroup
			, bool ensureVisibleOnApplicationMenuArea, bool ensureVisibleOnQat, TaskPaneFilterMode taskPaneFilterMode )
			: this( toolbarsManager, customizeDialog, defaultCategory ) 
		{
			this.ensureVisibleOnMenus = ensureVisibleOnMenus;
			this.ensureVisibleOnToolbars = ensureVisibleOnToolbars;
			this.ensureVisibleOnVerticalToolbars = ensureVisibleOnVerticalToolbars;
			this.ensureVisibleOnRibbonGroup = ensureVisibleOnRibbonGroup;
			this.ensureVisibleOnApplicationMenuArea = ensureVisibleOnApplicationMenuArea;
			this.ensureVisibleOnQat = ensureVisibleOnQat;
			this.taskPaneFilterMode = taskPaneFilterMode;
		}

		/// <summary>
		/// The form title set here is replaced in the Load handler by a different resource string.
		/// </summary>
		private void InitializeDialogStrings()
		{
			this.label1.Text				= SR.GetString("CustomizeDlgNewToolCaption");
            this.cmdAdd.Text                = SR.GetString("CustomizeDlgNewToolAdd");
            this.cmdClose.Text              = SR.GetString("CustomizeLoadSaveCloseButton");
            this.label2.Text				= SR.GetString("CustomizeDlgNewToolType");
			this.label3.Text				= SR.GetString("CustomizeDlgNewToolKey");
			this.label5.Text				= SR.GetString("CustomizeDlgNewToolCategory");
			this.label4.Text				= SR.GetString("CustomizeDlgNewToolCustomizerCaption");
			this.Text						= SR.GetString("CustomizeDlgNewToolTitle");
		}


		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if (disposing)
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() 
		{
			this.components = new System.ComponentModel.Container();
			this.label1 = new System.Windows.Forms.Label();
			this.txtToolCaption = new System.Windows.Forms.TextBox();
			this.cmdAdd = new System.Windows.Forms.Button();
			this.cmdClose = new System.Windows.Forms.Button();
			this.label2 = new System.Windows.Forms.Label();
			this.coType = new System.Windows.Forms.ComboBox();
			this.imageList1 = new System.Windows.Forms.ImageList(this.components);
			this.label3 = new System.Windows.Forms.Label();
			this.txtToolKey = new System.Windows.Forms.TextBox();
			this.coCategory = new System.Windows.Forms.ComboBox();
			this.label5 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.txtToolCustomizerCaption = new System.Windows.Forms.TextBox();
			this.label6 = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 53);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(112, 16);
			this.label1.TabIndex = 2;
			this.label1.Text = "Ca&ption";
			// 
			// txtToolCaption
			// 
			this.txtToolCaption.Location = new System.Drawing.Point(8, 69);
			this.txtToolCaption.Name = "txtToolCaption";
			this.txtToolCaption.Size = new System.Drawing.Size(256, 21);
			this.txtToolCaption.TabIndex = 3;
			this.txtToolCaption.Text = "";
			this.txtToolCaption.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtToolCaption_KeyPress);
			this.txtToolCaption.TextChanged += new System.EventHandler(this.txtToolCaption_TextChanged);
			// 
			// cmdAdd
			// 
			this.cmdAdd.Enabled = false;
			this.cmdAdd.Location = new System.Drawing.Point(112, 213);
			this.cmdAdd.Name = "cmdAdd";
			this.cmdAdd.Size = new System.Drawing.Size(71, 24);
			this.cmdAdd.TabIndex = 10;
			this.cmdAdd.Text = "Add";
			this.cmdAdd.Click += new System.EventHandler(this.cmdAdd_Click);
			// 
			// cmdClose
			// 
			this.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.cmdClose.Location = new System.Drawing.Point(192, 213);
			this.cmdClose.Name = "cmdClose";
			this.cmdClose.Size = new System.Drawing.Size(71, 24);
			this.cmdClose.TabIndex = 11;
			this.cmdClose.Text = "Close";
			this.cmdClose.Click += new System.EventHandler(this.cmdClose_Click);
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(7, 10);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(80, 16);
			this.label2.TabIndex = 0;
			this.label2.Text = "Tool &Type";
			// 
			// coType
			// 
			this.coType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.coType.Location = new System.Drawing.Point(8, 24);
			this.coType.Name = "coType";
			this.coType.Size = new System.Drawing.Size(256, 21);
			this.coType.Sorted = true;
			this.coType.TabIndex = 1;
			this.coType.SelectedIndexChanged += new System.EventHandler(this.coType_SelectedIndexChanged);
			// 
			// imageList1
			// 
			this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
			this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 115);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(112, 16);
			this.label3.TabIndex = 4;
			this.label3.Text = "&Key";
			// 
			// txtToolKey
			// 
			this.txtToolKey.Location = new System.Drawing.Point(8, 131);
			this.txtToolKey.Name = "txtToolKey";
			this.txtToolKey.Size = new System.Drawing.Size(120, 21);
			this.txtToolKey.TabIndex = 5;
			this.txtToolKey.Text = "";
			this.txtToolKey.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtToolKey_KeyPress);
			this.txtToolKey.TextChanged += new System.EventHandler(this.txtToolKey_TextChanged);
			// 
			// coCategory
			// 
			this.coCategory.Location = new System.Drawing.Point(8, 179);
			this.coCategory.Name = "coCategory";
			this.coCategory.Size = new System.Drawing.Size(256, 21);
			this.coCategory.TabIndex = 9;
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(7, 163);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(184, 16);
			this.label5.TabIndex = 8;
			this.label5.Text = "&Category";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(144, 115);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(112, 16);
			this.label4.TabIndex = 6;
			this.label4.Text = "C&ustomizer Caption";
			// 
			// txtToolCustomizerCaption
			// 
			this.txtToolCustomizerCaption.Location = new System.Drawing.Point(144, 131);
			this.txtToolCustomizerCaption.Name = "txtToolCustomizerCaption";
			this.txtToolCustomizerCaption.Size = new System.Drawing.Size(120, 21);
			this.txtToolCustomizerCaption.TabIndex = 7;
			this.txtToolCustomizerCaption.Text = "";
			// 
			// label6
			// 
			this.label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.label6.Location = new System.Drawing.Point(8, 104);
			this.label6.Name = "label6";
			this.label6.Size = new System.Drawing.Size(256, 2);
			this.label6.TabIndex = 12;
			// 
			// CustomizeDialogNewTool
			// 
			this.AcceptButton = this.cmdAdd;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.CancelButton = this.cmdClose;
			this.ClientSize = new System.Drawing.Size(272, 245);
			this.ControlBox = false;
			this.Controls.Add(this.label6);
			this.Controls.Add(this.coCategory);
			this.Controls.Add(this.coType);
			this.Controls.Add(this.cmdClose);
			this.Controls.Add(this.cmdAdd);
			this.Controls.Add(this.txtToolCaption);
			this.Controls.Add(this.txtToolKey);
			this.Controls.Add(this.label5);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.txtToolCustomizerCaption);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "CustomizeDialogNewTool";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "New Tool";
			this.Load += new System.EventHandler(this.CustomizeDialogNewTool_Load);
			this.ResumeLayout(false);
		}
		#endregion

		/// <summary>
		/// The type combo must be filled first because InitCaptionAndKey reads its selection.
		/// Selecting an item there raises coType_SelectedIndexChanged, which already runs
		/// InitCaptionAndKey once before the explicit call.
		/// </summary>
		private void CustomizeDialogNewTool_Load(object sender, System.EventArgs e)
		{
			this.Text = SR.GetString( "CustomizeNewToolTitle" );

			this.InitToolTypeCombo( );
			this.InitCategoryCombo( );
			this.InitCaptionAndKey( );
		}


		private void cmdClose_Click(object sender, System.EventArgs e)
		{
			this.Close( );
		}

		private void cmdAdd_Click(object sender, System.EventArgs e)
		{
			// The check uses the key text; on a duplicate the dialog stays open with the entered
			// values intact.
			if ( this.toolbarsManager.Tools.Exists( this.txtToolKey.Text ) )
			{
				string msg = SR.GetString( "CustomizeDuplicateToolMessage", this.txtToolKey.Text );
				UltraMessageBoxManager.Show( this, msg, SR.GetString( "CustomizeDuplicateToolTitle" ),
					MessageBoxButtons.OK, MessageBoxIcon.Warning );

				return;
			}

			// Null when no usable type is selected, in which case the click does nothing.
			IToolBaseDesignerInfo tool = this.CreateTool( );
			if ( tool == null )
				return;

			tool.SharedProps.Caption = this.txtToolCaption.Text;
			tool.SharedProps.CustomizerCaption = this.txtToolCustomizerCaption.Text;
			// Choosing the empty-category item leaves Category unset; any other text, including
			// typed text, is assigned.
			if ( this.coCategory.Text != SR.GetString( "CustomizeEmptyCategoryLiteral" ) )
				tool.SharedProps.Category = this.coCategory.Text;

			// If Add, the notification or the reset below throws, a warning is shown and the
			// auto-close step is skipped, so the dialog stays open.
			try
			{
				this.toolbarsManager.Tools.Add( tool );

                this.customizeDialog.OnNewToolAdded( tool );

				// Remember the last tool type used.
				if (this.coType.SelectedIndex > -1)
				{
					IToolDefinition toolDefinition = this.coType.Items[this.coType.SelectedIndex] as IToolDefinition;

					if (toolDefinition != null)
					{
						// Static, so a later dialog in the same process preselects this type when
						// no limit is given.
						UltraWinToolbars.CustomizeDialogNewTool.lastToolID = toolDefinition.ToolID;
					}
				}

				// Flags are cleared first so the regenerated caption flows into the key again.
				// Because the new tool now exists, GetDefaultToolName returns the next free
				// number, for example Base2 after Base1 was added.
				this.ResetTextChangedFlags( );
				this.InitCaptionAndKey( );
				// Selecting the generated caption lets the user type over it directly for the next
				// tool.
				ToolbarsManagerUtilities.FocusControl( this.txtToolCaption );
				this.txtToolCaption.SelectAll( );
			}
			catch
			{
				string msg = SR.GetString( "CustomizeAddToolError", this.txtToolKey.Text );
				UltraMessageBoxManager.Show( this, msg, SR.GetString( "CustomizeAddToolErrorTitle" ),
					MessageBoxButtons.OK, MessageBoxIcon.Warning );

				return;
			}


			// Support to add a single tool and close
			if ( this.autoCloseDialog )
				this.Close();
		}

		private void txtToolKey_TextChanged(object sender, System.EventArgs e)
		{
			// cmdAdd starts disabled and becomes usable once the key has text, either typed or
			// generated by InitCaptionAndKey.
			this.cmdAdd.Enabled = this.txtToolKey.Text.Length > 0;
		}

		// Handle key pressing events on the text boxes.
		//
		private void txtToolKey_KeyPress( object sender, System.Windows.Forms.KeyPressEventArgs e )
		{
			// Programmatic Text assignments do not raise KeyPress, so only real typing sets this
			// flag.
			this.toolKeyChangedByUser = true;
		}

		private void txtToolCaption_KeyPress( object sender, System.Windows.Forms.KeyPressEventArgs e )
		{
			this.toolCaptionChangedByUser = true;
		}

		private void txtToolCaption_TextChanged(object sender, System.EventArgs e)
		{
			// Ampersands are stripped because they mark mnemonics in captions; for example "&Open"
			// yields the key "Open".
			if ( ! this.toolKeyChangedByUser )
				this.txtToolKey.Text = this.txtToolCaption.Text.Replace( "&", string.Empty );
		}

        private void coType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// A type change regenerates the caption and key only while the user has typed in
			// neither box.
			if( this.TextChangedByUser )
				return;

			this.InitCaptionAndKey( );
		}

		/// <summary>
		/// Asks the manager to create an instance of the selected definition with the current key
		/// text.
		/// </summary>
		private IToolBaseDesignerInfo CreateTool( )
		{
			if( this.coType.SelectedIndex > -1 )
			{
				IToolDefinition toolDefinition = this.coType.Items[this.coType.SelectedIndex] as IToolDefinition;
				if (toolDefinition != null)
					return this.toolbarsManager.CreateToolInstance(toolDefinition, this.txtToolKey.Text );
				else
					return null;
			}
			else
				return null;
		}

		private string GetDefaultToolName( string nameBase )
		{
			// Tries suffixes 1 through 999 and returns the first unused key; for example, with
			// Tool1 and Tool2 taken, base "Tool" gives Tool3.
			for( int i = 1; i < 1000; i++ )
			{
				if( ! this.toolbarsManager.Tools.Exists( nameBase + i.ToString() ) )
					return nameBase + i.ToString();
			}

			string msg = SR.GetString( "CustomizeCreateToolError" );
			UltraMessageBoxManager.Show( this, msg, SR.GetString( "CustomizeCreateToolErrorTitle" ), MessageBoxButtons.OK, MessageBoxIcon.Warning );

			// With all suffixes taken, the returned empty key keeps Add disabled until the user
			// types one.
			return string.Empty;
		}



        // Only display tools that are valid based on where the tools will be added.
		//
        private bool IncludeToolInList(IToolDefinition toolDefinition, CustomizeDialogNewTool dialog)
		{
			if (dialog == null)
				return false;

            // A definition is excluded when its placement ToolType is neither the limit's type nor
            // derived from it. If the limit definition is not found, or either type is null, no
            // type filtering applies.
            if (dialog.limitToToolTypeId != System.Guid.Empty)
            {
                // get the placement info for the tool def we are limiting to
                IToolDefinition limitDef = this.toolbarsManager.GetToolDefinition(dialog.limitToToolTypeId);
                if (limitDef != null)
                {
                    Type limitType = Infragistics.Win.UltraWinToolbars.Design.DesignerUtilities.GetPlacementInfo(limitDef).ToolType;
                    Type curType = Infragistics.Win.UltraWinToolbars.Design.DesignerUtilities.GetPlacementInfo(toolDefinition).ToolType;

                    if (limitType != null && curType != null && !limitType.IsAssignableFrom(curType))
                        return false;
                }
            }

			IToolDefinition tool = toolDefinition;
			bool ensureVisibleOnMenus = dialog.ensureVisibleOnMenus;
			bool ensureVisibleOnToolbars = dialog.ensureVisibleOnToolbars;
			bool ensureVisibleOnVerticalToolbars = dialog.ensureVisibleOnVerticalToolbars;
			bool ensureVisibleOnRibbonGroup = dialog.ensureVisibleOnRibbonGroup;
			bool ensureVisibleOnApplicationMenuArea = dialog.ensureVisibleOnApplicationMenuArea;
			bool ensureVisibleOnQat = dialog.ensureVisibleOnQat;
            // Reserved tool types are allowed only when the manager does not support the Office
            // 2007 view style.
            bool allowReserved = !dialog.toolbarsManager.SupportsOffice2007ViewStyle;


			return Infragistics.Win.UltraWinToolbars.Design.DesignerUtilities.IsToolDefinitionValid(tool, 
				ensureVisibleOnMenus, ensureVisibleOnToolbars, ensureVisibleOnVerticalToolbars, 
				ensureVisibleOnRibbonGroup, ensureVisibleOnApplicationMenuArea, ensureVisibleOnQat, 
				allowReserved, dialog.taskPaneFilterMode);
		}

		// This method initializes the caption and key to
		// be in sync with each other (just makes change to one code path).
		//
		private void InitCaptionAndKey( )
		{
			if( this.coType.SelectedIndex > -1 )
			{
				IToolDefinition toolDefinition = this.coType.Items[this.coType.SelectedIndex] as IToolDefinition;
				if (toolDefinition != null)
					this.txtToolCaption.Text = this.txtToolKey.Text = this.GetDefaultToolName(toolDefinition.InstanceNameBase);
			}

			// The customizer caption is not derived from the type, so it is blanked on every
			// refill.
			this.txtToolCustomizerCaption.Text = string.Empty;
		}

		private void InitCategoryCombo( )
		{
			// The empty-category literal is always item 0, so index 0 means no category.
			this.coCategory.Items.Add( SR.GetString( "CustomizeEmptyCategoryLiteral" ) );
			foreach ( IToolBaseDesignerInfo tool in this.toolbarsManager.Tools )
			{
				bool found = false;
				if ( ! ToolbarsManagerUtilities.IsNullOrEmpty( tool.SharedProps.Category ) )
				{
					foreach ( object category in this.coCategory.Items )
					{
						// Comparison ignores case under the current culture, so the first spelling
						// met is the one listed.
						if ( string.Compare( category.ToString( ), tool.SharedProps.Category, true, CultureInfo.CurrentCulture ) == 0 )
						{
							found = true;
							break;
						}
					}

					if ( ! found )
						this.coCategory.Items.Add( tool.SharedProps.Category );
				}
			}

			// If a non-empty default category matches no item, nothing is selected.
			if ( ! ToolbarsManagerUtilities.IsNullOrEmpty( this.defaultCategory ) )
			{
				for ( int i = 0; i < this.coCategory.Items.Count; i++ )
				{
					if ( string.Compare( this.coCategory.Items[i].ToString( ), this.defaultCategory, true, CultureInfo.CurrentCulture ) == 0 )
					{
						this.coCategory.SelectedIndex = i;
						return;
					}
				}
			}
			else
				this.coCategory.SelectedIndex = 0;
		}

		private void InitToolTypeCombo( )
		{
			// Only display tools that are valid based on where the tools will be added. In other
			// words, filter based on the tool adding options passed into the dialog.
			//
			IEnumerable<IToolDefinition> toolDefinitionList = this.toolbarsManager.GetToolDefinitions();
			foreach( IToolDefinition toolDefinition in toolDefinitionList)
			{
				if( toolDefinition != null )
				{
					// Built-in tool types are only shown when specifically asked to do so.
                    if (toolDefinition.IsCustom || this.toolbarsManager.ShowBuiltInToolTypesInCustomizer)
                    {
                        if (this.IncludeToolInList(toolDefinition, this))
                            this.coType.Items.Add(toolDefinition);
                    }
				}
			}

            // A type limit takes priority over the last used type. If neither is in the list, the
            // first item is selected below.
            Guid idToSeek = (limitToToolTypeId == System.Guid.Empty) ? UltraWinToolbars.CustomizeDialogNewTool.lastToolID : limitToToolTypeId;
            for (int i = 0; i < coType.Items.Count; i++)
            {
                IToolDefinition definition = coType.Items[i] as IToolDefinition;
                if (definition != null && definition.ToolID == idToSeek)
                {
                    this.coType.SelectedIndex = i;
                    break;
                }
            }
            
            // With zero or one type there is nothing to choose, so the combo is disabled.
            if (this.coType.Items.Count <= 1)
                this.coType.Enabled = false;

			if ( this.coType.SelectedIndex == -1 && this.coType.Items.Count > 0 )
				this.coType.SelectedIndex = 0;
		}

		private void ResetTextChangedFlags( )
		{
			this.toolKeyChangedByUser = false;
			this.toolCaptionChangedByUser = false;			
		}

		/// <summary>
		/// True once the user has typed in either the key or the caption box since the last add.
		/// </summary>
		private bool TextChangedByUser
		{
			get
			{
				return this.toolKeyChangedByUser || this.toolCaptionChangedByUser;
			}
		}

        /// <summary>
        /// Starts as the button tool type, so the first dialog preselects buttons when they are
        /// listed and no limit is given.
        /// </summary>
        private static Guid lastToolID = UltraWinToolbars.UltraToolbarsManager.BUTTON_TOOLID;

    }
}
