/*
 * A design-time dialog that lets the user pick tools already held in a source tool collection and
 * insert them by key into a target tool collection at a running position. On load it fills the
 * category combo, builds the tool list, and then derives the tool-type combo from that list's
 * contents. The isInitializing flag stops the combo-change handlers from rebuilding the list until
 * loading ends. After that, changing either combo rebuilds the list, filtered by category, by type
 * and by the visibility flags given at construction. Each Insert click adds the selected keys at
 * startingIndex, moves the index past them so that later inserts follow in order, and then
 * notifies the customizer.
 */
namespace Infragistics.Win.UltraWinToolbars.Design
{
	using System;
	using System.ComponentModel;
	using System.Windows.Forms;
	using System.Drawing;
	using Infragistics.Shared;
	internal class CustomizeDialogExistingTool : Form
	{
		#region Member Variables

		private System.Windows.Forms.ListBox	lstExistingTools;
		private System.Windows.Forms.ComboBox	cboCategoryList;
		private System.Windows.Forms.ComboBox	cboToolType;
		private System.Windows.Forms.Label		lblCategory;
		private System.Windows.Forms.Label		lblToolType;
		private System.Windows.Forms.Button		btnInsert;
		private System.Windows.Forms.Button		btnClose;
		private System.ComponentModel.Container components = null;

		private bool	ensureVisibleOnMenus;
		private bool	ensureVisibleOnToolbars;
		private bool	ensureVisibleOnVerticalToolbars;
		private bool	ensureVisibleOnRibbonGroup;
		private bool	ensureVisibleOnQat;
		private IToolsCollectionDesignerInfo		collectionToUpdate;
		/// <summary>
		/// Position in collectionToUpdate where the next insert goes. The constructor replaces a
		/// negative argument with the collection's current count, so the tools are appended.
		/// </summary>
		private int		startingIndex = -1;
		private IToolsCollectionBaseDesignerInfo	sourceCollection;
		private IUltraToolbarsManagerDesignerInfo	sourceManager;
		/// <summary>
		/// Stays true until Load finishes. Setting the combos' SelectedIndex during Load raises
		/// SelectedIndexChanged, and this flag keeps those handlers from calling RefreshToolList
		/// again before the type combo is built.
		/// </summary>
		private bool	isInitializing = true;
		private IToolbarCustomizer customizer;
		private TaskPaneFilterMode taskPaneFilterMode = TaskPaneFilterMode.None;

		#endregion Member Variables

		#region Constructors

		internal CustomizeDialogExistingTool(IToolbarCustomizer customizer,
											bool ensureVisibleOnMenus,
											bool ensureVisibleOnToolbars,
											bool ensureVisibleOnVerticalToolbars,
											bool ensureVisibleOnRibbonGroup,
											bool ensureVisibleOnQat,
											IToolsCollectionDesignerInfo collectionToUpdate,
											int startingIndex,
											IToolsCollectionBaseDesignerInfo sourceCollection,
											TaskPaneFilterMode taskPaneFilterMode)
		{
			this.ensureVisibleOnMenus = ensureVisibleOnMenus;
			this.ensureVisibleOnToolbars = ensureVisibleOnToolbars;
			this.ensureVisibleOnVerticalToolbars = ensureVisibleOnVerticalToolbars;
			this.collectionToUpdate = collectionToUpdate;
			this.sourceCollection = sourceCollection;
			this.customizer = customizer;
			this.ensureVisibleOnRibbonGroup = ensureVisibleOnRibbonGroup;
			this.ensureVisibleOnQat = ensureVisibleOnQat;
			this.taskPaneFilterMode = taskPaneFilterMode;

			// Example: with startingIndex -1 and a target of 5 tools, the first insert starts at
			// index 5, after the last tool.
			if (startingIndex < 0)
				this.startingIndex = collectionToUpdate.Count;
			else
				this.startingIndex = startingIndex;

			// The manager comes from the target collection, not the source one. It supplies the
			// categories and the drawing and measuring of list items.
			this.sourceManager = this.collectionToUpdate.ToolbarsManager;

			InitializeComponent();

			InitializeDialogStrings();

			this.MaximizeBox = true;
			this.MinimizeBox = true;
			this.ControlBox = true;

			// The form ends up as a fixed dialog with a control box but no maximize or minimize
			// buttons.
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
		}

