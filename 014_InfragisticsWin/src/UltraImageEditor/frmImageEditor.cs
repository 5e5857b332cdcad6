/*
 * Hosts an image-editing control in a dialog that has a toolbar of tools, a color panel on the
 * left and a status strip showing the current tool, the pixel under the mouse and the image size.
 * Toolbar clicks, keyboard shortcuts and startup code all go through toolBar1_ButtonClick, which
 * switches on the key cached in each item's Tag and then sets the editor's mode, brush size or
 * zoom, or runs an edit command. A color chosen in the selector goes to both the editor and the
 * color indicator, and editor events call SynchronizeUI to copy the editor's state back into the
 * indicator and status panels. Window bounds, tool, colors, brush size and font are read from a
 * per-user registry key on Load and written back on Closing. The Image property hands the edited
 * image to the caller unless the close discarded it.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Text;
using System.Windows.Forms;
using Win32 = Microsoft.Win32;
using Infragistics.Shared;
using Infragistics.Win.UltraMessageBox;

namespace Infragistics.Win.UltraImageEditor
{
    /// <summary>
    /// Image editor dialog form
    /// </summary>
    internal class frmImageEditor : System.Windows.Forms.Form
    {
		/// <summary>
		/// Holds every tool button; its ItemClicked event is the main entry point for user
		/// commands, and other code calls the same handler with synthesized event arguments.
		/// </summary>
		private System.Windows.Forms.ToolStrip toolBar1;
        private System.Windows.Forms.ImageList imageList1;
        private System.Windows.Forms.ToolStripButton ColorSelect;
        private System.Windows.Forms.ToolStripButton DrawAirbrush;
        private System.Windows.Forms.ToolStripButton DrawArc;
        private System.Windows.Forms.ToolStripButton DrawBrush;
        private System.Windows.Forms.ToolStripButton DrawEllipseOutline;
        private System.Windows.Forms.ToolStripButton DrawFilledEllipse;
        private System.Windows.Forms.ToolStripButton DrawFilledEllipseWithOutline;
        private System.Windows.Forms.ToolStripButton DrawFilledRectangle;
        private System.Windows.Forms.ToolStripButton DrawFilledRectangleWithOutline;
        private System.Windows.Forms.ToolStripButton DrawLine;
        private System.Windows.Forms.ToolStripButton DrawPoint;
        private System.Windows.Forms.ToolStripButton DrawRectangleOutline;
        private System.Windows.Forms.ToolStripButton DrawText;
        private System.Windows.Forms.ToolStripButton Fill;
        private System.Windows.Forms.ToolStripButton SelectRectangle;
        private System.Windows.Forms.ToolStripButton Erase;
        private System.Windows.Forms.ToolStripSeparator separator1;
        private System.Windows.Forms.ToolStripSeparator separator2;
        private System.Windows.Forms.ToolStripSeparator separator3;
        private System.Windows.Forms.ToolStripButton SmallBrush;
        private System.Windows.Forms.ToolStripButton MediumBrush;
        private System.Windows.Forms.ToolStripButton LargeBrush;
        /// <summary>
        /// Filled at Load with one item per gradient style that has a localized label; each item's
        /// MergeIndex carries that style's numeric enum value.
        /// </summary>
        private System.Windows.Forms.ContextMenuStrip mnuGradientStyles;
        private System.Windows.Forms.ToolStripDropDownButton GradientStyleTool;
        private System.Windows.Forms.ToolStripSeparator separator4;
        private System.Windows.Forms.ToolStripButton CopyTool;
        private System.Windows.Forms.ToolStripButton CutTool;
        private System.Windows.Forms.ToolStripButton PasteTool;
        private System.Windows.Forms.ToolStripButton UndoTool;
        private System.Windows.Forms.ToolStripButton RedoTool;
        private System.Windows.Forms.ToolStripSeparator separator5;
        private System.Windows.Forms.ToolStripButton RotateLeftTool;
        private System.Windows.Forms.ToolStripButton RotateRightTool;
        private System.Windows.Forms.ToolStripButton ZoomInTool;
        private System.Windows.Forms.ToolStripButton ZoomOutTool;
        private System.Windows.Forms.ToolStripButton ZoomFitTool;
        private System.Windows.Forms.ToolStripSeparator separator6;
        private System.Windows.Forms.StatusStrip statusBar1;
        private System.Windows.Forms.Panel pnlMain;
        /// <summary>
        /// Shows the pixel under the mouse, updated from the editor's MouseVirtualPositionChanged
        /// event.
        /// </summary>
        private System.Windows.Forms.ToolStripStatusLabel positionPanel;
        /// <summary>
        /// Shows the description of the last handled button, or of the editor's mode after
        /// SynchronizeUI runs.
        /// </summary>
        private System.Windows.Forms.ToolStripStatusLabel currentToolPanel;
        /// <summary>
        /// Shows the image size; it is refreshed on Load, after a dimension change and in
        /// SynchronizeUI.
        /// </summary>
        private System.Windows.Forms.ToolStripStatusLabel dimensionsPanel;

        /// <summary>
        /// Checks on click, and its Checked state is kept paired with the editor's DrawPixelGrid
        /// flag.
        /// </summary>
        private System.Windows.Forms.ToolStripButton ShowPixelGridTool;
        private System.Windows.Forms.ToolStripSeparator separator7;
        private System.Windows.Forms.ToolStripButton InvertColorsTool;
        private System.Windows.Forms.ToolStripButton SetImageDimensions;
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Initializes a new instance of <see cref="frmImageEditor"/>
        /// </summary>
        public frmImageEditor()
        {
            //
            // Required for Windows Form Designer support
            //
            InitializeComponent();

            // Runs over every item, separators and the drop-down included, so each one ends up
            // with its designer Text stored in Tag.
            foreach (ToolStripItem item in this.toolBar1.Items)
            {
                // Cache the text of the item, because it is expensive to retrieve repeatedly
                item.Tag  = item.Text;

                // Clearing Text leaves image-only buttons, so from here on only Tag holds the key
                // that toolBar1_ButtonClick and SynchronizeUI switch on; these Tag strings must
                // stay equal to the case labels in the click handler.
                item.Text = null;

				// We need to be able to see all the buttons.
				item.Overflow = ToolStripItemOverflow.Never;
            }

            // There is no reason to resize the image repeatedly. Just get the size of the image from the ImageList and set it once
            this.toolBar1.ImageScalingSize = this.toolBar1.ImageList.ImageSize;
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose( bool disposing )
        {
            // Managed resources are released only on explicit disposal. The ColorSelected handler
            // attached in frmImageEditor_Load is detached, the text toolbar is disposed if one was
            // made, and the designer container is disposed.
            if (disposing)
            {
                this.colorSelector1.ColorSelected -= new ColorSelectedEventHandler(colorSelector1_ColorSelected);

                // Cleanup the text toolbar, if any.
                if (this.textToolbarForm != null)
                {
                    // The toolbar form is created on demand by the TextToolbar property, so it is
                    // disposed here and the field is cleared, which makes the property build a
                    // fresh one if it is asked again.
                    this.textToolbarForm.Dispose();
                    this.textToolbarForm = null;
                }

                if (components != null)
                    components.Dispose();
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
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(frmImageEditor));
            this.toolBar1 = new System.Windows.Forms.ToolStrip();
            this.SelectRectangle = new System.Windows.Forms.ToolStripButton();
            this.Erase = new System.Windows.Forms.ToolStripButton();
            this.EraseColor = new System.Windows.Forms.ToolStripButton();
            this.ColorSelect = new System.Windows.Forms.ToolStripButton();
            this.DrawPoint = new System.Windows.Forms.ToolStripButton();
            this.DrawAirbrush = new System.Windows.Forms.ToolStripButton();
            this.Fill = new System.Windows.Forms.ToolStripButton();
            this.DrawLine = new System.Windows.Forms.ToolStripButton();
            this.DrawArc = new System.Windows.Forms.ToolStripButton();
            this.DrawBrush = new System.Windows.Forms.ToolStripButton();
            this.separator1 = new System.Windows.Forms.ToolStripSeparator();
            this.DrawEllipseOutline = new System.Windows.Forms.ToolStripButton();
            this.DrawFilledEllipse = new System.Windows.Forms.ToolStripButton();
            this.DrawFilledEllipseWithOutline = new System.Windows.Forms.ToolStripButton();
            this.DrawRectangleOutline = new System.Windows.Forms.ToolStripButton();
            this.DrawFilledRectangle = new System.Windows.Forms.ToolStripButton();
            this.DrawFilledRectangleWithOutline = new System.Windows.Forms.ToolStripButton();
            this.separator2 = new System.Windows.Forms.ToolStripSeparator();
            this.DrawText = new System.Windows.Forms.ToolStripButton();
            this.separator3 = new System.Windows.Forms.ToolStripSeparator();
            this.SmallBrush = new System.Windows.Forms.ToolStripButton();
            this.MediumBrush = new System.Windows.Forms.ToolStripButton();
            this.LargeBrush = new System.Windows.Forms.ToolStripButton();
            this.separator4 = new System.Windows.Forms.ToolStripSeparator();
            this.GradientStyleTool = new System.Windows.Forms.ToolStripDropDownButton();
            this.mnuGradientStyles = new System.Windows.Forms.ContextMenuStrip();
            this.InvertColorsTool = new System.Windows.Forms.ToolStripButton();
            this.separator5 = new System.Windows.Forms.ToolStripSeparator();
            this.CopyTool = new System.Windows.Forms.ToolStripButton();
            this.CutTool = new System.Windows.Forms.ToolStripButton();
            this.PasteTool = new System.Windows.Forms.ToolStripButton();
            this.UndoTool = new System.Windows.Forms.ToolStripButton();
            this.RedoTool = new System.Windows.Forms.ToolStripButton();
            this.separator6 = new System.Windows.Forms.ToolStripSeparator();
            this.RotateLeftTool = new System.Windows.Forms.ToolStripButton();
            this.RotateRightTool = new System.Windows.Forms.ToolStripButton();
            this.ZoomInTool = new System.Windows.Forms.ToolStripButton();
            this.ZoomOutTool = new System.Windows.Forms.ToolStripButton();
            this.ZoomFitTool = new System.Windows.Forms.ToolStripButton();
            this.separator7 = new System.Windows.Forms.ToolStripSeparator();
            this.ShowPixelGridTool = new System.Windows.Forms.ToolStripButton();
            this.SetImageDimensions = new System.Windows.Forms.ToolStripButton();
            this.separator8 = new System.Windows.Forms.ToolStripSeparator();
            this.ImageCapture = new System.Windows.Forms.ToolStripButton();
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.statusBar1 = new System.Windows.Forms.StatusStrip();
            this.currentToolPanel = new System.Windows.Forms.ToolStripStatusLabel();
            this.positionPanel = new System.Windows.Forms.ToolStripStatusLabel();
            this.dimensionsPanel = new System.Windows.Forms.ToolStripStatusLabel();
            this.pnlMain = new System.Windows.Forms.Panel();
            this.ultraImageEditor1 = new Infragistics.Win.UltraImageEditor.UltraImageEditor();
            this.splitter2 = new System.Windows.Forms.Splitter();
            this.pnlLeft = new System.Windows.Forms.Panel();
            this.selectedColorIndicator1 = new Infragistics.Win.UltraImageEditor.SelectedColorIndicator();
            this.colorSelector1 = new Infragistics.Win.UltraImageEditor.ColorSelector();
            this.pnlMain.SuspendLayout();
            this.pnlLeft.SuspendLayout();
            this.SuspendLayout();
            // 
            // toolBar1
            // 
            this.toolBar1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
						this.SelectRectangle,
						this.Erase,
                        this.EraseColor,
						this.ColorSelect,
						this.DrawPoint,
						this.DrawAirbrush,
						this.Fill,
						this.DrawLine,
						this.DrawArc,
						this.DrawBrush,
						this.separator1,
						this.DrawEllipseOutline,
						this.DrawFilledEllipse,
						this.DrawFilledEllipseWithOutline,
						this.DrawRectangleOutline,
						this.DrawFilledRectangle,
						this.DrawFilledRectangleWithOutline,
						this.separator2,
						this.DrawText,
						this.separator3,
						this.SmallBrush,
						this.MediumBrush,
						this.LargeBrush,
						this.separator4,
						this.GradientStyleTool,
						this.InvertColorsTool,
						this.separator5,
						this.CopyTool,
						this.CutTool,
						this.PasteTool,
						this.UndoTool,
						this.RedoTool,
						this.separator6,
						this.RotateLeftTool,
						this.RotateRightTool,
						this.ZoomInTool,
						this.ZoomOutTool,
						this.ZoomFitTool,
						this.separator7,
						this.ShowPixelGridTool,
						this.SetImageDimensions,
						this.separator8,
						this.ImageCapture});
            this.toolBar1.ImageScalingSize = new System.Drawing.Size(24, 24);
            this.toolBar1.ImageList = this.imageList1;
            this.toolBar1.Name = "toolBar1";
            this.toolBar1.ShowItemToolTips = true;
            this.toolBar1.Size = new System.Drawing.Size(568, 75);
            this.toolBar1.TabIndex = 4;
            this.toolBar1.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.toolBar1_ButtonClick);
            // 
            // SelectRectangle
            // 
            this.SelectRectangle.ImageIndex = 20;
            this.SelectRectangle.Text = "SelectRectangle";
            this.SelectRectangle.ToolTipText = "Select";
            // 
            // Erase
            // 
            this.Erase.ImageIndex = 17;
            this.Erase.Text = "Erase";
            // 
            // EraseColor
            // 
            this.EraseColor.ImageIndex = 36;
            this.EraseColor.Text = "EraseColor";
            // 
            // ColorSelect
            // 
            this.ColorSelect.ImageIndex = 1;
            this.ColorSelect.Text = "ColorSelect";
            this.ColorSelect.ToolTipText = "Pick color";
            // 
            // DrawPoint
            // 
            this.DrawPoint.ImageIndex = 11;
            this.DrawPoint.Text = "DrawPoint";
            this.DrawPoint.ToolTipText = "Pencil";
            // 
            // DrawAirbrush
            // 
            this.DrawAirbrush.ImageIndex = 2;
            this.DrawAirbrush.Text = "DrawAirbrush";
            this.DrawAirbrush.ToolTipText = "Airbrush";
            // 
            // Fill
            // 
            this.Fill.ImageIndex = 19;
            this.Fill.Text = "Fill";
            this.Fill.ToolTipText = "Fill With Color";
            // 
            // DrawLine
            // 
            this.DrawLine.ImageIndex = 10;
            this.DrawLine.Text = "DrawLine";
            this.DrawLine.ToolTipText = "Draw a line";
            // 
            // DrawArc
            // 
            this.DrawArc.ImageIndex = 3;
            this.DrawArc.Text = "DrawArc";
            this.DrawArc.ToolTipText = "Draw an arc";
            // 
            // DrawBrush
            // 
            this.DrawBrush.ImageIndex = 4;
            this.DrawBrush.Text = "DrawBrush";
            this.DrawBrush.ToolTipText = "Draw with a brush";
            // 
            // DrawEllipseOutline
            // 
            this.DrawEllipseOutline.ImageIndex = 5;
            this.DrawEllipseOutline.Text = "DrawEllipseOutline";
            this.DrawEllipseOutline.ToolTipText = "Draw an elliptical outline";
            // 
            // DrawFilledEllipse
            // 
            this.DrawFilledEllipse.ImageIndex = 6;
            this.DrawFilledEllipse.Text = "DrawFilledEllipse";
            this.DrawFilledEllipse.ToolTipText = "Draw a filled ellipse";
            // 
            // DrawFilledEllipseWithOutline
            // 
            this.DrawFilledEllipseWithOutline.ImageIndex = 7;
            this.DrawFilledEllipseWithOutline.Text = "DrawFilledEllipseWithOutline";
            this.DrawFilledEllipseWithOutline.ToolTipText = "Draw a filled ellipse with an outline";
            // 
            // DrawRectangleOutline
            // 
            this.DrawRectangleOutline.ImageIndex = 12;
            this.DrawRectangleOutline.Text = "DrawRectangleOutline";
            this.DrawRectangleOutline.ToolTipText = "Draw a rectangular outline";
            // 
            // DrawFilledRectangle
            // 
            this.DrawFilledRectangle.ImageIndex = 8;
            this.DrawFilledRectangle.Text = "DrawFilledRectangle";
            this.DrawFilledRectangle.ToolTipText = "Draw a filled rectangle";
            // 
            // DrawFilledRectangleWithOutline
            // 
            this.DrawFilledRectangleWithOutline.ImageIndex = 9;
            this.DrawFilledRectangleWithOutline.Text = "DrawFilledRectangleWithOutline";
            this.DrawFilledRectangleWithOutline.ToolTipText = "Draw a filled rectangle with an outline";
            // 
            // DrawText
            // 
            this.DrawText.ImageIndex = 13;
            this.DrawText.Text = "DrawText";
            this.DrawText.ToolTipText = "Text";
            // 
            // SmallBrush
            // 
            this.SmallBrush.ImageIndex = 14;
            this.SmallBrush.CheckOnClick = true;
            this.SmallBrush.Text = "SmallBrush";
            this.SmallBrush.ToolTipText = "Small Brush Size";
            // 
            // MediumBrush
            // 
            this.MediumBrush.ImageIndex = 15;
            this.MediumBrush.CheckOnClick = true;
            this.MediumBrush.Text = "MediumBrush";
            this.MediumBrush.ToolTipText = "Medium Brush Size";
            // 
            // LargeBrush
            // 
            this.LargeBrush.ImageIndex = 16;
            this.LargeBrush.CheckOnClick = true;
            this.LargeBrush.Text = "LargeBrush";
            this.LargeBrush.ToolTipText = "Large Brush Size";
            // 
            // separator4
            // 
            this.separator4.Text = "separator4";
            // 
            // GradientStyleTool
            // 
            this.GradientStyleTool.DropDown = this.mnuGradientStyles;
            this.GradientStyleTool.ImageIndex = 21;
            this.GradientStyleTool.Text = "GradientStyleTool";
            this.GradientStyleTool.ToolTipText = "Select the GradientStyle for filled rectangles and ellipses";
            // 
            // InvertColorsTool
            // 
            this.InvertColorsTool.ImageIndex = 33;
            this.InvertColorsTool.Text = "InvertColorsTool";
            this.InvertColorsTool.ToolTipText = "Invert Colors";
            // 
            // separator5
            // 
            this.separator5.Text = "separator5";
            // 
            // CopyTool
            // 
            this.CopyTool.ImageIndex = 22;
            this.CopyTool.Text = "CopyTool";
            this.CopyTool.ToolTipText = "Copy";
            // 
            // CutTool
            // 
            this.CutTool.ImageIndex = 23;
            this.CutTool.Text = "CutTool";
            this.CutTool.ToolTipText = "Cut";
            // 
            // PasteTool
            // 
            this.PasteTool.ImageIndex = 24;
            this.PasteTool.Text = "PasteTool";
            this.PasteTool.ToolTipText = "Paste";
            // 
            // UndoTool
            // 
            this.UndoTool.ImageIndex = 25;
            this.UndoTool.Text = "UndoTool";
            this.UndoTool.ToolTipText = "Undo";
            // 
            // RedoTool
            // 
            this.RedoTool.ImageIndex = 26;
            this.RedoTool.Text = "RedoTool";
            this.RedoTool.ToolTipText = "Redo";
            // 
            // separator6
            // 
            this.separator6.Text = "separator6";
            // 
            // RotateLeftTool
            // 
            this.RotateLeftTool.ImageIndex = 27;
            this.RotateLeftTool.Text = "RotateLeftTool";
            this.RotateLeftTool.ToolTipText = "Rotate Left";
            // 
            // RotateRightTool
            // 
            this.RotateRightTool.ImageIndex = 28;
            this.RotateRightTool.Text = "RotateRightTool";
            this.RotateRightTool.ToolTipText = "Rotate Right";
            // 
            // ZoomInTool
            // 
            this.ZoomInTool.ImageIndex = 29;
            this.ZoomInTool.Text = "ZoomInTool";
            this.ZoomInTool.ToolTipText = "Zoom In";
            // 
            // ZoomOutTool
            // 
            this.ZoomOutTool.ImageIndex = 30;
            this.ZoomOutTool.Text = "ZoomOutTool";
            this.ZoomOutTool.ToolTipText = "Zoom Out";
            // 
            // ZoomFitTool
            // 
            this.ZoomFitTool.ImageIndex = 31;
            this.ZoomFitTool.Text = "ZoomFitTool";
            this.ZoomFitTool.ToolTipText = "Zoom Fit";
            // 
            // separator7
            // 
            this.separator7.Text = "separator7";
            // 
            // ShowPixelGridTool
            // 
            this.ShowPixelGridTool.ImageIndex = 32;
            this.ShowPixelGridTool.CheckOnClick = true;
            this.ShowPixelGridTool.Text = "ShowPixelGridTool";
            this.ShowPixelGridTool.ToolTipText = "Shows/hides the gridlines";
            // 
            // SetImageDimensions
            // 
            this.SetImageDimensions.ImageIndex = 34;
            this.SetImageDimensions.Text = "SetImageDimensions";
            this.SetImageDimensions.ToolTipText = "Set the image dimensions";
            // 
            // separator8
            // 
            this.separator8.Text = "separator8";
            // 
            // ImageCapture
            // 
            this.ImageCapture.ImageIndex = 35;
            this.ImageCapture.Text = "ImageCapture";
            // 
            // imageList1
            // 
            this.imageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit;
            this.imageList1.ImageSize = new System.Drawing.Size(16, 16);
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Transparent;
            // 
            // statusBar1
            // 
            this.statusBar1.Location = new System.Drawing.Point(0, 320);
            this.statusBar1.Name = "statusBar1";
            this.statusBar1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
						this.currentToolPanel,
						this.positionPanel,
						this.dimensionsPanel});
            this.statusBar1.Size = new System.Drawing.Size(568, 22);
            this.statusBar1.TabIndex = 5;
            this.statusBar1.Text = "statusBar1";
            // 
            // currentToolPanel
            // 
            this.currentToolPanel.Name = "currentToolPanel";
            this.currentToolPanel.Size = new System.Drawing.Size(633, 17);
            this.currentToolPanel.Spring = true;
            this.currentToolPanel.ToolTipText = "The currently selected tool";
            this.currentToolPanel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.currentToolPanel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right;
            // 
            // positionPanel
            // 
            this.positionPanel.Name = "positionPanel";
            this.positionPanel.Size = new System.Drawing.Size(0, 17);
            this.positionPanel.ToolTipText = "The current pixel position";
            // 
            // dimensionsPanel
            // 
            this.dimensionsPanel.Name = "dimensionsPanel";
            this.dimensionsPanel.Size = new System.Drawing.Size(0, 17);
            this.dimensionsPanel.ToolTipText = "Image dimensions";
            this.dimensionsPanel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left;
            // 
            // pnlMain
            // 
            this.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.pnlMain.Controls.AddRange(new System.Windows.Forms.Control[] {
						this.ultraImageEditor1,
						this.splitter2,
						this.pnlLeft});
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain.Location = new System.Drawing.Point(0, 75);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(568, 245);
            this.pnlMain.TabIndex = 6;
            // 
            // ultraImageEditor1
            // 
            this.ultraImageEditor1.DarkGridLineSpacing = 0;
            this.ultraImageEditor1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ultraImageEditor1.Location = new System.Drawing.Point(156, 0);
            this.ultraImageEditor1.MagnificationLevel = 13.27778F;
            this.ultraImageEditor1.Name = "ultraImageEditor1";
            this.ultraImageEditor1.Size = new System.Drawing.Size(408, 241);
            this.ultraImageEditor1.TabIndex = 8;
            this.ultraImageEditor1.TransparentHatchColor = System.Drawing.Color.PaleGreen;
            this.ultraImageEditor1.ColorSelectColorChanged += new ColorSelectedEventHandler(ultraImageEditor1_ColorSelectColorChanged);
            this.ultraImageEditor1.AfterImageEdited += new AfterImageEditedEventHandler(ultraImageEditor1_AfterImageEdited);
            // 
            // splitter2
            // 
            this.splitter2.BackColor = System.Drawing.SystemColors.ControlDark;
            this.splitter2.Location = new System.Drawing.Point(152, 0);
            this.splitter2.Name = "splitter2";
            this.splitter2.Size = new System.Drawing.Size(4, 241);
            this.splitter2.TabIndex = 7;
            this.splitter2.TabStop = false;
            // 
            // pnlLeft
            // 
            this.pnlLeft.Controls.AddRange(new System.Windows.Forms.Control[] {
						this.selectedColorIndicator1,
						this.colorSelector1});
            this.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left;
            this.pnlLeft.Name = "pnlLeft";
            this.pnlLeft.Size = new System.Drawing.Size(152, 241);
            this.pnlLeft.TabIndex = 6;
            this.pnlLeft.Resize += new System.EventHandler(this.pnlLeft_Resize);
            // 
            // selectedColorIndicator1
            // 
            this.selectedColorIndicator1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
            this.selectedColorIndicator1.Location = new System.Drawing.Point(48, 184);
            this.selectedColorIndicator1.MaximumBoxSize = 16;
            this.selectedColorIndicator1.Name = "selectedColorIndicator1";
            this.selectedColorIndicator1.Size = new System.Drawing.Size(96, 96);
            this.selectedColorIndicator1.TabIndex = 5;
            this.selectedColorIndicator1.ColorsSwitched += new System.EventHandler(this.selectedColorIndicator1_ColorsSwitched);
            // 
            // colorSelector1
            // 
            this.colorSelector1.Dock = System.Windows.Forms.DockStyle.Top;
            this.colorSelector1.Name = "colorSelector1";
            this.colorSelector1.Size = new System.Drawing.Size(152, 177);
            this.colorSelector1.TabIndex = 3;
            // 
            // frmImageEditor
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(568, 342);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
						this.pnlMain,
						this.statusBar1,
						this.toolBar1});
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.MinimizeBox = false;
            this.Name = "frmImageEditor";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Infragistics Image Editor";
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmImageEditor_KeyDown);
            this.Closing += new System.ComponentModel.CancelEventHandler(this.frmImageEditor_Closing);
            this.Load += new System.EventHandler(this.frmImageEditor_Load);
            this.pnlMain.ResumeLayout(false);
            this.pnlLeft.ResumeLayout(false);
            this.ResumeLayout(false);
        }
        #endregion

        /// <summary>
        /// Entry point for <see cref="frmImageEditor"/>
        /// </summary>
        [STAThread]
        static void Main()
        {
            // Runs the dialog as a stand-alone application; the STAThread attribute gives the
            // single-threaded apartment that Windows Forms and clipboard calls need.
            System.Windows.Forms.Application.Run(new frmImageEditor());
        }

        /// <summary>
        /// Routes a color to the editor and to the indicator. ForeColor updates the foreground pair
        /// and any other type updates the background pair. frmImageEditor_Load also calls it
        /// directly to set the starting black and white.
        /// </summary>
        private void colorSelector1_ColorSelected(object sender, Infragistics.Win.UltraImageEditor.ColorSelectedEventArgs e)
        {
            Color color = e.Color;

            if (e.Type == ImageEditColorType.ForeColor)
            {
                this.ultraImageEditor1.DrawingForeColor = color;
                this.selectedColorIndicator1.SelectedForeColor = color;
            }
            else
            {
                this.ultraImageEditor1.DrawingBackColor = color;
                this.selectedColorIndicator1.SelectedBackColor = color;
            }
        }

        /// <summary>
        /// Implemented to determine when a Toolbar button has been clicked.
        /// This function is required since ToolBar Buttons cannot be used as a radio buttons.
        /// </summary>
        private void toolBar1_ButtonClick(object sender, System.Windows.Forms.ToolStripItemClickedEventArgs e)
		{
			// Cache the text of the button, because it is expensive to retrieve repeatedly
			string buttonText = (string)e.ClickedItem.Tag;
			
            // Each case sets the editor's EditMode or runs one command. Keys with no case, such as
            // separator names, do nothing here but still reach the status update at the end.
            switch (buttonText)
            {
                case "ChooseHotSpot":
                    ultraImageEditor1.EditMode = ImageEditMode.ChooseHotSpot;
                    break;
                case "ColorSelect":
                    ultraImageEditor1.EditMode = ImageEditMode.ColorSelect;
                    break;
                case "DrawAirbrush":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawAirbrush;
                    break;
                case "DrawArc":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawArc;
                    break;
                case "DrawBrush":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawBrush;
                    break;
                case "DrawEllipseOutline":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawEllipseOutline;
                    break;
                case "DrawFilledEllipse":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawFilledEllipse;
                    break;
                case "DrawFilledEllipseWithOutline":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawFilledEllipseWithOutline;
                    break;
                case "DrawFilledRectangle":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawFilledRectangle;
                    break;
                case "DrawFilledRectangleWithOutline":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawFilledRectangleWithOutline;
                    break;
                case "DrawLine":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawLine;
                    break;
                case "DrawPoint":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawPoint;
                    break;
                case "DrawRectangleOutline":
                    ultraImageEditor1.EditMode = ImageEditMode.DrawRectangleOutline;
                    break;
                case "DrawText":
                    // Make sure the Text Toolbar is visible, and on top.
                    frmTextToolbar textToolbar = this.TextToolbar;
                    // The toolbar is positioned and shown only while hidden, so a toolbar the user
                    // has moved keeps its place on later clicks of the text tool.
                    if (!textToolbar.Visible)
                    {
                        // The initial location when the dialog is shown is just outside the top, right corner of this form.
                        Point nextLocation = new Point(this.Right - textToolbar.Width, this.Top - textToolbar.Height);

                        textToolbar.Location = nextLocation;

                        textToolbar.Show();

                        // Showing the toolbar activates it, so focus is given back to this form
                        // and then to the editor, and the next mouse and key input goes to the
                        // canvas.
                        Utilities.ActivateForm(this);
                        this.ultraImageEditor1.Select();
                    }
                    this.ultraImageEditor1.EditMode = ImageEditMode.DrawText;
                    break;
                case "Erase":
                    this.ultraImageEditor1.EditMode = ImageEditMode.Erase;
                    break;
                case "EraseColor":
                    this.ultraImageEditor1.EditMode = ImageEditMode.EraseColor;
                    break;
                case "Fill":
                    this.ultraImageEditor1.EditMode = ImageEditMode.Fill;
                    break;
                case "SelectRectangle":
                    this.ultraImageEditor1.EditMode = ImageEditMode.SelectRectangle;
                    break;
                case "SmallBrush":
                case "MediumBrush":
                case "LargeBrush":
                    {
                        // Small, medium and large map to sizes 1, 3 and 5. The other two buttons
                        // are unchecked by hand so the three act as a radio group.
                        int size = 1;

                        if (buttonText.Equals("SmallBrush"))
                        {
                            size = 1;
                            this.MediumBrush.Checked = this.LargeBrush.Checked = false;
                        }
                        else if (buttonText.Equals("MediumBrush"))
                        {
                            size = 3;
                            this.SmallBrush.Checked = this.LargeBrush.Checked = false;
                        }
                        
                        // This is a plain if rather than else-if, but the key can match only one
                        // of the three names, so the outcome is the same.
                        if (buttonText.Equals("LargeBrush"))
                        {
                            size = 5;
                            this.SmallBrush.Checked = this.MediumBrush.Checked = false;
                        }

                        // The brush and the eraser share one size, so switching between drawing
                        // and erasing keeps the width chosen here.
                        this.ultraImageEditor1.BrushSize = size;
                        this.ultraImageEditor1.EraseSize = size;
                        break;
                    }

                case "CopyTool":
					ultraImageEditor1.CopyToClipboard();
					break;
                case "CutTool":
					ultraImageEditor1.CutToClipboard();
					break;
                case "PasteTool":
					ultraImageEditor1.PasteFromClipboard();
					break;
                case "UndoTool":
					ultraImageEditor1.Undo();
                    // If a text toolbar exists, its font controls are re-read from the editor's
                    // DrawingFont after the undo step. The field is used rather than the
                    // TextToolbar property so no toolbar is created just for this.
                    if (this.textToolbarForm != null)
                    {
                        textToolbarForm.InitializeFromFont(ultraImageEditor1.DrawingFont);
                    }
					break;
                case "RedoTool":
					ultraImageEditor1.Redo();
                    // Same refresh as for undo, so the toolbar matches the font the redo step
                    // leaves on the editor.
                    if (this.textToolbarForm != null)
                    {
                        textToolbarForm.InitializeFromFont(ultraImageEditor1.DrawingFont);
                    }
					break;
                case "RotateLeftTool":
					ultraImageEditor1.RotateLeft();
					break;
                case "RotateRightTool":
					ultraImageEditor1.RotateRight();
					break;
                case "ZoomInTool": case "ZoomOutTool": case "ZoomFitTool":
                    {
                        // Fit turns on the editor's auto-fit and stops. The step buttons first
                        // turn auto-fit off so the manual level they set is kept.
                        if (buttonText.Equals("ZoomFitTool"))
                        {
                            ultraImageEditor1.AutoFitMagnifiedView = true;
                            break;
                        }

                        ultraImageEditor1.AutoFitMagnifiedView = false;

                        bool zoomIn = buttonText.Equals("ZoomInTool");

                        // Zoom steps by 1.0 and keeps the fractional part. Zooming out is refused
                        // once the floored level is 1 or less: from 2.5 the level drops to 1.5,
                        // whose floor is 1, so the next zoom-out does nothing. This path never
                        // takes the level below 1.0.
                        int magLevel = (int)Math.Floor(ultraImageEditor1.MagnificationLevel);
                        if (zoomIn)
                        {
                            ultraImageEditor1.MagnificationLevel += 1.0f;
                        }
                        else 
                        {
                            if (magLevel <= 1)
                            {
                                break;
                            }
                            ultraImageEditor1.MagnificationLevel -= 1.0f;
                        }
                        break;
                    }
                case "ShowPixelGridTool":
					// CheckOnClick toggles the button only after ItemClicked is raised, so the grid
					// takes the opposite of the state seen here.
					ultraImageEditor1.DrawPixelGrid = !((ToolStripButton)(object)e.ClickedItem).Checked;
					break;
                case "InvertColorsTool":
					ultraImageEditor1.InvertColors();
					break;
                case "SetImageDimensions":
                    {
                        // ShowMe is given the current size. A Size.Empty result from Dimensions is
                        // treated as no change; any other size resizes the editor and updates the
                        // dimensions panel straight away.
                        frmImageDimensions dlg = new frmImageDimensions();
                        dlg.ShowMe(ultraImageEditor1.ImageSize);

                        Size newSize = dlg.Dimensions;

                        if (newSize != Size.Empty)
                        {
                            ultraImageEditor1.SetImageDimensions(newSize.Width, newSize.Height);
                            dimensionsPanel.Text = SR.GetString( "frmImageEditor_dimensionsPanel_Text", newSize.Width, newSize.Height );
                        }
                        break;
                    }
                case "ImageCapture":
                    {
                        // The capture dialog starts from the current image size. Its image
                        // replaces the editor's only when the result is OK, and the dialog is
                        // disposed in both cases.
                        ImageCaptureDialog dlg = new ImageCaptureDialog(ultraImageEditor1.ImageSize);
                        DialogResult result = dlg.ShowDialog(this);
                        if (result == DialogResult.OK)
                        {
                            this.ultraImageEditor1.SetImage(dlg.Image);
                        }
                        dlg.Dispose();
                        break;
                    }
            }

			// Runs for every handled click, including commands such as Copy, so the panel
			// describes the last button used rather than strictly the active drawing mode.
			currentToolPanel.Text = GetToolDescription(buttonText);
        }

		// Since we know the text will only use this pattern, just look specifically for that pattern
		// and get the matching string if it comes back.
        private static string GetToolDescription(string text)
        {
            // The resource key is built as frmImageEditor_ + key + _Description, so DrawLine looks
            // up frmImageEditor_DrawLine_Description. Empty or null input, or a null lookup
            // result, gives an empty string, so callers never receive null.
            if (text == null || text.Length == 0)
                return string.Empty;

            StringBuilder builder = new StringBuilder(100);
            builder.Append("frmImageEditor_");
            builder.Append(text);
            builder.Append("_Description");

            string description = SR.GetString(builder.ToString());
            if (description != null)
            {
                return description;
            }

            return string.Empty;
        }

        /// <summary>
        /// Order matters here. Handlers and the gradient menu are set up first, then the defaults
        /// are applied (pencil tool, black on white, grid on, large brush), then localized tooltips
        /// replace the designer ones. Registry settings come last and overwrite tool, colors, brush
        /// and font, so stored values win over the defaults.
        /// </summary>
        private void frmImageEditor_Load(object sender, System.EventArgs e)
        {
            // Hookup the color selector event.
            this.colorSelector1.ColorSelected += new ColorSelectedEventHandler(colorSelector1_ColorSelected);

            this.ultraImageEditor1.MouseVirtualPositionChanged += new MouseVirtualPositionChangedEventHandler(ultraImageEditor1_MouseVirtualPositionChanged);

            // Add the Gradient Style options
            PopulateGradientStylesMenu(mnuGradientStyles, true);

            // Calling the click handler with a synthesized event sets the mode and the status text
            // the same way a real click would.
            toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.DrawPoint));

            colorSelector1_ColorSelected(this, new ColorSelectedEventArgs(Color.Black, ImageEditColorType.ForeColor));
            colorSelector1_ColorSelected(this, new ColorSelectedEventArgs(Color.White, ImageEditColorType.BackColor));
            // Sets the editor flag and the button state together, because a programmatic change
            // does not pass through the click handler's toggle logic.
            this.ShowPixelGridTool.Checked = this.ultraImageEditor1.DrawPixelGrid = true;

            // Select large brush size.
            this.LargeBrush.Checked = true;
            // A direct handler call does not trigger CheckOnClick, so the button is checked by
            // hand just before it.
            this.toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.LargeBrush));

            // Update current dimensions display.
            Size size = this.ultraImageEditor1.ImageSize;
            // Writes the starting image size into the dimensions panel through a formatted
            // resource string.
            this.dimensionsPanel.Text = SR.GetString("frmImageEditor_dimensionsPanel_Text", size.Width, size.Height);

            // Assign the localized strings
            AssignLocalizedStrings();

            // Load settings from registry.
            LoadSettingsFromRegistry();
        }

        /// <summary>
        /// Treats the menu as a radio group. Every item in the owning menu is unchecked, then the
        /// clicked item's MergeIndex, which PopulateGradientStylesMenu set to the enum value, is
        /// turned back into a GradientStyle for the editor, and the clicked item is checked. A
        /// sender that is not a menu item, or an item not inside a ContextMenuStrip, is ignored.
        /// </summary>
        private void OnGradientStyleMenuItemClicked(object sender, System.EventArgs e)
        {
            ToolStripMenuItem mnuItemClicked = sender as ToolStripMenuItem;
            if (mnuItemClicked == null)
                return;

            ContextMenuStrip contextMenu = mnuItemClicked.GetCurrentParent() as ContextMenuStrip;
            if (contextMenu == null)
                return;

            for (int i = 0; i < contextMenu.Items.Count; i++)
            {
                ToolStripMenuItem item = contextMenu.Items[i] as ToolStripMenuItem;
                if (item != null)
                    item.Checked = false;
            }

            Type gradientEnumType = typeof(GradientStyle);

            ultraImageEditor1.DrawingGradientStyle = (GradientStyle)System.Enum.ToObject(gradientEnumType, mnuItemClicked.MergeIndex);

            mnuItemClicked.Checked = true;
        }

        /// <summary>
        /// Formats the pixel coordinates reported by the editor into the position panel.
        /// </summary>
        private void ultraImageEditor1_MouseVirtualPositionChanged(object sender, MouseVirtualPositionChangedEventArgs e)
        {
            this.positionPanel.Text = SR.GetString("frmImageEditor_positionPanel_Text", e.X, e.Y );
        }

        /// <summary>
        /// Handled is set only when ProcessShortcutKey matches a shortcut, so all other keys go on
        /// to the focused control as usual.
        /// </summary>
        private void frmImageEditor_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
        {
            e.Handled = ProcessShortcutKey(e.KeyData);
        }

        /// <summary>
        /// With unsaved edits the user is asked Yes, No or Cancel. Cancel keeps the form open, No
        /// sets canceled so Image returns null, and Yes leaves canceled false so Image returns the
        /// edited picture. Without edits canceled is set as well, so an unmodified close also gives
        /// a null Image.
        /// </summary>
        private void frmImageEditor_Closing(object sender, System.ComponentModel.CancelEventArgs e)
        {
            if (ultraImageEditor1.Modified)
            {
                string message = SR.GetString("frmImageEditor_ConfirmChanges");
                string caption = SR.GetString("frmImageEditor_Text");

                DialogResult result = Infragistics.Win.UltraMessageBox.UltraMessageBoxManager.Show(this, message, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question);

                canceled = false;

                switch (result)
                {
                    case DialogResult.Cancel:
                        e.Cancel = true;
                        break;
                    case DialogResult.No:
                        canceled = true;
                        break;
                }
            }
            else
            {
                canceled = true;
            }

            // Settings are saved on every pass through this handler, and any visible text toolbar
            // is closed along with the dialog.
            this.SaveSettingsToRegistry();

            frmTextToolbar textToolbar = this.TextToolbar;
            if (textToolbar.Visible)
                textToolbar.Close();
        }

        /// <summary>
        /// Lays out the left panel from the two constants. For a panel 152 by 241, the selector
        /// gets a height of 241 - 40 - 32 = 169, and the indicator becomes a 40-pixel square at x =
        /// 76 - 20 = 56 and y = 169 + 16 = 185, given the top-docked selector starts at 0.
        /// </summary>
        private void pnlLeft_Resize(object sender, System.EventArgs e)
        {
            int colorSelectorHeight = this.pnlLeft.Height - SELECTED_COLOR_INDICATOR_HEIGHT - SELECTED_COLOR_INDICATOR_PADDING * 2;
            this.colorSelector1.Height = colorSelectorHeight;

            Rectangle workingBounds = new Rectangle(pnlLeft.Bounds.Width / 2 - SELECTED_COLOR_INDICATOR_HEIGHT / 2,
                colorSelector1.Bottom + SELECTED_COLOR_INDICATOR_PADDING, 
                SELECTED_COLOR_INDICATOR_HEIGHT, 
                SELECTED_COLOR_INDICATOR_HEIGHT);
            this.selectedColorIndicator1.Bounds = workingBounds;
        }

        /// <summary>
        /// After each edit the indicator and status panels are refreshed from the editor's current
        /// state.
        /// </summary>
        private void ultraImageEditor1_AfterImageEdited(object sender, Infragistics.Win.UltraImageEditor.AfterImageEditedEventArgs e)
        {
            SynchronizeUI();
        }

        /// <summary>
        /// The indicator swaps its own colors and raises ColorsSwitched; the editor then takes both
        /// colors from it so the two stay equal.
        /// </summary>
        private void selectedColorIndicator1_ColorsSwitched(object sender, System.EventArgs e)
        {
            ultraImageEditor1.DrawingForeColor = selectedColorIndicator1.SelectedForeColor;
            ultraImageEditor1.DrawingBackColor = selectedColorIndicator1.SelectedBackColor;
        }

        /// <summary>
        /// On the editor's ColorSelectColorChanged event, SynchronizeUI copies the editor's drawing
        /// colors into the indicator.
        /// </summary>
        private void ultraImageEditor1_ColorSelectColorChanged(object sender, Infragistics.Win.UltraImageEditor.ColorSelectedEventArgs e)
        {
            SynchronizeUI();
        }

        /// <summary>
        /// Process the given shortcut key
        /// </summary>
        /// <returns>Whether the key was handled or not</returns>
        private bool ProcessShortcutKey(Keys keyData)
        {
            // Key data is compared exactly, so an extra modifier such as Ctrl+Shift+C matches
            // nothing. Ctrl+Insert is a second copy key and Shift+Insert a second paste key. Most
            // shortcuts go through toolBar1_ButtonClick, so they also update the tool panel like a
            // button click.
            if (keyData == (Keys.C | Keys.Control) || keyData == (Keys.Insert | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.CopyTool));
                return true;
            }
            else if (keyData == (Keys.X | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.CutTool));
                return true;
            }
            else if (keyData == (Keys.V | Keys.Control) || keyData == (Keys.Shift | Keys.Insert))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.PasteTool));
                return true;
            }
            else if (keyData == (Keys.Z | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.UndoTool));
                return true;
            }
            else if (keyData == (Keys.Y | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.RedoTool));
                return true;
            }
            else if (keyData == (Keys.A | Keys.Control))
            {
                // Center the image
                ultraImageEditor1.OffsetImage(0, 0, false);
                return true;
            }
            else if (keyData == (Keys.Oemplus | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.ZoomInTool));
                return true;
            }
            else if (keyData == (Keys.OemMinus | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.ZoomOutTool));
                return true;
            }
            else if (keyData == (Keys.I | Keys.Control))
            {
                toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.InvertColorsTool));
                return true;
            }

            return false;
        }

        /// <summary>
        /// Builds one menu item per GradientStyle name. Default is skipped, and so is any style
        /// whose resource string is null or empty, so only styles with a localized label appear. A
        /// null menu does nothing.
        /// </summary>
        private void PopulateGradientStylesMenu(ContextMenuStrip contextMenu, bool checkDefaultItem)
        {
            if (contextMenu == null)
                return;

            Type gradientStyleEnum = typeof(GradientStyle);
            string[] styles = System.Enum.GetNames(gradientStyleEnum);

            for (int i = 0; i < styles.GetLength(0); i++)
            {
                if (styles[i].Equals("Default"))
                    continue;

                string resourceString = SR.GetString(GradientResourcePrefix + styles[i]);

                if (resourceString == null || resourceString.Length == 0)
                    continue;

                ToolStripMenuItem mnuItem = new ToolStripMenuItem(resourceString);
                contextMenu.Items.Add(mnuItem);
                // MergeIndex carries the numeric enum value so the click handler can rebuild the
                // style without reading the item text, which is localized.
                mnuItem.MergeIndex = (int)System.Enum.Parse(gradientStyleEnum, styles[i]);
				mnuItem.Click += new EventHandler(OnGradientStyleMenuItemClicked);

                // With checkDefaultItem true, the None item starts checked.
                if (checkDefaultItem == true && styles[i].Equals("None"))
				    mnuItem.Checked = true;
            }
        }

        /// <summary>
        /// Keeps the editor's modified flag and undo history, so the new image counts as an edit.
        /// </summary>
        internal void SetImage(Image image)
        {
            SetImage( image, false );
        }

        /// <summary>
        /// With resetModified true the loaded image becomes the clean baseline: Modified is
        /// cleared, so closing without changes asks nothing, and the undo stack is emptied so undo
        /// cannot step back past it.
        /// </summary>
        internal void SetImage(Image image, bool resetModified)
        {
            this.ultraImageEditor1.SetImage( image );
            if (resetModified)
            {
                ultraImageEditor1.ResetModified();
                ultraImageEditor1.ClearUndoStack();
            }
        }

        #region AssignLocalizedStrings
        /// <summary>
        /// Replaces the designer title and tooltips with localized resource strings;
        /// frmImageEditor_Load calls it after the defaults are in place.
        /// </summary>
        private void AssignLocalizedStrings()
        {
			this.Text = SR.GetString("frmImageEditor_Text");
			this.SelectRectangle.ToolTipText = SR.GetString("frmImageEditor_SelectRectangle_ToolTipText");
			this.ColorSelect.ToolTipText = SR.GetString("frmImageEditor_ColorSelect_ToolTipText");
			this.DrawPoint.ToolTipText = SR.GetString("frmImageEditor_DrawPoint_ToolTipText");
			this.DrawAirbrush.ToolTipText = SR.GetString("frmImageEditor_DrawAirbrush_ToolTipText");
			this.Erase.ToolTipText = SR.GetString("frmImageEditor_Erase_ToolTipText");
			this.EraseColor.ToolTipText = SR.GetString("frmImageEditor_EraseColor_ToolTipText");
			this.Fill.ToolTipText = SR.GetString("frmImageEditor_Fill_ToolTipText");
			this.DrawLine.ToolTipText = SR.GetString("frmImageEditor_DrawLine_ToolTipText");
			this.DrawArc.ToolTipText = SR.GetString("frmImageEditor_DrawArc_ToolTipText");
			this.DrawBrush.ToolTipText = SR.GetString("frmImageEditor_DrawBrush_ToolTipText");
			this.DrawEllipseOutline.ToolTipText = SR.GetString("frmImageEditor_DrawEllipseOutline_ToolTipText");
			this.DrawFilledEllipse.ToolTipText = SR.GetString("frmImageEditor_DrawFilledEllipse_ToolTipText");
			this.DrawFilledEllipseWithOutline.ToolTipText = SR.GetString("frmImageEditor_DrawFilledEllipseWithOutline_ToolTipText");
			this.DrawRectangleOutline.ToolTipText = SR.GetString("frmImageEditor_DrawRectangleOutline_ToolTipText");
			this.DrawFilledRectangle.ToolTipText = SR.GetString("frmImageEditor_DrawFilledRectangle_ToolTipText");
			this.DrawFilledRectangleWithOutline.ToolTipText = SR.GetString("frmImageEditor_DrawFilledRectangleWithOutline_ToolTipText");
			this.DrawText.ToolTipText = SR.GetString("frmImageEditor_DrawText_ToolTipText");
			this.SmallBrush.ToolTipText = SR.GetString("frmImageEditor_SmallBrush_ToolTipText");
			this.MediumBrush.ToolTipText = SR.GetString("frmImageEditor_MediumBrush_ToolTipText");
			this.LargeBrush.ToolTipText = SR.GetString("frmImageEditor_LargeBrush_ToolTipText");
			this.GradientStyleTool.ToolTipText = SR.GetString("frmImageEditor_GradientStyleTool_ToolTipText");
			this.InvertColorsTool.ToolTipText = SR.GetString("frmImageEditor_InvertColorsTool_ToolTipText");
			this.CopyTool.ToolTipText = SR.GetString("frmImageEditor_CopyTool_ToolTipText");
			this.CutTool.ToolTipText = SR.GetString("frmImageEditor_CutTool_ToolTipText");
			this.PasteTool.ToolTipText = SR.GetString("frmImageEditor_PasteTool_ToolTipText");
			this.UndoTool.ToolTipText = SR.GetString("frmImageEditor_UndoTool_ToolTipText");
			this.RedoTool.ToolTipText = SR.GetString("frmImageEditor_RedoTool_ToolTipText");
			this.RotateLeftTool.ToolTipText = SR.GetString("frmImageEditor_RotateLeftTool_ToolTipText");
			this.RotateRightTool.ToolTipText = SR.GetString("frmImageEditor_RotateRightTool_ToolTipText");
			this.ZoomInTool.ToolTipText = SR.GetString("frmImageEditor_ZoomInTool_ToolTipText");
			this.ZoomOutTool.ToolTipText = SR.GetString("frmImageEditor_ZoomOutTool_ToolTipText");
			this.ZoomFitTool.ToolTipText = SR.GetString("frmImageEditor_ZoomFitTool_ToolTipText");
			this.ShowPixelGridTool.ToolTipText = SR.GetString("frmImageEditor_ShowPixelGridTool_ToolTipText");
			this.SetImageDimensions.ToolTipText = SR.GetString("frmImageEditor_SetImageDimensions_ToolTipText");
			this.ImageCapture.ToolTipText = SR.GetString("frmImageEditor_ImageCapture_ToolTipText");
			this.currentToolPanel.ToolTipText = SR.GetString("frmImageEditor_currentToolPanel_ToolTipText");
			this.positionPanel.ToolTipText = SR.GetString("frmImageEditor_positionPanel_ToolTipText");
			this.dimensionsPanel.ToolTipText = SR.GetString("frmImageEditor_dimensionsPanel_ToolTipText");
        }
        #endregion AssignLocalizedStrings

        #region GetToolFromImageEditMode
        /// <summary>
        /// Maps an edit mode back to its toolbar button so SynchronizeUI can read that button's Tag
        /// key. Modes with no case here, EraseColor among them, give null, and the tool panel then
        /// keeps its previous text.
        /// </summary>
        private ToolStripButton GetToolFromImageEditMode(ImageEditMode imageEditMode)
        {
           switch (imageEditMode)
		   {
				case ImageEditMode.ColorSelect:
					return ColorSelect;
				case ImageEditMode.DrawAirbrush:
					return DrawAirbrush;
				case ImageEditMode.DrawArc:
					return DrawArc;
				case ImageEditMode.DrawBrush:
					return DrawBrush;
				case ImageEditMode.DrawEllipseOutline:
					return DrawEllipseOutline;
				case ImageEditMode.DrawFilledEllipse:
					return DrawFilledEllipse;
				case ImageEditMode.DrawFilledEllipseWithOutline:
					return DrawFilledEllipseWithOutline;
				case ImageEditMode.DrawFilledRectangle:
					return DrawFilledRectangle;
				case ImageEditMode.DrawFilledRectangleWithOutline:
					return DrawFilledRectangleWithOutline;
				case ImageEditMode.DrawLine:
					return DrawLine;
				case ImageEditMode.DrawPoint:
					return DrawPoint;
				case ImageEditMode.DrawRectangleOutline:
					return DrawRectangleOutline;
				case ImageEditMode.DrawText:
					return DrawText;
				case ImageEditMode.Erase:
					return Erase;
				case ImageEditMode.Fill:
					return Fill;
				case ImageEditMode.SelectRectangle:
					return SelectRectangle;
				default:
					return null;
			}
        }
        #endregion GetToolFromImageEditMode

        #region LoadSettingsFromRegistry
        /// <summary>
        /// CreateSubKey opens the per-user key and creates it if it is absent, so a first run reads
        /// every default: the current window location, a size of 576 by 376, the pencil tool, black
        /// on white, brush size 5 and the editor's current font. Any exception is swallowed, so a
        /// bad registry never stops the dialog from loading.
        /// </summary>
        private void LoadSettingsFromRegistry()
        {
            try
            {
                using (Win32.RegistryKey key = Win32.Registry.CurrentUser.CreateSubKey(REG_KEY))
                if (key != null)
                {
                    Location = new Point(Convert.ToInt32(key.GetValue("DialogX", Location.X)), 
                        Convert.ToInt32(key.GetValue("DialogY", Location.Y)));
                    Size = new Size(Convert.ToInt32(key.GetValue("DialogWidth", 576)), 
                        Convert.ToInt32(key.GetValue("DialogHeight", 376)));

                    // The stored tool number is cast to ImageEditMode as it is; the fallback is
                    // the pencil mode's value.
                    int tool = (int)ImageEditMode.DrawPoint;
                    int tempTool = Convert.ToInt32(key.GetValue("CurrentTool", tool));

                    ultraImageEditor1.EditMode = (ImageEditMode)tempTool;

                    // Colors are stored as ARGB integers, matching SaveSettingsToRegistry, so
                    // alpha is kept across the round trip.
                    int foreColor = Color.Black.ToArgb();
                    int backColor = Color.White.ToArgb();
                    int tempForeColor = Convert.ToInt32(key.GetValue("ForeColor", foreColor));
                    int tempBackColor = Convert.ToInt32(key.GetValue("BackColor", backColor));

                    ultraImageEditor1.DrawingForeColor = Color.FromArgb(tempForeColor);
                    ultraImageEditor1.DrawingBackColor = Color.FromArgb(tempBackColor);

                    int brushSize = 5;
                    int tempBrushSize = Convert.ToInt32(key.GetValue("BrushSize", brushSize));

                    // Only 1, 3 and 5 select their own button, and any other stored size falls
                    // back to the large brush. Each button is checked by hand because the direct
                    // handler call does not toggle it.
                    switch (tempBrushSize)
                    {
                        case 1:
                            SmallBrush.Checked = true;
                            toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.SmallBrush));
                            break;
                        case 3:
                            MediumBrush.Checked = true;
                            toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.MediumBrush));
                            break;
                        case 5:
                            LargeBrush.Checked = true;
                            toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.LargeBrush));
                            break;
                        default:
                            LargeBrush.Checked = true;
                            toolBar1_ButtonClick(this, new ToolStripItemClickedEventArgs(this.LargeBrush));
                            break;
                    }

                    // The editor's current font supplies the fallback for each stored font value.
                    string fontName = ultraImageEditor1.DrawingFont.Name;
                    float fontSize = ultraImageEditor1.DrawingFont.Size;
                    FontStyle fontStyle = (FontStyle)ultraImageEditor1.DrawingFont.Style;
                    
                    string tempFontName = Convert.ToString(key.GetValue("FontName", fontName));
                    float tempFontSize = Convert.ToSingle(key.GetValue("FontSize", fontSize));
                    // FontStyle comes back as the bit mask written by SaveSettingsToRegistry and
                    // is cast straight to the enum.
                    FontStyle tempFontStyle = (FontStyle)Convert.ToInt32(
                        key.GetValue("FontStyle", fontStyle));
                
                    // A bad stored name, size or style can make the Font constructor throw. This
                    // inner catch keeps the editor's current font while the other settings still
                    // apply.
                    try
                    {
                        ultraImageEditor1.DrawingFont = new Font(tempFontName, tempFontSize, tempFontStyle);
                    }
                    catch
                    {
                    }

                    // Refreshes the indicator and status panels, since the mode and colors above
                    // were set on the editor directly.
                    SynchronizeUI();
                }
            }
            catch
            {
            }
        }
        #endregion LoadSettingsFromRegistry

        #region SaveSettingsToRegistry
        /// <summary>
        /// OpenSubKey with write access returns null when the key is missing, and then nothing is
        /// saved. LoadSettingsFromRegistry creates the key on each Load. Errors are swallowed so
        /// closing never fails because of the registry.
        /// </summary>
        private void SaveSettingsToRegistry()
        {
            try
            {
                using (Win32.RegistryKey key = Win32.Registry.CurrentUser.OpenSubKey( REG_KEY, true ))
                if (key != null)
                {
                    key.SetValue("DialogX", Location.X);
                    key.SetValue("DialogY", Location.Y);
                    key.SetValue("DialogWidth", Size.Width);
                    key.SetValue("DialogHeight", Size.Height);

                    // The tool is stored as its numeric enum value, which LoadSettingsFromRegistry
                    // casts back.
                    key.SetValue("CurrentTool", (int)ultraImageEditor1.EditMode);
                    key.SetValue("ForeColor", ultraImageEditor1.DrawingForeColor.ToArgb());
                    key.SetValue("BackColor", ultraImageEditor1.DrawingBackColor.ToArgb());
                    key.SetValue("BrushSize", ultraImageEditor1.BrushSize);

                    key.SetValue("FontName", ultraImageEditor1.DrawingFont.Name);
                    key.SetValue("FontSize", ultraImageEditor1.DrawingFont.Size);

                    // Style flags are packed as Bold 1, Italic 2, Underline 4 and Strikeout 8, the
                    // same as the FontStyle values, so the load can cast the number straight back.
                    // Bold with underline is stored as 5.
                    int fontStyle = 0;
                    if ((ultraImageEditor1.DrawingFont.Style & FontStyle.Bold) == FontStyle.Bold)
                        fontStyle |= 1;
                    
                    if ((ultraImageEditor1.DrawingFont.Style & FontStyle.Italic) == FontStyle.Italic)
                        fontStyle |= 2;

                    if ((ultraImageEditor1.DrawingFont.Style & FontStyle.Underline) == FontStyle.Underline)
                        fontStyle |= 4;
                    
                    if ((ultraImageEditor1.DrawingFont.Style & FontStyle.Strikeout) == FontStyle.Strikeout)
                        fontStyle |= 8;

                    key.SetValue("FontStyle", fontStyle);
                }
            }
            catch
            {
            }
        }
        #endregion SaveSettingsToRegistry

        #region SynchronizeUI
        /// <summary>
        /// Re-entrancy flag for SynchronizeUI.
        /// </summary>
        private bool isSynchronizingUI;
        private ToolStripButton EraseColor;
        private void SynchronizeUI()
        {
            // A nested call made while a sync is running returns at once. The finally block clears
            // the flag even if one of the updates throws.
            if (isSynchronizingUI == true)
                return;

            try
            {
                isSynchronizingUI = true;

                ToolStripButton tool = GetToolFromImageEditMode(ultraImageEditor1.EditMode);

                if (tool != null)
                {
                    // Cache the text of the button, because it is expensive to retrieve repeatedly
                    currentToolPanel.Text = GetToolDescription(tool.Tag as string);
                }

                // The indicator always follows the editor's drawing colors, so color changes made
                // inside the editor show up here.
                selectedColorIndicator1.SelectedForeColor = ultraImageEditor1.DrawingForeColor;
                selectedColorIndicator1.SelectedBackColor = ultraImageEditor1.DrawingBackColor;

                // Update current dimensions display.
                Size size = this.ultraImageEditor1.ImageSize;
                // Re-reads the image size, so resizes, rotations or pasted images that change it
                // are reflected in the panel.
                this.dimensionsPanel.Text = SR.GetString("frmImageEditor_dimensionsPanel_Text", size.Width, size.Height);
            }
            finally
            {
                isSynchronizingUI = false;
            }
        }
        #endregion SynchronizeUI

        // Text tool
        internal void TextToolbar_OnFontChanged()
        {
            // The new font is assigned before the old one is disposed, so the editor is never left
            // holding a disposed font. This assumes nothing else still uses the old instance.
            Font oldFont = ultraImageEditor1.DrawingFont;
            frmTextToolbar textToolbar = this.TextToolbar;
            ultraImageEditor1.DrawingFont = new Font( textToolbar.FontName, textToolbar.FontSize, textToolbar.FontStyle );
            oldFont.Dispose();
        }

		#region Properties

		/// <summary>
		/// Returns null whenever the last close set canceled; otherwise it returns the editor's
		/// current image from GetImage.
		/// </summary>
		public Image Image
        {
            get
            {
                if (canceled)
                    return null;

                return ultraImageEditor1.GetImage();
            }
        }

        private frmTextToolbar TextToolbar
        {
            get
            {
                // Closing a modeless form disposes it, so a disposed instance is dropped and a new
                // one is built from the editor's current DrawingFont.
                if (textToolbarForm != null && textToolbarForm.IsDisposed)
                    textToolbarForm = null;

                if (textToolbarForm == null)
                    textToolbarForm = new frmTextToolbar(this, ultraImageEditor1.DrawingFont);

                return textToolbarForm;
            }
        }

		#endregion
		#region Member Variables

		private System.Windows.Forms.Panel pnlLeft;

		private ColorSelector colorSelector1;
        private SelectedColorIndicator selectedColorIndicator1;

		private System.Windows.Forms.Splitter splitter2;
		private UltraImageEditor ultraImageEditor1;

		private System.Windows.Forms.ToolStripButton ImageCapture;
		private System.Windows.Forms.ToolStripSeparator separator8;

		#endregion MemberVariables
		#region Constants

        // Constants used for displaying the selected color
        private const int SELECTED_COLOR_INDICATOR_HEIGHT = 40;
        /// <summary>
        /// The indicator is a 40-pixel square with 16 pixels of padding on each side vertically;
        /// pnlLeft_Resize uses both values.
        /// </summary>
        private const int SELECTED_COLOR_INDICATOR_PADDING = 16;

        // Registry location.
        internal const string REG_KEY = @"Software\Infragistics\Win\AppearanceImageEditor\ImageEditor";

        // Brush sizes
        private const int BRUSH_SIZE_SMALL = 1;
        private const int BRUSH_SIZE_MEDIUM = 3;
        private const int BRUSH_SIZE_LARGE = 5;

        // Prefix of the resource strings for the gradient styles
        private const string GradientResourcePrefix = "frmImageEditor_Gradient_";

		#endregion
        /// <summary>
        /// Set in frmImageEditor_Closing; when true, Image returns null.
        /// </summary>
        private bool canceled;
        // Text toolbar dialog.
        private frmTextToolbar textToolbarForm;
    }
}
