namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
	using System;
	using System.Drawing;
	using System.Drawing.Imaging;
	using System.ComponentModel;
	using System.Windows.Forms;
	using Microsoft.Win32;

	#region Infragistics Using Directives

	using Infragistics.Shared;
	using Infragistics.Win.UltraWinDataSource;
	using Infragistics.Win.UltraWinGrid;
	using Infragistics.Win.UltraWinTree;
	using Infragistics.Win.UltraWinStatusBar;
	using Infragistics.Win.UltraWinToolbars;
	using Infragistics.Win.UltraWinTabs;
	using Infragistics.Win.UltraWinTabControl;
	using Infragistics.Win.UltraWinCalcManager;
	using Infragistics.Win;
	using Infragistics.Win.Misc;
	using Infragistics.Win.UltraMessageBox;

	#endregion //Infragistics Using Directives

	/// <summary>
	/// Dialog for allowing users to fill in the arguments of a formula function.
	/// </summary>
	public class FunctionBuilderDialog : System.Windows.Forms.Form
	{
		#region member variables
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Panel panel5;
		private Infragistics.Win.Misc.UltraButton OKButton;
		private System.Windows.Forms.Panel panel3;
		private System.Windows.Forms.Panel panel2;
		private Infragistics.Win.Misc.UltraLabel DescriptionLabel;
		private Infragistics.Win.UltraWinEditors.UltraTextEditor ArgumentDescriptionTextBox;
		private Infragistics.Win.UltraWinEditors.UltraTextEditor FunctionDescriptionTextBox;
		private Infragistics.Win.Misc.UltraLabel ArgumentNameLabel;
		private Infragistics.Win.UltraWinDataSource.UltraDataSource ultraDataSource1;
		private Infragistics.Win.UltraWinGrid.UltraGrid functionArgsGrid;
		private Infragistics.Win.UltraWinTree.UltraTree operandsTree;
		private Infragistics.Win.Misc.UltraLabel ultraLabel1;
		private System.Windows.Forms.ImageList OperandsImageList;
		private System.Windows.Forms.ImageList ArgsImageList;
		private System.Windows.Forms.Panel panel4;
		private System.Windows.Forms.Splitter splitterMain;
		private System.Windows.Forms.Splitter splitterArgs;
		private System.Windows.Forms.LinkLabel FunctionHelpLinkLabel;
		private Infragistics.Win.Misc.UltraButton CancelBtn;

		private System.ComponentModel.IContainer components;

		private object function;
		
		private OperandTreeDragHelper operandTreeDragHelper;

		private Bitmap arrowBitmap;
		private Bitmap blankBitmap;

		internal static readonly string DESIGNER_REG_KEY = FormulaUITypeEditor.DESIGNER_REG_KEY + "\\FunctionBuilder";

		private IFormulaBuilderDialogInfo formulaBuilderDialogInfo;

		private string[] functionArgDescriptors = null;
		private string[] functionArgList = null;
		private string functionDescription = null;
		private string functionHelpUrl = null;
		private int? functionMaxArgs = null;
		private int? functionMinArgs = null;
		private string functionName = null;
		#endregion //member variables 

		/// <param name="formulaBuilderDialog"></param>
		/// <param name="function"></param>
		public FunctionBuilderDialog( FormulaBuilderDialog formulaBuilderDialog, Infragistics.Win.CalcEngine.UltraCalcFunction function ) : this( formulaBuilderDialog, function, false )
		{
		}

		/// <param name="formulaBuilderDialog"></param>
		/// <param name="function"></param>
		/// <param name="showHelpLinks"></param>
		public FunctionBuilderDialog( FormulaBuilderDialog formulaBuilderDialog, Infragistics.Win.CalcEngine.UltraCalcFunction function, bool showHelpLinks ) : this( formulaBuilderDialog, function, showHelpLinks, null )
		{
		}

		/// <param name="formulaBuilderDialog"></param>
		/// <param name="function"></param>
		/// <param name="showHelpLinks"></param>
		/// <param name="compileReference"></param>
		public FunctionBuilderDialog( FormulaBuilderDialog formulaBuilderDialog, Infragistics.Win.CalcEngine.UltraCalcFunction function, bool showHelpLinks, Infragistics.Win.CalcEngine.IUltraCalcReference compileReference ) : this ( formulaBuilderDialog.formulaBuilderDialogInfo, function )
		{
		}

		internal FunctionBuilderDialog( IFormulaBuilderDialogInfo formulaBuilderDialogInfo, object function )
		{
			//
			// Required for Windows Form Designer support
			//
			this.InitializeComponent();

			this.FunctionHelpLinkLabel.Visible = formulaBuilderDialogInfo.ShowHelpLinks;

            this.formulaBuilderDialogInfo = formulaBuilderDialogInfo;
            this.function = function;
        }


        #region Dispose

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
		{
			if ( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}

				if (this.arrowBitmap != null)
				{
					this.arrowBitmap.Dispose();
					this.arrowBitmap = null;
				}

				if (this.blankBitmap != null)
				{
					this.blankBitmap.Dispose();
					this.blankBitmap = null;
				}
			}
			base.Dispose( disposing );
		}

		#endregion //Dispose
			
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(FunctionBuilderDialog));
			Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand1 = new Infragistics.Win.UltraWinGrid.UltraGridBand("Band 0", -1);
			Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn3 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Name");
			Infragistics.Win.Appearance appearance9 = new Infragistics.Win.Appearance();
			Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn4 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Value");
			Infragistics.Win.UltraWinDataSource.UltraDataColumn ultraDataColumn1 = new Infragistics.Win.UltraWinDataSource.UltraDataColumn("Name");
			Infragistics.Win.UltraWinDataSource.UltraDataColumn ultraDataColumn2 = new Infragistics.Win.UltraWinDataSource.UltraDataColumn("Value");
			Infragistics.Win.Appearance appearance13 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance21 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance18 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance19 = new Infragistics.Win.Appearance();
			Infragistics.Win.Appearance appearance25 = new Infragistics.Win.Appearance();

			this.operandsTree = new Infragistics.Win.UltraWinTree.UltraTree();
			this.OperandsImageList = new System.Windows.Forms.ImageList(this.components);
			this.splitterMain = new System.Windows.Forms.Splitter();
			this.panel1 = new System.Windows.Forms.Panel();
			this.panel3 = new System.Windows.Forms.Panel();
			this.splitterArgs = new System.Windows.Forms.Splitter();
			this.functionArgsGrid = new Infragistics.Win.UltraWinGrid.UltraGrid();
			this.ultraDataSource1 = new Infragistics.Win.UltraWinDataSource.UltraDataSource();
			this.panel2 = new System.Windows.Forms.Panel();
			this.ArgumentNameLabel = new Infragistics.Win.Misc.UltraLabel();
			this.DescriptionLabel = new Infragistics.Win.Misc.UltraLabel();
			this.ArgumentDescriptionTextBox = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
			this.FunctionDescriptionTextBox = new Infragistics.Win.UltraWinEditors.UltraTextEditor();
			this.FunctionHelpLinkLabel = new System.Windows.Forms.LinkLabel();
			this.panel4 = new System.Windows.Forms.Panel();
			this.ultraLabel1 = new Infragistics.Win.Misc.UltraLabel();
			this.panel5 = new System.Windows.Forms.Panel();
			this.OKButton = new Infragistics.Win.Misc.UltraButton();
			this.CancelBtn = new Infragistics.Win.Misc.UltraButton();
			this.ArgsImageList = new System.Windows.Forms.ImageList(this.components);
			((System.ComponentModel.ISupportInitialize)(this.operandsTree)).BeginInit();
			this.panel1.SuspendLayout();
			this.panel3.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.functionArgsGrid)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.ultraDataSource1)).BeginInit();
			this.panel2.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.ArgumentDescriptionTextBox)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.FunctionDescriptionTextBox)).BeginInit();
			this.panel4.SuspendLayout();
			this.panel5.SuspendLayout();
			this.SuspendLayout();
			// 
			// operandsTree
			// 
			this.operandsTree.Dock = System.Windows.Forms.DockStyle.Left;
			this.operandsTree.ImageList = this.OperandsImageList;
			this.operandsTree.Name = "operandsTree";
			this.operandsTree.Size = new System.Drawing.Size(160, 286);
			this.operandsTree.TabIndex = 1;
			this.operandsTree.KeyDown += new System.Windows.Forms.KeyEventHandler(this.operandsTree_KeyDown);
			this.operandsTree.DoubleClick += new System.EventHandler(this.operandsTree_DoubleClick);
			// 
			// OperandsImageList
			// 
			this.OperandsImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.OperandsImageList.ImageSize = new System.Drawing.Size(16, 16);
			this.OperandsImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("OperandsImageList.ImageStream")));
			this.OperandsImageList.TransparentColor = System.Drawing.Color.White;
			// 
			// splitterMain
			// 
			this.splitterMain.Location = new System.Drawing.Point(160, 0);
			this.splitterMain.Name = "splitterMain";
			this.splitterMain.Size = new System.Drawing.Size(3, 286);
			this.splitterMain.TabIndex = 2;
			this.splitterMain.TabStop = false;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.panel3);
			this.panel1.Controls.Add(this.panel4);
			this.panel1.Controls.Add(this.panel5);
			this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel1.Location = new System.Drawing.Point(163, 0);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(509, 286);
			this.panel1.TabIndex = 3;
			// 
			// panel3
			// 
			this.panel3.Controls.Add(this.splitterArgs);
			this.panel3.Controls.Add(this.functionArgsGrid);
			this.panel3.Controls.Add(this.panel2);
			this.panel3.Dock = System.Windows.Forms.DockStyle.Fill;
			this.panel3.Name = "panel3";
			this.panel3.Size = new System.Drawing.Size(509, 230);
			this.panel3.TabIndex = 29;
			// 
			// splitterArgs
			// 
			this.splitterArgs.Dock = System.Windows.Forms.DockStyle.Right;
			this.splitterArgs.Location = new System.Drawing.Point(258, 0);
			this.splitterArgs.Name = "splitterArgs";
			this.splitterArgs.Size = new System.Drawing.Size(3, 230);
			this.splitterArgs.TabIndex = 14;
			this.splitterArgs.TabStop = false;
			// 
			// functionArgsGrid
			// 
			this.functionArgsGrid.AllowDrop = true;
			this.functionArgsGrid.DataSource = this.ultraDataSource1;
			this.functionArgsGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
			ultraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit;
			appearance9.BackColor = System.Drawing.SystemColors.Control;
			ultraGridColumn3.CellAppearance = appearance9;
			ultraGridColumn3.Header.Fixed = true;
			ultraGridColumn3.Header.VisiblePosition = 0;
			ultraGridColumn3.Width = 71;
			ultraGridColumn4.Header.VisiblePosition = 1;
			ultraGridColumn4.Width = 188;
			ultraGridBand1.Columns.AddRange(new object[] {
															 ultraGridColumn3,
															 ultraGridColumn4});
			this.functionArgsGrid.DisplayLayout.BandsSerializer.Add(ultraGridBand1);
			this.functionArgsGrid.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes;
			this.functionArgsGrid.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed;
			this.functionArgsGrid.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False;
			this.functionArgsGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
			this.functionArgsGrid.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None;
			this.functionArgsGrid.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None;
			this.functionArgsGrid.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None;
			this.functionArgsGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem;
			this.functionArgsGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate;
			this.functionArgsGrid.Dock = System.Windows.Forms.DockStyle.Fill;
			this.functionArgsGrid.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.functionArgsGrid.Name = "functionArgsGrid";
			this.functionArgsGrid.Size = new System.Drawing.Size(261, 230);
			this.functionArgsGrid.TabIndex = 13;
			this.functionArgsGrid.Text = "functionArgsGrid";
			this.functionArgsGrid.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange;
			this.functionArgsGrid.InitializeRow += new Infragistics.Win.UltraWinGrid.InitializeRowEventHandler(this.functionArgsGrid_InitializeRow);
			this.functionArgsGrid.QueryContinueDrag += new System.Windows.Forms.QueryContinueDragEventHandler(this.functionArgsGrid_QueryContinueDrag);
			this.functionArgsGrid.AfterRowActivate += new System.EventHandler(this.functionArgsGrid_AfterRowActivate);
			this.functionArgsGrid.BeforeRowDeactivate += new System.ComponentModel.CancelEventHandler(this.functionArgsGrid_BeforeRowDeactivate);
			this.functionArgsGrid.DragDrop += new System.Windows.Forms.DragEventHandler(this.functionArgsGrid_DragDrop);
			this.functionArgsGrid.BeforeCellActivate += new Infragistics.Win.UltraWinGrid.CancelableCellEventHandler(this.functionArgsGrid_BeforeCellActivate);
			this.functionArgsGrid.DragOver += new System.Windows.Forms.DragEventHandler(this.functionArgsGrid_DragOver);
			this.functionArgsGrid.InitializeTemplateAddRow += new Infragistics.Win.UltraWinGrid.InitializeTemplateAddRowEventHandler(this.functionArgsGrid_InitializeTemplateAddRow);
			this.functionArgsGrid.InitializeLayout += new Infragistics.Win.UltraWinGrid.InitializeLayoutEventHandler(this.functionArgsGrid_InitializeLayout);
			// 
			// ultraDataSource1
			// 
			this.ultraDataSource1.Band.Columns.AddRange(new object[] {
																		 ultraDataColumn1,
																		 ultraDataColumn2});
			// 
			// panel2
			// 
			this.panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.panel2.Controls.Add(this.ArgumentNameLabel);
			this.panel2.Controls.Add(this.DescriptionLabel);
			this.panel2.Controls.Add(this.ArgumentDescriptionTextBox);
			this.panel2.Controls.Add(this.FunctionDescriptionTextBox);
			this.panel2.Controls.Add(this.FunctionHelpLinkLabel);
			this.panel2.Dock = System.Windows.Forms.DockStyle.Right;
			this.panel2.Location = new System.Drawing.Point(261, 0);
			this.panel2.Name = "panel2";
			this.panel2.Size = new System.Drawing.Size(248, 230);
			this.panel2.TabIndex = 12;
			// 
			// ArgumentNameLabel
			// 
			this.ArgumentNameLabel.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance13.FontData.SizeInPoints = 10F;
			appearance13.ForeColor = System.Drawing.SystemColors.HotTrack;
			this.ArgumentNameLabel.Appearance = appearance13;
			this.ArgumentNameLabel.Location = new System.Drawing.Point(0, 104);
			this.ArgumentNameLabel.Name = "ArgumentNameLabel";
			this.ArgumentNameLabel.Size = new System.Drawing.Size(240, 24);
			this.ArgumentNameLabel.TabIndex = 11;
			this.ArgumentNameLabel.Text = "Number1";
			// 
			// DescriptionLabel
			// 
			this.DescriptionLabel.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance21.FontData.SizeInPoints = 10F;
			appearance21.ForeColor = System.Drawing.SystemColors.HotTrack;
			this.DescriptionLabel.Appearance = appearance21;
			this.DescriptionLabel.Name = "DescriptionLabel";
			this.DescriptionLabel.Size = new System.Drawing.Size(236, 24);
			this.DescriptionLabel.TabIndex = 10;
			this.DescriptionLabel.Text = "Description";
			// 
			// ArgumentDescriptionTextBox
			// 
			this.ArgumentDescriptionTextBox.AlwaysInEditMode = true;
			this.ArgumentDescriptionTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance18.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent;
			this.ArgumentDescriptionTextBox.Appearance = appearance18;
			this.ArgumentDescriptionTextBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
			this.ArgumentDescriptionTextBox.Location = new System.Drawing.Point(0, 128);
			this.ArgumentDescriptionTextBox.Multiline = true;
			this.ArgumentDescriptionTextBox.Name = "ArgumentDescriptionTextBox";
			this.ArgumentDescriptionTextBox.ReadOnly = true;
			this.ArgumentDescriptionTextBox.Scrollbars = System.Windows.Forms.ScrollBars.Vertical;
			this.ArgumentDescriptionTextBox.Size = new System.Drawing.Size(240, 64);
			this.ArgumentDescriptionTextBox.TabIndex = 3;
			this.ArgumentDescriptionTextBox.TabStop = false;
			this.ArgumentDescriptionTextBox.Text = "number1, number2,... are 1 to 30 numeric arguments for which you want the average" +
				".";
			// 
			// FunctionDescriptionTextBox
			// 
			this.FunctionDescriptionTextBox.AlwaysInEditMode = true;
			this.FunctionDescriptionTextBox.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance19.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent;
			this.FunctionDescriptionTextBox.Appearance = appearance19;
			this.FunctionDescriptionTextBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.None;
			this.FunctionDescriptionTextBox.Location = new System.Drawing.Point(0, 24);
			this.FunctionDescriptionTextBox.Multiline = true;
			this.FunctionDescriptionTextBox.Name = "FunctionDescriptionTextBox";
			this.FunctionDescriptionTextBox.ReadOnly = true;
			this.FunctionDescriptionTextBox.Scrollbars = System.Windows.Forms.ScrollBars.Vertical;
			this.FunctionDescriptionTextBox.Size = new System.Drawing.Size(240, 72);
			this.FunctionDescriptionTextBox.TabIndex = 2;
			this.FunctionDescriptionTextBox.TabStop = false;
			this.FunctionDescriptionTextBox.Text = "Returns the average (arithmetic mean) of its arguments, which can be numbers or " +
				"names, arrays, or references that contain numbers.";
			// 
			// FunctionHelpLinkLabel
			// 
			this.FunctionHelpLinkLabel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.FunctionHelpLinkLabel.Location = new System.Drawing.Point(0, 200);
			this.FunctionHelpLinkLabel.Name = "FunctionHelpLinkLabel";
			this.FunctionHelpLinkLabel.Size = new System.Drawing.Size(112, 24);
			this.FunctionHelpLinkLabel.TabIndex = 9;
			this.FunctionHelpLinkLabel.TabStop = true;
			this.FunctionHelpLinkLabel.Text = "Help on this function";
			this.FunctionHelpLinkLabel.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.FunctionHelpLinkLabel_LinkClicked);
			// 
			// panel4
			// 
			this.panel4.Controls.Add(this.ultraLabel1);
			this.panel4.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panel4.Location = new System.Drawing.Point(0, 230);
			this.panel4.Name = "panel4";
			this.panel4.Size = new System.Drawing.Size(509, 32);
			this.panel4.TabIndex = 31;
			// 
			// ultraLabel1
			// 
			this.ultraLabel1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			appearance25.FontData.SizeInPoints = 10F;
			appearance25.ForeColor = System.Drawing.SystemColors.HotTrack;
			this.ultraLabel1.Appearance = appearance25;
			this.ultraLabel1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.ultraLabel1.Name = "ultraLabel1";
			this.ultraLabel1.Size = new System.Drawing.Size(509, 16);
			this.ultraLabel1.TabIndex = 30;
			this.ultraLabel1.Text = "<-- Double-click or drag items from the tree on the arguments above";
			// 
			// panel5
			// 
			this.panel5.Controls.Add(this.OKButton);
			this.panel5.Controls.Add(this.CancelBtn);
			this.panel5.Dock = System.Windows.Forms.DockStyle.Bottom;
			this.panel5.Location = new System.Drawing.Point(0, 262);
			this.panel5.Name = "panel5";
			this.panel5.Size = new System.Drawing.Size(509, 24);
			this.panel5.TabIndex = 28;
			// 
			// OKButton
			// 
			this.OKButton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.OKButton.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.OKButton.Location = new System.Drawing.Point(288, 0);
			this.OKButton.Name = "OKButton";
			this.OKButton.Size = new System.Drawing.Size(104, 23);
			this.OKButton.TabIndex = 26;
			this.OKButton.Text = "OK";
			this.OKButton.Click += new System.EventHandler(this.OKButton_Click);
			// 
			// CancelBtn
			// 
			this.CancelBtn.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.CancelBtn.Location = new System.Drawing.Point(400, 0);
			this.CancelBtn.Name = "CancelBtn";
			this.CancelBtn.Size = new System.Drawing.Size(104, 23);
			this.CancelBtn.TabIndex = 25;
			this.CancelBtn.Text = "Cancel";
			// 
			// ArgsImageList
			// 
			this.ArgsImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
			this.ArgsImageList.ImageSize = new System.Drawing.Size(16, 16);
			this.ArgsImageList.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ArgsImageList.ImageStream")));
			this.ArgsImageList.TransparentColor = System.Drawing.Color.Transparent;
			// 
			// FunctionBuilderDialog
			// 
			this.AcceptButton = this.OKButton;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 14);
			this.ClientSize = new System.Drawing.Size(672, 286);
			this.ControlBox = false;
			this.Controls.Add(this.panel1);
			this.Controls.Add(this.splitterMain);
			this.Controls.Add(this.operandsTree);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
			this.MinimizeBox = false;
			this.Name = "FunctionBuilderDialog";
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Function Builder";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FunctionBuilderDialog_Closing);
			this.Load += new System.EventHandler(this.Form1_Load);
			((System.ComponentModel.ISupportInitialize)(this.operandsTree)).EndInit();
			this.panel1.ResumeLayout(false);
			this.panel3.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.functionArgsGrid)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.ultraDataSource1)).EndInit();
			this.panel2.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.ArgumentDescriptionTextBox)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.FunctionDescriptionTextBox)).EndInit();
			this.panel4.ResumeLayout(false);
			this.panel5.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#region Properties

		/// <summary>
		/// Returns the function text built from the arguments entered.
		/// </summary>
		public string Function
		{
			get
			{
				System.Text.StringBuilder formula = new System.Text.StringBuilder();

				// Start with the function name
				//
				formula.Append(this.FunctionName);
				formula.Append("( ");

				int lastValidRowIndex;

				// Optional args functions, can have a variable number of argumens or a fixed number of 
				// optional args. 
				if (this.HasVariableNumerOfArgs)
				{
					// With a params-array argument, the formula runs to the last non-empty row at
					// or beyond the minimum, so trailing empty rows such as the template add row
					// are dropped.
					lastValidRowIndex = this.GetLastValidGridRowIndex();
				}
				else if (this.HasFixedOptionalArgs == true && this.AreNoOptionalArgsFilledIn())
				{
					// When a function has fixed optional args and none of them hold a value, only
					// the required args are emitted. For example, with min 2 and max 4, the last
					// index is 1, so the formula gets two arguments.
					lastValidRowIndex = this.FunctionMinArgs - 1; // - 1 because of the 0-based array index
				}
				else
				{
					// Otherwise every declared argument up to the maximum is emitted, including
					// empty optional ones, which then appear as empty values between commas.
					lastValidRowIndex = this.FunctionMaxArgs - 1; // - 1 because of the 0-based array index
				}



				// Loop through each row in the grid and append the current row's value.
				//
				for (int i = 0; i <= lastValidRowIndex; i++)
				{
					string value = this.GetArgValue( i );

					if ( i != 0 )
						formula.Append( ", " );

					if ( value == null )
						value = string.Empty;

					string compiledArg = this.formulaBuilderDialogInfo.CompileFormula( value );

					// If it's not a valid ultracalc argument (ie. not a cell reference, constant, or function),
					// then encase it in quotes so text will compile correctly.
					//
					if ( !string.IsNullOrEmpty( compiledArg ) )
					{
						double doubleValue = default( double );

						// Values that look like function calls are left unquoted.
						//
						if (value.Length == 0 ||
							(new Infragistics.Win.CalcEngine.UltraCalcValue(value).ToDouble(out doubleValue) == false && value.IndexOf("(") < 0))
						{
							// Quoting applies only when the compiler reported something for the
							// raw value (a non-empty compile result) and the value is empty, or is
							// neither a number nor contains "(". For example, abc becomes "abc",
							// 12 stays 12, and SUM(1) stays unquoted.
							value = Infragistics.Win.CalcEngine.RefParser.EscapeString(value, true);

							value = "\"" + value + "\"";
						}
					}

					// Need to escape all of the braces because the text is passed in to a format string.
					value = value.Replace("{", "{{");
					value = value.Replace("}", "}}");

					// The value is passed as a format string, so braces in every value, quoted or
					// not, are doubled above.
					formula.AppendFormat( value );

					formula.Append( " " );
				}

				formula.Append( ")" );

				return formula.ToString();
			}
		}

		private string[] FunctionArgDescriptors
		{
			get
			{
				if (this.functionArgDescriptors == null)
					this.functionArgDescriptors = this.formulaBuilderDialogInfo.GetFunctionArgDescriptors( this.function );

				return this.functionArgDescriptors;
			}
		}

		private string[] FunctionArgList
		{
			get
			{
				if (this.functionArgList == null)
					this.functionArgList = this.formulaBuilderDialogInfo.GetFunctionArgList( this.function );

				return this.functionArgList;
			}
		}

		private string FunctionDescription
		{
			get
			{
				if (this.functionDescription == null)
					this.functionDescription = this.formulaBuilderDialogInfo.GetFunctionDescription( this.function );

				return this.functionDescription;
			}
		}

		private string FunctionHelpUrl
		{
			get
			{
				if (this.functionHelpUrl == null)
					this.functionHelpUrl = this.formulaBuilderDialogInfo.GetFunctionHelpUrl( this.function );

				return this.functionHelpUrl;
			}
		}

		private int FunctionMaxArgs
		{
			get
			{
				// Nullable caches make each count come from formulaBuilderDialogInfo only once.
				// The string caches, by contrast, query again whenever the result was null.
				if (this.functionMaxArgs.HasValue == false)
					this.functionMaxArgs = this.formulaBuilderDialogInfo.GetFunctionMaxArgs( this.function );

				return this.functionMaxArgs.Value;
			}
		}

		private int FunctionMinArgs
		{
			get
			{
				if (this.functionMinArgs.HasValue == false)
					this.functionMinArgs = this.formulaBuilderDialogInfo.GetFunctionMinArgs( this.function );

				return this.functionMinArgs.Value;
			}
		}

		private string FunctionName
		{
			get
			{
				if (this.functionName == null)
					this.functionName = this.formulaBuilderDialogInfo.GetFunctionName( this.function );

				return this.functionName;
			}
		}

		private bool HasVariableNumerOfArgs
		{
			get
			{
				// The extra param array argument is the last row in the grid, 
				// just after all the names of the optional args.
				return this.FunctionMaxArgs == int.MaxValue;
			}
		}

		private bool HasFixedOptionalArgs
		{
			get
			{
				return (!this.HasVariableNumerOfArgs && this.FunctionMaxArgs > this.FunctionMinArgs);
			}
		}

		private bool AreAllOptionalArgsFilledIn()
		{
			// If the number of max args doesn't exist, we don't have any optional args.
			if (this.HasFixedOptionalArgs == false)
				return true;

			bool allOptionalArgsFilled = true;

			// Optional args are the expected to be the last args in the signature. If they
			// are all found then we don't care about validating them any further.
			//
			for ( int i = this.FunctionMinArgs; i < this.FunctionMaxArgs; i++)
			{
				string argVal = this.GetArgValue(i);

				if ( argVal == null || argVal.Length == 0)
				{
					allOptionalArgsFilled = false;
				}
			}

			return allOptionalArgsFilled;
		}

		private bool AreNoOptionalArgsFilledIn()
		{
			// If the number of max args doesn't exist, we don't have any optional args.
			if (this.HasFixedOptionalArgs == false)
				return true;

			bool allOptionalArgsFilled = true;

			// Optional args are the expected to be the last args in the signature. If they
			// are all found then we don't care about validating them any further.
			//
			for ( int i = this.FunctionMinArgs; i < this.FunctionMaxArgs; i++)
			{
				string argVal = this.GetArgValue(i);

				if ( argVal != null && argVal.Length > 0)
				{
					allOptionalArgsFilled = false;
				}
			}

			return allOptionalArgsFilled;
		}

		private Bitmap ArrowBitMap
		{
			get
			{
				if (this.arrowBitmap == null)
				{
					// Remap black to the control text color
					ColorMap map = new ColorMap();
					map.OldColor = Color.Black;
					map.NewColor = SystemColors.ControlText;
					ColorMap[] maps = new ColorMap[] { map };
					ImageAttributes attrs = new ImageAttributes();
					attrs.SetRemapTable(maps);

					// The arrow image's black is remapped to the system control text color so it
					// stays visible under other colour schemes. The bitmap is cached after the
					// first call.
					this.arrowBitmap = (Bitmap)Infragistics.Win.DrawUtility.CopyImage((Bitmap)this.ArgsImageList.Images[0], 
						attrs);
				}

				return this.arrowBitmap;
			}
		}

		private Bitmap BlankBitMap
		{
			get
			{
				if (this.blankBitmap == null)
				{
					// A transparent 16x16 image matches the arrow's size, so the name text does
					// not shift when rows switch between active and inactive.
					this.blankBitmap = new Bitmap( 16, 16 );
					Graphics gfx = Graphics.FromImage( this.blankBitmap );
					gfx.Clear ( Color.Transparent );
					gfx.Dispose();
				}

				return this.blankBitmap;
			}
		}
		#endregion //Properties

		#region Private Methods

		#region Events
		private void Form1_Load( object sender, System.EventArgs e )
		{
			// Apply the settings saved in the registry to the location and size of the form.
			this.ApplySettingsFromRegistry();

			// Fill the dialog from the function and the resources.
			this.InitializeUI();
		}

		private void FunctionBuilderDialog_Closing( object sender, System.ComponentModel.CancelEventArgs e )
		{
			// Layout and tree state are saved before the cancel check, so they are kept even when
			// the dialog is cancelled or the close is later aborted.
			this.SaveSettingsToRegistry();
			this.StoreTreeSettings();

			// Don't evaluate function signature if user hit the cancel button
			if (this.DialogResult == DialogResult.Cancel)
				return;

			// Check to see if any of the required args are not filled in.
			string errorMessage = this.ValidateArgs();

			if (errorMessage != null && errorMessage.Length > 0)
			{
				DialogResult retVal = UltraMessageBoxManager.Show(
					this,
					SR.GetString( "FunctionBuilderDialog_OK_Function_Errors_Warning", errorMessage ),
					SR.GetString( "FunctionBuilderDialog_OK_Function_Errors_Warning_Title" ),
					MessageBoxButtons.OKCancel );

				// Choosing Cancel in the warning keeps the dialog open; OK accepts the function
				// despite the missing arguments.
				if ( retVal == DialogResult.Cancel )
				{
					e.Cancel = true;
					return;
				}
			}
		}

		private void functionArgsGrid_InitializeLayout(object sender, Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs e)
		{

			// Fill in the captions from the resources
			//
			e.Layout.Bands[0].Columns[ "Name" ].Header.Caption = SR.GetString("FunctionBuilderDialog_ArgumentColumnTitle_Name");
			e.Layout.Bands[0].Columns[ "Value" ].Header.Caption = SR.GetString("FunctionBuilderDialog_ArgumentColumnTitle_Value");
			
			// The appearances are created once per layout. InitializeLayout can run again, and
			// existing entries are kept.
			if (e.Layout.Appearances.Exists("Active") == false)
			{
				Infragistics.Win.Appearance activeAppearance = e.Layout.Appearances.Add("Active");
				activeAppearance.BackColor = System.Drawing.SystemColors.Control;
				activeAppearance.Image = this.ArrowBitMap;
			}

			if (e.Layout.Appearances.Exists("Inactive") == false)
			{
				Infragistics.Win.Appearance inactiveAppearance = e.Layout.Appearances.Add("Inactive");
				inactiveAppearance.BackColor = System.Drawing.SystemColors.Control;
				inactiveAppearance.Image = this.BlankBitMap;
			}

			if (e.Layout.Appearances.Exists("ActiveRequired") == false)
			{
				Infragistics.Win.Appearance activeRequiredAppearance = e.Layout.Appearances.Add("ActiveRequired");
				activeRequiredAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True;
				activeRequiredAppearance.BackColor = System.Drawing.SystemColors.Control;
				activeRequiredAppearance.Image = this.ArrowBitMap;
			}

			if (e.Layout.Appearances.Exists("InactiveRequired") == false)
			{
				Infragistics.Win.Appearance inactiveRequiredAppearance = e.Layout.Appearances.Add("InactiveRequired");
				inactiveRequiredAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True;
				inactiveRequiredAppearance.BackColor = System.Drawing.SystemColors.Control;
				inactiveRequiredAppearance.Image = this.BlankBitMap;
			}

			e.Layout.Bands[0].Columns["Name"].TabStop = false;

			e.Layout.Bands[0].Columns["Name"].CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit;

			// This means we don't have a fixed number of args in this function
			if (this.HasVariableNumerOfArgs)
			{
				// Params-array functions get a fixed add row on top, through which further
				// repeated arguments are entered.
				e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnTop;
			}
			
		}

		private void functionArgsGrid_InitializeRow(object sender, Infragistics.Win.UltraWinGrid.InitializeRowEventArgs e)
		{
			// Determines which name editor style to display
			if (e.ReInitialize == false)
				VerifyActiveRowIndicator(e.Row, false);
		}
			
		private void functionArgsGrid_AfterRowActivate(object sender, System.EventArgs e)
		{
			// Current argument name

			UltraGrid grid = (sender as UltraGrid);

			this.ArgumentNameLabel.Text = grid.ActiveRow.Cells["Name"].Value.ToString();
			this.ArgumentDescriptionTextBox.Text = this.GetArgDescription( grid.ActiveRow.ListIndex );

			// Determines which argument label and name to display
			VerifyActiveRowIndicator(grid.ActiveRow, true);
		}

		private void functionArgsGrid_BeforeRowDeactivate(object sender, System.ComponentModel.CancelEventArgs e)
		{
			// Determines which name editor style to display
			UltraGrid grid = (sender as UltraGrid);

			VerifyActiveRowIndicator( grid.ActiveRow, false );
		}

		// Don't allow user to edit "Name" column.
		private void functionArgsGrid_BeforeCellActivate(object sender, Infragistics.Win.UltraWinGrid.CancelableCellEventArgs e)
		{
            if (e.Cell.Column.Key == "Name")
				e.Cancel = true;
		}


		private void functionArgsGrid_QueryContinueDrag(object sender, System.Windows.Forms.QueryContinueDragEventArgs e)
		{
			// Allow the user to cancel drag by hitting escape key
			if (e.EscapePressed)
				e.Action = DragAction.Cancel;

		}

		private void functionArgsGrid_DragOver(object sender, System.Windows.Forms.DragEventArgs e)
		{
			// The effect starts at None, so any early return refuses the drop; only string data
			// over a row allows Copy.
			e.Effect = DragDropEffects.None;

			bool isTypeSupported = e.Data.GetDataPresent(typeof(System.String));

			// If the target data isn't supported, then we can't drop.
			if (isTypeSupported == false)
				return;

			UltraGrid target = (sender as UltraGrid);

			UltraGridRow row = this.GetDropRow( target, e.X, e.Y );

			if ( row != null )
				e.Effect = DragDropEffects.Copy;
			
		}	
		private void functionArgsGrid_DragDrop(object sender, System.Windows.Forms.DragEventArgs e)
		{
			string referenceName = e.Data.GetData( typeof(System.String) ) as string;

			UltraGrid target = (sender as UltraGrid);

			UltraGridRow row = this.GetDropRow( target, e.X, e.Y );

			if ( row != null )
				this.InsertReferenceNameIntoArg( row, referenceName );
		}



		private void functionArgsGrid_InitializeTemplateAddRow(object sender, Infragistics.Win.UltraWinGrid.InitializeTemplateAddRowEventArgs e)
		{
			UltraGrid grid = sender as UltraGrid;

			// The add row is named as the next argument after the existing data rows. For example,
			// with 2 rows it is named for index 2.
			e.TemplateAddRow.Cells["Name"].Value = this.GetArgName( this.ultraDataSource1.Rows.Count );

			VerifyActiveRowIndicator(e.TemplateAddRow, false);
		}



		private void operandsTree_DoubleClick(object sender, System.EventArgs e)
		{
			UltraTree control = this.operandsTree;

			// The node under the pointer when the click happened is used, not the selection; a
			// double-click outside a reference node does nothing.
			ReferenceTreeNode node = control.UIElement.LastElementEntered.GetContext(typeof(Infragistics.Win.UltraWinTree.UltraTreeNode)) as ReferenceTreeNode;

			if (node == null)
				return;

			this.OnOperandChosen(node);
		}

		private void operandsTree_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if (e.KeyCode == Keys.Return)
			{
				UltraTree tree = this.operandsTree;
				
				if (tree.SelectedNodes.Count == 0)
					return;

				ReferenceTreeNode node = tree.SelectedNodes[0] as ReferenceTreeNode;
				
				if (node == null)
					return;

				this.OnOperandChosen(node);

			}
		}

		private void OKButton_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		private void FunctionHelpLinkLabel_LinkClicked(object sender, System.Windows.Forms.LinkLabelLinkClickedEventArgs e)
		{
			// Setting the visited boolean to true will cause the link to show as having been visited
			//
			this.FunctionHelpLinkLabel.Links[this.FunctionHelpLinkLabel.Links.IndexOf(e.Link)].Visited = true;

			System.Diagnostics.Process.Start(e.Link.LinkData.ToString());
		}
		#endregion 

		private void InitializeUI()
		{
			this.functionArgsGrid.Text = this.FunctionName;
			this.FunctionDescriptionTextBox.Text = this.FunctionDescription;

			// Populate the tree of references that can be chosen.
			//
			this.formulaBuilderDialogInfo.PopulateOperandsTree(this.operandsTree);

			// The drag helper is created after the tree is populated.
			this.operandTreeDragHelper = new OperandTreeDragHelper(this.operandsTree);

			this.PopulateInitialArgs();

			this.InitializeDialogStrings();

			// The tree state is restored only after the tree has been filled by
			// PopulateOperandsTree.
			this.ReStoreTreeSettings();

			// auto resize the first column to be just wide enough to show the entire value
			this.functionArgsGrid.DisplayLayout.Bands[0].Columns["Name"].PerformAutoResize(PerformAutoSizeType.VisibleRows);
		}

		private void InitializeDialogStrings()
		{
			// Fill in the text from the resources
			//
			this.ultraLabel1.Text = SR.GetString("FunctionBuilderDialog_HelpText1");

			this.OKButton.Text = SR.GetString("FunctionBuilderDialog_OK");

			this.CancelBtn.Text = SR.GetString("FunctionBuilderDialog_Cancel");

			this.Text = SR.GetString( "FunctionBuilderDialog_Title" );

			this.DescriptionLabel.Text = SR.GetString("FunctionBuilderDialog_Description_Label");


			string helpUrl = this.FunctionHelpUrl;
			// When the function has no help URL, the link is hidden even if ShowHelpLinks made it
			// visible in the constructor.
			if (helpUrl == null || helpUrl.Length == 0)
				this.FunctionHelpLinkLabel.Visible = false;
			else
			{
				this.FunctionHelpLinkLabel.Text = SR.GetString( "FunctionBuilderDialog_HelpOnFunctionLink" );
				// The link spans the whole localized text and carries the URL that is opened on
				// click.
				this.FunctionHelpLinkLabel.Links.Add( 0, this.FunctionHelpLinkLabel.Text.Length, helpUrl );
			}

			// Accessibility
			this.AccessibleName			= this.Text;
			this.AccessibleDescription	= SR.GetString("FunctionBuilderDialog_AccessibleDescription");
		}
		private void PopulateInitialArgs()
		{
			this.ultraDataSource1.Rows.Clear();

			// In the case of one of UltraCalc functions that uses a params array for the last arg,
			// we might not have any items. 
			int numRows = this.HasVariableNumerOfArgs ? 
				this.FunctionArgList.Length - 1 : this.FunctionMaxArgs;

			// Populate the grid and create a new row for every argument passed in.
			//
			for (int i = 0; i < numRows; i++)
			{
				UltraDataRow newRow = this.ultraDataSource1.Rows.Add();
				newRow["Name"] = this.GetArgName( i );
			}


			// Activate the first row, or if no rows exist, activate the template add row if it exists.
			if (this.functionArgsGrid.Rows.Count > 0)
				this.functionArgsGrid.Rows[0].Activate();
			else if (this.functionArgsGrid.Rows.TemplateAddRow != null)
				this.functionArgsGrid.Rows.TemplateAddRow.Activate();

			if (this.HasVariableNumerOfArgs)
			{
				// If we don't reinitialize the template add row here, then the value
				// of the first template add row cell won't be set.
				this.functionArgsGrid.Rows.TemplateAddRow.Refresh(RefreshRow.FireInitializeRow);
			}
		}

		// Returns the display name of the argument at the specified index.
		//
		private string GetArgName(int index)
		{
			string result = null;
			int maxIndexOfSimpleArg = this.FunctionArgDescriptors.Length - 1;

			// If the index specified is greater than the last index in the functionArgsDescriptor,
			// we know it is refering to the last item which is a params array and is able to contain
			// any number of args.
			if (this.HasVariableNumerOfArgs == true &&
				index >= maxIndexOfSimpleArg)
			{
				result = this.FunctionArgList[maxIndexOfSimpleArg];

				// Put the index into the string.
				if (result != null)
				{
					// the index of the argument relative to 0 or 1, depending on the function
					// parameters.
					int relativeIndex = index - maxIndexOfSimpleArg;

					//Take into account if the function arguments
					//are numbered starting with 1 or 0
					if (this.IsArgumentNumberingOneBased(index) == true)
						relativeIndex++;

					// The arg-list entry is used as a format string with {0} for the number, so a
					// brace in the name that is not a placeholder makes string.Format throw.
					result = string.Format(result, relativeIndex);
				}
			}
			else
			{

				result = this.FunctionArgList[index];
			}


			// When a name is empty or null, it falls back to "Arg" plus the zero-based row index.
			if (result == null || result.Length == 0)
				return "Arg" + index.ToString();
			else
				return result;
		}

		// Returns the description of the argument at the specified index.
		//
		private string GetArgDescription(int index)
		{
			string result = null;
			int maxIndexOfSimpleArg = this.FunctionArgDescriptors.Length - 1;

			if (this.HasVariableNumerOfArgs == true &&
				index >= maxIndexOfSimpleArg)
			{
				result = this.FunctionArgDescriptors[maxIndexOfSimpleArg];

				// Put the index into the string.
				if (result != null)
				{
					// the index of the argument relative to 0 or 1, depending on the function
					// parameters.
					int relativeIndex = index - maxIndexOfSimpleArg;

					//Take into account if the function arguments
					//are numbered starting with 1 or 0
					if (this.IsArgumentNumberingOneBased(index) == true)
						relativeIndex++;

					// The same numbering rule as GetArgName is applied to the descriptor template.
					result = string.Format(result, relativeIndex);
				}
			}
			else
			{
				result = this.FunctionArgDescriptors[index];
			}

			if (result == null || result.Length == 0)
				return "Arg" + index.ToString();
			else
				return result;
		}

		//Checks for the presence of the OneBasedArgumentNumberingAttribute
		//to determine if the function numbers its arguments based on 0 or 1
		//where the value of the ArgumentIndex matches the index argument.
		private bool IsArgumentNumberingOneBased(int index)
		{
			Type functionType = this.function.GetType();
			object[] attribs = functionType.GetCustomAttributes(typeof(Infragistics.Win.CalcEngine.OneBasedArgumentNumberingAttribute), true);
			foreach (Infragistics.Win.CalcEngine.OneBasedArgumentNumberingAttribute aa in attribs)
			{
				if (aa.ArgumentIndex == index)
					return true;
			}
			return false;
		}


		// This method places a reference into the arg value in the currently active row.
		private bool InsertReferenceNameIntoCurrentArg(string referenceName)
		{
			if ( this.functionArgsGrid.ActiveRow == null )
			{
                UltraMessageBoxManager.Show(this,"No active Argument. Choose a function argument by click on it's row in the list", "Error");

				return false;
			}
			
			return this.InsertReferenceNameIntoArg(this.functionArgsGrid.ActiveRow, referenceName);
		}

		// This method places a reference into the value of the arg passed in
		private bool InsertReferenceNameIntoArg(UltraGridRow row, string referenceName)
		{
			object formulaProviderReference = this.formulaBuilderDialogInfo.FormulaProviderReference;
			string compareReference = this.formulaBuilderDialogInfo.GetAbsoluteName( formulaProviderReference );

			// This rejects a reference equal to the absolute name of the formula's own target,
			// which would make the formula refer to itself.
			if ( referenceName == compareReference )
			{
				UltraMessageBoxManager.Show( this, "A formula should never reference itself. This will create a circular reference.", "Warning", 
					MessageBoxButtons.OK, MessageBoxIcon.Warning );


				return false;
			}

			// Activate the current argument 
			row.Activate();

			// Append the reference to the value of the Input cell
			UltraGridCell cell = row.Cells["Value"];
			// The reference is appended in square brackets to any text already in the cell, so
			// repeated picks accumulate in the same argument rather than replace it.
			cell.Value = cell.Value + string.Format( "[{0}]", referenceName );

			// Committing the row right away makes the grid's row values, which are later read by
			// Function and ValidateArgs, include the inserted reference.
			row.Update();

			return true;
		}

		// Returns the value of the gridrow at the index specified.
		private string GetArgValue(int index)
		{
			UltraGridRow row = this.functionArgsGrid.Rows[index];

			// A DBNull cell becomes an empty string through ToString, so callers' empty checks
			// cover unset cells. A null Value would throw here.
			string argValue = (row.Cells["Value"].Value).ToString().Trim();

			return argValue;
		}

		private bool IgnoreLastArg
		{
			get
			{
				// This means the functions don't have a fixed number of args.
				if (this.HasVariableNumerOfArgs == false)
					return false;

				// Only ignore the template add row if their are at least the minimum number of rows.
				int lastRow = this.functionArgsGrid.Rows.Count -1 ;

				// While there are no more rows than the minimum, the last row is never treated as
				// ignorable.
				if (lastRow < this.FunctionMinArgs)
					return false;

				// Get the value from the last empty row. 
				string argValue = GetArgValue( lastRow );

				bool isRowEmpty = (argValue == null || argValue.Length == 0);
				
				return isRowEmpty;
			}


		}

		private int GetLastValidGridRowIndex()
		{
			int lastRow = this.functionArgsGrid.Rows.Count -1 ;

            // This is not a special case.
			if (this.HasVariableNumerOfArgs == false)
				return lastRow;


			// The scan stops at the minimum arg count, so required rows are never skipped. If
			// every row from there up is empty, only the required rows are kept.
			for (int i = lastRow; i >= this.FunctionMinArgs; i--)
			{
				string argValue = (this.functionArgsGrid.Rows[i].Cells["Value"].Value).ToString().Trim();
				
				if (argValue != null && argValue.Length > 0 )
					return i;
			}

			return Math.Min(lastRow, this.FunctionMinArgs - 1);
		}

		private string ValidateArgs()
		{
			// Check to see if the row is empty to add ultracalc code or not (since this is a template row).
			if (  this.functionArgsGrid.ActiveRow != null && 
				  this.functionArgsGrid.ActiveRow.IsAddRow )
			{
				// An add row left empty is cancelled before UpdateData, so that an untouched
				// template row is not committed as an extra empty argument.
				if (this.functionArgsGrid.ActiveRow.Cells[1].Value == DBNull.Value ||
					this.functionArgsGrid.ActiveRow.Cells[1].Value == null ||
					this.functionArgsGrid.ActiveRow.Cells[1].Value.ToString().Trim().Length == 0 )
				{
					this.functionArgsGrid.ActiveRow.CancelUpdate();
				}
			}
			
			this.functionArgsGrid.UpdateData();

			int endIndex;

			// For fixed-arg functions, only the required args, 0 through min-1, must be filled
			// here; optional ones are checked below as a group.
			if (this.HasVariableNumerOfArgs)
				endIndex = this.GetLastValidGridRowIndex();
			else
				endIndex = this.FunctionMinArgs - 1;

			System.Text.StringBuilder errorMessage = new System.Text.StringBuilder();

			// Loop through all the values and look for any nulls/empty arguments.
			for (int i = 0; i <= endIndex; i++)
			{
				string argValue = this.GetArgValue( i );

				if (argValue == null || argValue.Length == 0)
				{
					if ( errorMessage.Length != 0 )
						errorMessage.Append( Environment.NewLine );

					errorMessage.AppendFormat(
						SR.GetString("FunctionBuilderDialog_OK_ArgumentNotFilledIn"),
						this.GetArgName(i));
				}
			}

			// Optional args are the expected to be the last args in the signature. If they
			// are all found then we don't care about validating them any further.
			if (this.AreAllOptionalArgsFilledIn() == false &&
				this.AreNoOptionalArgsFilledIn() == false)
			{
				for (int i = this.FunctionMinArgs; i < this.FunctionMaxArgs; i++)
				{
					string argValue = this.GetArgValue( i );

					if (argValue == null || argValue.Length == 0)
					{
						if ( errorMessage.Length != 0 )
							errorMessage.Append( Environment.NewLine );

						errorMessage.AppendFormat(
							SR.GetString("FunctionBuilderDialog_OK_ArgumentNotFilledIn"),
							this.GetArgName(i));
					}
				}
			}

			return errorMessage.ToString();
		}

		#region Drag n' Drop Methods
		private UltraGridRow GetDropRow(UltraGrid grid, int X, int Y)
		{
			if (grid == null ||
				grid.DisplayLayout == null ||
				grid.DisplayLayout.UIElement == null)
				return null;

			Point mouseDown = grid.PointToClient(new Point(X, Y));

			UIElement mouseElement = grid.DisplayLayout.UIElement.ElementFromPoint(mouseDown);

			if (mouseElement == null)
				return null;

            // dont drop anything on headers
			if (mouseElement is HeaderUIElementBase ||
				mouseElement.GetAncestor(typeof(HeaderUIElementBase)) != null)
			{
				return null;
			}

			UltraGridRow row = mouseElement.GetContext(typeof(UltraGridRow)) as UltraGridRow;

			if (row != null)
				return row;

			return null;
		}
		#endregion

		private void VerifyActiveRowIndicator(UltraGridRow row, bool active)
		{
			// Determines which appearance to show
			string appearanceKey = null;
			if (active == true)
				appearanceKey = "Active";
			else
				appearanceKey = "Inactive";

			// The template add row has no list index, so it takes the index of the next row to be
			// added, the collection count, to decide whether it is required.
			int index = row.IsTemplateAddRow?row.ParentCollection.Count:row.Index;

			// Rows below the minimum arg count use the bold "Required" variant of the appearance,
			// so the four keys must all exist in the layout's appearances.
			if (index < this.FunctionMinArgs)
				appearanceKey += "Required";

			// Set the row's appearance from the grid display layout
			row.Cells["Name"].Appearance = this.functionArgsGrid.DisplayLayout.Appearances[appearanceKey];
		}

		private void OnOperandChosen(ReferenceTreeNode node)
		{
			bool result = this.InsertReferenceNameIntoCurrentArg(node.RelativeName);

			if (result == true)
			{
				// After a successful insert, focus moves to the next visible row in edit mode, so
				// successive tree picks fill consecutive arguments.
				UltraGridRow nextRow = this.functionArgsGrid.Rows.GetRowAtVisibleIndexOffset(this.functionArgsGrid.ActiveRow, 1);

				if (nextRow != null)
				{
					this.functionArgsGrid.ActiveRow = nextRow;

					this.functionArgsGrid.ActiveCell = this.functionArgsGrid.ActiveRow.Cells["Value"];

					this.functionArgsGrid.Focus();

					functionArgsGrid.PerformAction(UltraGridAction.EnterEditMode);
				}
			}
		}

		private void ApplySettingsFromRegistry()
		{
			RegistryKey fbKey = null;

			try
			{
				// CreateSubKey opens the key or creates it, so the first run simply uses the
				// current form values as defaults.
				fbKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(DESIGNER_REG_KEY);

				if (fbKey != null)
				{
					// first apply the last known right/top coordinates
					int x = Convert.ToInt32( fbKey.GetValue("DialogX", this.Left) );
					int y = Convert.ToInt32( fbKey.GetValue("DialogY", this.Top ) );

                    // Only use the saved location if it lies on a screen.
					Point formPoint = new Point(x, y);
					// A saved location counts only if it lies inside the bounds of the screen
					// nearest to it. Otherwise the dialog falls back to the origin, so it never
					// opens off-screen after a monitor change.
					Screen formScreen = Screen.FromPoint(formPoint);
					if (formScreen.Bounds.Contains(formPoint))
						this.Location = formPoint;
					else
                        this.Location = new Point(0, 0);

					// now get the last know width and height
					int formWidth  = Convert.ToInt32( fbKey.GetValue("DialogWidth", this.Width ) );
					int formHeight = Convert.ToInt32( fbKey.GetValue("DialogHeight",this.Height) );

					// set the width and height that we got from the registry
					this.ClientSize = new System.Drawing.Size(formWidth, formHeight);

					// resuse the vars to get and set splitter positions
					x = Convert.ToInt32( fbKey.GetValue("SplitterMainPosition", this.splitterMain.SplitPosition) );
					this.splitterMain.SplitPosition = x;
					
					x = Convert.ToInt32( fbKey.GetValue("SplitterArgsPosition", this.splitterArgs.SplitPosition) );
					this.splitterArgs.SplitPosition  = x;
				}
			}
			finally
			{
				if (fbKey != null)
					fbKey.Close();
			}
		}

		private void SaveSettingsToRegistry()
		{
			RegistryKey fbKey = null;

			try
			{
				fbKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(DESIGNER_REG_KEY);

				if (fbKey != null)
				{
					// save form location, bounds, and splitter positions
					fbKey.SetValue("DialogX",		   this.Location.X);
					fbKey.SetValue("DialogY",		   this.Location.Y);
					fbKey.SetValue("DialogWidth",      this.ClientSize.Width);
					fbKey.SetValue("DialogHeight",     this.ClientSize.Height);
					fbKey.SetValue("SplitterMainPosition", this.splitterMain.SplitPosition);
					fbKey.SetValue("SplitterArgsPosition",  this.splitterArgs.SplitPosition);
				}
			}
			finally
			{
				if (fbKey != null)
					fbKey.Close();
			}
		}

		private void StoreTreeSettings()
		{
			// Store the tree settings (scroll position, etc) in a static on the UITypeEditor
			// so that they can be restored the next time the dialog is shown.
			if (FormulaUITypeEditor.functionBuilderOperandsTreeStateManager == null)
				FormulaUITypeEditor.functionBuilderOperandsTreeStateManager = new TreeStateManager();

			FormulaUITypeEditor.functionBuilderOperandsTreeStateManager.Store(this.operandsTree);
		}

		private void ReStoreTreeSettings()
		{
			if (FormulaUITypeEditor.functionBuilderOperandsTreeStateManager != null)
				FormulaUITypeEditor.functionBuilderOperandsTreeStateManager.ReStore(this.operandsTree);
		}


		#endregion //Private Methods
	}
}