		/// <summary>
		/// Takes every setting from an existing tool. The menu flag is set for any of the three
		/// menu kinds of owner, and inserts start at the tool's own index. The source is the
		/// manager's whole Tools collection. The task pane filter is PaneGroup only for a tool on a
		/// task pane toolbar, and Group otherwise.
		/// </summary>
		internal CustomizeDialogExistingTool(IToolbarCustomizer customizer, IToolBaseDesignerInfo startingTool)
			: this(customizer,
					startingTool.OwnerIsMenuInternal || startingTool.OwnerIsApplicationMenuArea || startingTool.OwnerIsApplicationMenu2010NavigationMenu,
					startingTool.OwnerIsToolbarInternal,
					startingTool.IsArrangedVertically,
					startingTool.OwnerIsRibbonGroup,
					startingTool.IsOnQat,
					startingTool.ParentCollection as IToolsCollectionDesignerInfo,
					startingTool.Index,
					startingTool.ToolbarsManager.Tools,
					(startingTool.OwnerIsToolbar && startingTool.OwningToolbarIsUltraTaskPaneToolbar ? TaskPaneFilterMode.PaneGroup : TaskPaneFilterMode.Group)
			)
		{
		}

		#endregion Constructors

		#region Base Overrides

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion Base Overrides

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.lstExistingTools = new System.Windows.Forms.ListBox();
			this.cboCategoryList = new System.Windows.Forms.ComboBox();
			this.cboToolType = new System.Windows.Forms.ComboBox();
			this.lblCategory = new System.Windows.Forms.Label();
			this.lblToolType = new System.Windows.Forms.Label();
			this.btnInsert = new System.Windows.Forms.Button();
			this.btnClose = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// lstExistingTools
			// 
			this.lstExistingTools.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.lstExistingTools.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable;
			this.lstExistingTools.IntegralHeight = false;
			this.lstExistingTools.Location = new System.Drawing.Point(8, 72);
			this.lstExistingTools.Name = "lstExistingTools";
			this.lstExistingTools.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.lstExistingTools.Size = new System.Drawing.Size(272, 152);
			this.lstExistingTools.TabIndex = 4;
			this.lstExistingTools.MeasureItem += new System.Windows.Forms.MeasureItemEventHandler(this.lstExistingTools_MeasureItem);
			this.lstExistingTools.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.lstExistingTools_DrawItem);
			this.lstExistingTools.SelectedIndexChanged += new System.EventHandler(this.lstExistingTools_SelectedIndexChanged);
			// 
			// cboCategoryList
			// 
			this.cboCategoryList.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.cboCategoryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboCategoryList.Location = new System.Drawing.Point(80, 8);
			this.cboCategoryList.Name = "cboCategoryList";
			this.cboCategoryList.Size = new System.Drawing.Size(200, 21);
			this.cboCategoryList.TabIndex = 1;
			this.cboCategoryList.SelectedIndexChanged += new System.EventHandler(this.cboCategoryList_SelectedIndexChanged);

			// 
			// cboToolType
			// 
			this.cboToolType.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.cboToolType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cboToolType.Location = new System.Drawing.Point(80, 40);
			this.cboToolType.Name = "cboToolType";
			this.cboToolType.Size = new System.Drawing.Size(200, 21);
			this.cboToolType.TabIndex = 3;
			this.cboToolType.SelectedIndexChanged += new System.EventHandler(this.cboToolType_SelectedIndexChanged);
			// 
			// lblCategory
			// 
			this.lblCategory.Location = new System.Drawing.Point(8, 8);
			this.lblCategory.Name = "lblCategory";
			this.lblCategory.Size = new System.Drawing.Size(64, 21);
			this.lblCategory.TabIndex = 0;
			this.lblCategory.Text = "&Category:";
			this.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// lblToolType
			// 
			this.lblToolType.Location = new System.Drawing.Point(8, 40);
			this.lblToolType.Name = "lblToolType";
			this.lblToolType.Size = new System.Drawing.Size(64, 21);
			this.lblToolType.TabIndex = 2;
			this.lblToolType.Text = "&Tool Type:";
			this.lblToolType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// btnInsert
			// 
			this.btnInsert.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnInsert.Enabled = false;
			this.btnInsert.Location = new System.Drawing.Point(128, 232);
			this.btnInsert.Name = "btnInsert";
			this.btnInsert.Size = new System.Drawing.Size(72, 24);
			this.btnInsert.TabIndex = 5;
			this.btnInsert.Text = "&Insert";
			this.btnInsert.Click += new System.EventHandler(this.btnInsert_Click);
			// 
			// btnClose
			// 
			this.btnClose.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnClose.Location = new System.Drawing.Point(208, 232);
			this.btnClose.Name = "btnClose";
			this.btnClose.Size = new System.Drawing.Size(72, 24);
			this.btnClose.TabIndex = 6;
			this.btnClose.Text = "&Close";
			this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
			// 
			// CustomizeDialogExistingTool
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.CancelButton = btnClose;
			this.ClientSize = new System.Drawing.Size(288, 262);
			this.ControlBox = false;
			this.Controls.AddRange(new System.Windows.Forms.Control[] {this.btnInsert,
																								 this.lblCategory,
																								 this.cboCategoryList,
																								 this.lstExistingTools,
																								 this.cboToolType,
																								 this.lblToolType,
																								 this.btnClose});
			this.Font = new System.Drawing.Font("Tahoma", 8.25F);
			this.Name = "CustomizeDialogExistingTool";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Insert Existing Tool";
			this.Load += new System.EventHandler(this.CustomizeDialogExistingTool_Load);
			this.ResumeLayout(false);
		}
		#endregion

		#region Event Handlers

		private void CustomizeDialogExistingTool_Load(object sender, System.EventArgs e)
		{
			DesignerUtilities.LoadCategoriesIntoControl(this.sourceManager, this.cboCategoryList, true, true);
			this.cboCategoryList.SelectedIndex = 0;

			// The type combo is still empty here, so RefreshToolList sees no selected item and
			// lists tools of every type. The type combo is then built from that full list.
			RefreshToolList();
			this.InitializeToolTypeCombo(this.cboToolType);

			this.isInitializing = false;
		}

		/// <summary>
		/// Gathers the distinct runtime types of the listed tools by a linear search of the items
		/// already added, then puts an "all types" entry with a null type on top.
		/// </summary>
		private void InitializeToolTypeCombo(ComboBox cbo)
		{
			cbo.Items.Clear();

			foreach (ToolWrapper currentWrapper in lstExistingTools.Items)
			{
				Type type = currentWrapper.Tool.GetType();

				bool found = false;
				foreach (ToolTypeWrapper currentTypeWrapper in cbo.Items)
				{
					if (currentTypeWrapper.ToolType == type)
					{
						found = true;
						break;
					}
				}

				if (found == false)
				{
					cbo.Items.Add(new ToolTypeWrapper(type.Name, type));
				}
			}

			if (cbo.Items.Count > 0)
			{
				// Turning Sorted on and then off sorts the current entries once, so the insert at
				// index 0 that follows stays first.
				cbo.Sorted = true;
				cbo.Sorted = false;
			}

			cbo.Items.Insert(0, new ToolTypeWrapper(Infragistics.Shared.SR.GetString("CustomizeToolTypeAllTypes"), null));
			cbo.SelectedIndex = 0;
		}

		#endregion Event Handlers

		#region Helper Methods

		private void InitializeDialogStrings()
		{
			this.Text = Infragistics.Shared.SR.GetString("ExistingToolDlg_Title");
			this.btnClose.Text	= Infragistics.Shared.SR.GetString("ExistingToolDlg_Close");
			this.btnInsert.Text	= Infragistics.Shared.SR.GetString("ExistingToolDlg_Insert");
			this.lblCategory.Text	= Infragistics.Shared.SR.GetString("ExistingToolDlg_Category");			
			this.lblToolType.Text	= Infragistics.Shared.SR.GetString("ExistingToolDlg_ToolType");
		}

		#endregion Helper Methods

		#region Event Handlers

		private void lstExistingTools_DrawItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
		{
			DesignerUtilities.ProcessDrawItem(this.sourceManager, this, sender, e);
		}

		private void lstExistingTools_MeasureItem(object sender, System.Windows.Forms.MeasureItemEventArgs e)
		{
			DesignerUtilities.ProcessMeasureItem(this.sourceManager, this, sender, e);
		}

		private void btnClose_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		private void btnInsert_Click(object sender, System.EventArgs e)
		{
			// Keys are taken in the order of SelectedItems.
			string[] toolKeys = new string[this.lstExistingTools.SelectedItems.Count];

			int counter = 0;

			foreach (ToolWrapper currentWrapper in lstExistingTools.SelectedItems)
			{
				toolKeys[counter++] = currentWrapper.Tool.Key;
			}

			// cache the count of the tools first, since some of the tools may already
			// exist in the collection they are inserted into
			int prevCount = this.collectionToUpdate.Count;
			this.collectionToUpdate.InsertToolRange(this.startingIndex, toolKeys);
			
			// update the starting index so that the next insert is sequential
			this.startingIndex += toolKeys.Length;

			// get the difference between what should have happened and what has actually happened.
			int overage = (prevCount + toolKeys.Length) - this.collectionToUpdate.Count;
			// Example: startingIndex 3, prevCount 10, four keys, one of them already in the
			// collection, so Count becomes 13. The index becomes 3 + 4 = 7, the overage is 14 - 13
			// = 1, and the final index is 6.
			this.startingIndex -= overage;

			// The customizer is called only when the target is a concrete ToolsCollectionBase.
			if (this.collectionToUpdate is ToolsCollectionBase)
				customizer.OnExistingToolsInserted((ToolsCollectionBase)this.collectionToUpdate);
		}

		private void lstExistingTools_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// The designer starts Insert disabled. It becomes usable only while at least one tool
			// is selected.
			btnInsert.Enabled = (lstExistingTools.SelectedItems.Count > 0);
		}

		private void cboToolType_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (this.isInitializing)
				return;

			RefreshToolList();
		}
		
		private void cboCategoryList_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			if (this.isInitializing)
				return;

			RefreshToolList();
		}

		#endregion Event Handlers

		#region Private Methods

		private void RefreshToolList()
		{
			this.lstExistingTools.BeginUpdate();

			// A null selection, or the "all types" entry, gives a null type, which means no type
			// filter.
			Type filterType = this.cboToolType.SelectedItem == null ? null : ((ToolTypeWrapper)this.cboToolType.SelectedItem).ToolType;

			// Sorting is turned off while refilling so that items are added unsorted, and the list
			// is sorted once afterwards, only when it has items. BeginUpdate and EndUpdate hold
			// back redraws meanwhile.
			this.lstExistingTools.Sorted = false;
			this.lstExistingTools.Items.Clear();		
			
			DesignerUtilities.AddCollectionToolsToList(sourceCollection,
													this.lstExistingTools.Items,
													this.cboCategoryList.SelectedItem as CategoryWrapper,
													false,
													false,
													true, // don't hack in "Not filtered" wrapper
													filterType,
													this.ensureVisibleOnMenus, 
													this.ensureVisibleOnToolbars, 
													this.ensureVisibleOnVerticalToolbars,
													this.ensureVisibleOnRibbonGroup,
													this.ensureVisibleOnQat,
													this.taskPaneFilterMode);

			if (this.lstExistingTools.Items.Count > 0)
				this.lstExistingTools.Sorted  = true;

			this.lstExistingTools.EndUpdate();
		}

		#endregion Private Methods
	}
}
