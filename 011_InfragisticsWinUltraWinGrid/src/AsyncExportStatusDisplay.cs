/*
 * Shows the progress of an asynchronous grid export as a half-transparent overlay holding a panel
 * with an activity indicator, a status label and a cancel button, and swaps that panel for a
 * completion panel with a check-mark image once the export finishes. A caller feeds it through
 * UpdateStatus, which copies the operation's phase and row count into Status and RowCount;
 * VerifyUI and UpdateUI then turn them into localized text and a display mode. Assigning Grid
 * registers or unregisters the control with AsynchronousExportManager and copies the image and
 * cancel setting from the grid's layout. The check-mark image is recolored to match the completion
 * label's resolved fore color and cached until that color changes.
 */
#region Using directives
using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.UltraActivityIndicator;
using System.ComponentModel;
using Infragistics.Win.Misc;
using System.Drawing.Imaging;
#endregion // Using directives

namespace Infragistics.Win.UltraWinGrid
{
    internal class AsyncExportStatusDisplay : Control
    {

        #region Member Variables

        
		private UltraGrid grid;
        private int rowCount;
        /// <summary>
        /// Null until the first UpdateStatus call, and UpdateUI leaves the labels untouched while
        /// it is null.
        /// </summary>
        private AsyncExportOperation.AsyncExportPhase? status;

        /// <summary>
        /// Starts true and is set again whenever Status or RowCount really changes; VerifyUI calls
        /// UpdateUI only while it is set.
        /// </summary>
        private bool needsUpdate = true;

        /// <summary>
        /// Built-in check-mark image, loaded lazily from an embedded resource by
        /// DefaultExportCompleteImage.
        /// </summary>
        private Image exportCompleteImage;
        /// <summary>
        /// Cached copy of the built-in image with black remapped to the resolved fore color; it is
        /// rebuilt only when that color changes.
        /// </summary>
        private Image exportCompleteImageResolved;
        /// <summary>
        /// Image supplied through AsyncExportCompleteImage, which is used as is in place of the
        /// recolored built-in image.
        /// </summary>
        private Image asyncExportCompleteImage;
        /// <summary>
        /// Fore color the cached recolored image was built for, compared on each read of
        /// ExportCompleteImageResolved.
        /// </summary>
        private Color lastResolvedCompleteImageForeColor = Color.Empty;

        /// <summary>
        /// Starts as Uninitialized, so the first assignment of Normal or Complete always passes the
        /// equality check and sets panel visibility.
        /// </summary>
        private DisplayMode currentDisplayMode;

        private string exportDocumentType;

        private IContainer components;
        private UltraActivityIndicator.UltraActivityIndicator ultraActivityIndicator1;
        private UltraButton btnCancel;
        private UltraLabel lblStatus;
        private UltraPanel upProgress;
        private UltraPanel upProgressComplete;
        private UltraLabel lblStatusComplete;

		#endregion // Member Variables

        internal AsyncExportStatusDisplay()
        {
            this.InitializeComponent();

            // The style must be enabled before BackColor is given an alpha below 255. Alpha 128
            // over black gives a half-transparent dark layer over the grid.
            this.SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            this.BackColor = Color.FromArgb(128, 0, 0, 0);
        }

        #region Events

        /// <summary>
        /// Raised from the Status setter only when the phase actually changes, not on every
        /// UpdateStatus call.
        /// </summary>
        public event EventHandler StatusChanged;
        protected virtual void OnStatusChanged(EventArgs e)
        {
            if (this.StatusChanged != null)
                this.StatusChanged(this, e);
        }

        #endregion // Events

        #region Event Handlers

        private void btnCancel_Click(object sender, EventArgs e)
        {
            // The operation is looked up by grid, so a click when no export is running for this
            // grid does nothing.
            AsyncExportOperation asyncExportOperation = AsynchronousExportManager.FindExportOperation(this.Grid);
            if (null != asyncExportOperation)
                asyncExportOperation.Cancel();
        }

        private void lblStatusComplete_SizeChanged(object sender, EventArgs e)
        {
            // Keeps the completion label centred as its auto-size text changes. For example, a
            // 299x85 panel and a 96x14 label give the location (101, 35).
            this.lblStatusComplete.Location =
                new Point(
                (this.upProgressComplete.Width - this.lblStatusComplete.Width) / 2,
                (this.upProgressComplete.Height - this.lblStatusComplete.Height) / 2);
        }

        #endregion // Event Handlers

        #region Properties

        private Image DefaultExportCompleteImage
        {
            get
            {
                if (null == this.exportCompleteImage)
                {
                    this.exportCompleteImage = UltraGridLayout.GetImageFromResourse("Images.AsyncExportCompletedCheckMark.png");
                }
                return this.exportCompleteImage;
            }
        }

        /// <summary>
        /// Switches which of the two panels is shown; repeated assignments of the same mode return
        /// early.
        /// </summary>
        private DisplayMode CurrentDisplayMode
        {
            get { return this.currentDisplayMode; }
            set
            {
                if (this.currentDisplayMode == value)
                    return;

                this.currentDisplayMode = value;
                switch (this.currentDisplayMode)
                {
                    case DisplayMode.Normal:
                        this.upProgress.Visible = true;
                        this.upProgressComplete.Visible = false;
                        this.ultraActivityIndicator1.AnimationEnabled = true;
                        break;
                    case DisplayMode.Complete:
                        this.ultraActivityIndicator1.AnimationEnabled = false;
                        // The completion panel takes the progress panel's current bounds, which
                        // LayoutChildControls set, so it appears in exactly the same place.
                        this.upProgressComplete.SetBounds(
                            this.upProgress.Left,
                            this.upProgress.Top,
                            this.upProgress.Width,
                            this.upProgress.Height);
                        this.upProgressComplete.Visible = true;
                        this.upProgress.Visible = false;
                        break;
                }
            }
        }

        /// <summary>
        /// Returns the user-supplied image if there is one. Otherwise it returns the built-in check
        /// mark redrawn with black pixels mapped to the completion label's fore color, and
        /// regenerates it only when that color differs from the last one used.
        /// </summary>
        private Image ExportCompleteImageResolved
        {
            get
            {
                if (this.asyncExportCompleteImage != null)
                    return this.asyncExportCompleteImage;

                Color resolvedImageForeColor = this.GetResolvedCompleteImageForeColor();
                if (!AsyncExportStatusDisplay.IsSameColor(resolvedImageForeColor, this.lastResolvedCompleteImageForeColor))
                {
                    // invalidate the image it the resolved color has changed
                    this.exportCompleteImageResolved = null;
                    this.lastResolvedCompleteImageForeColor = resolvedImageForeColor;
                }

                if (null == this.exportCompleteImageResolved)
                {
                    // we need to change the image to match the forecolor - substitute 
                    // black in the image with the forecolor
                    Image image = this.DefaultExportCompleteImage;
                    // Copying into a new Bitmap keeps the cached resource image unchanged; the
                    // remap is drawn over the copy at full size, pixel for pixel.
                    Bitmap newResolvedImage = new Bitmap(image);

                    using (Graphics graphics = Graphics.FromImage(newResolvedImage))
                    {
                        using (ImageAttributes attributes = new ImageAttributes())
                        {
                            ColorMap[] colorMap = new ColorMap[1];
                            colorMap[0] = new ColorMap();
                            colorMap[0].OldColor = Color.Black;
                            colorMap[0].NewColor = resolvedImageForeColor;
                            attributes.SetRemapTable(colorMap);

                            Rectangle rectangle = new Rectangle(0, 0, image.Width, image.Height);
                            graphics.DrawImage(image, rectangle, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel, attributes);
                        }
                    }

                    this.exportCompleteImageResolved = newResolvedImage;
                }

                return this.exportCompleteImageResolved;
            }
        }

        internal string ExportDocumentType
        {
            get { return this.exportDocumentType; }
            set { this.exportDocumentType = value; }
        }

        internal int RowCount
        {
            get
            {
                return this.rowCount;
            }
            set
            {
                if (this.rowCount == value)
                    return;

                this.rowCount = value;
                // Only marks the display stale; the label text changes on the next VerifyUI, which
                // UpdateStatus calls.
                this.needsUpdate = true;
            }
        }

        internal AsyncExportOperation.AsyncExportPhase? Status
        {
            get { return this.status; }
            set
            {
                if (this.status == value)
                    return;

                this.status = value;
                this.needsUpdate = true;

                this.OnStatusChanged(EventArgs.Empty);
            }
        }

        public System.Drawing.Image AsyncExportCompleteImage
        {
            get { return this.asyncExportCompleteImage; }
            set
            {
                // Assigning a different image immediately refreshes the completion label.
                // Assigning null makes it fall back to the recolored built-in image.
                if ((object)value != this.asyncExportCompleteImage)
                {
                    if (this.asyncExportCompleteImage == value)
                        return;

                    this.asyncExportCompleteImage = value;
                    this.UpdateCompletedImage();
                }
            }
        }

		public UltraGrid Grid
		{
            get
            {
                return this.grid;
            }
			set
			{
                if (this.grid == value)
                    return;

                UltraGrid oldGrid = this.grid;

                this.grid = value;

                // Registration follows the null transitions only: going from no grid to a grid
                // adds the control, clearing the grid removes it, and switching from one grid to
                // another keeps the existing registration.
                if (this.grid == null)
                {
                    AsynchronousExportManager.RemoveExportStatusControl(this);
                }
                else
                {
                    if (null == oldGrid)
                        AsynchronousExportManager.AddExportStatusControl(this);
                }

                if (this.grid != null)
                {
                    // transfer appearances from the grid
                    this.AsyncExportCompleteImage = this.grid.DisplayLayout.AsyncExportCompleteImage;
                    this.ShowCancelButton = this.grid.DisplayLayout.AllowCancelAsyncExport;
                }
			}
		}

        public bool ShowCancelButton
        {
            get
            {
                return this.btnCancel.Visible;
            }
            set
            {
                this.btnCancel.Visible = value;
            }
        }

        #endregion // Properties

        #region Methods

        /// <summary>
        /// ResolveAppearance clears each flag it resolves, so a ForeColor bit still set afterwards
        /// means no appearance supplied a fore color and the system control text color is used.
        /// System colors are converted to concrete values so the result can be compared and drawn
        /// into a bitmap.
        /// </summary>
        private Color GetResolvedCompleteImageForeColor()
        {
            AppearanceData appData = new AppearanceData();
            AppearancePropFlags flags = AppearancePropFlags.ForeColor;
            this.lblStatusComplete.ResolveAppearance(ref appData, ref flags);
            Color resolvedImageForeColor;
            if (AppearancePropFlags.ForeColor != (AppearancePropFlags.ForeColor & flags))
                resolvedImageForeColor = appData.ForeColor;
            else
                resolvedImageForeColor = SystemColors.ControlText;
            resolvedImageForeColor = Utilities.GetNonSystemColor(resolvedImageForeColor);
            return resolvedImageForeColor;
        }

        /// <summary>
        /// Compares by ARGB after converting system colors, so a system color and a plain color
        /// with the same value count as equal.
        /// </summary>
        private static bool IsSameColor(Color color1, Color color2)
        {
            color1 = Utilities.GetNonSystemColor(color1);
            color2 = Utilities.GetNonSystemColor(color2);
            return color1.ToArgb() == color2.ToArgb();
        }

        /// <summary>
        /// Centres the progress panel vertically with a fixed horizontal margin and stacks the
        /// indicator, the status label and the right-aligned cancel button inside it. All margins
        /// are scaled for the grid's DPI. If scaling leaves the values unchanged, a 401-wide
        /// control gives a 301-wide panel and a 277-wide inner area. A 14-high label and a 23-high
        /// button give a panel height of 14+17+6+14+6+23+14 = 94.
        /// </summary>
        private void LayoutChildControls()
        {
            Size grid2PixelMargins = DpiUtilities.ConvertToScaledDpi(this.grid, new Size(12, 14));
            int gridPixelMargin = DpiUtilities.ConvertToScaledDpi(this.grid, 6);
            int panelMargin = DpiUtilities.ConvertToScaledDpi(this.grid, 50);
            int indicatorHeight = DpiUtilities.ConvertToScaledDpi(this.grid, 17);

            int panelWidth = this.Width - panelMargin * 2;
            int panelHeight =
                +grid2PixelMargins.Height
                + indicatorHeight
                + gridPixelMargin
                + this.lblStatus.PreferredSize.Height
                + gridPixelMargin
                + this.btnCancel.PreferredSize.Height
                + grid2PixelMargins.Height;

            this.upProgress.SetBounds(
                panelMargin,
                (this.Height - panelHeight) / 2,
                panelWidth,
                panelHeight);

            int innerWidth = panelWidth - grid2PixelMargins.Width * 2;

            // Anchoring is reduced to Left|Top while setting bounds so the control lands exactly
            // at the computed position. Restoring the original anchor afterwards lets later panel
            // resizes keep these new offsets.
            AnchorStyles anchor = this.StoreAnchor(this.ultraActivityIndicator1);
            this.ultraActivityIndicator1.SetBounds(
                grid2PixelMargins.Width,
                grid2PixelMargins.Height,
                innerWidth,
                indicatorHeight,
                BoundsSpecified.All);
            this.RestoreAnchor(this.ultraActivityIndicator1, anchor);

            anchor = this.StoreAnchor(this.lblStatus);
            this.lblStatus.SetBounds(
                grid2PixelMargins.Width,
                this.ultraActivityIndicator1.Bounds.Bottom + gridPixelMargin,
                innerWidth,
                this.lblStatus.PreferredSize.Height);
            this.RestoreAnchor(this.lblStatus, anchor);

            anchor = this.StoreAnchor(this.btnCancel);
            // Places the button in the panel's bottom-right corner, inset by the outer margins, at
            // its preferred size.
            this.btnCancel.SetBounds(
                panelWidth - (this.btnCancel.PreferredSize.Width + grid2PixelMargins.Width),
                panelHeight - (this.btnCancel.PreferredSize.Height + grid2PixelMargins.Height),
                this.btnCancel.PreferredSize.Width,
                this.btnCancel.PreferredSize.Height);
            this.RestoreAnchor(this.btnCancel, anchor);
        }

        private void LocalizeStrings()
        {
            this.btnCancel.Text = SR.GetString("Async_Export_Status_Cancel_Button");
        }

        private AnchorStyles StoreAnchor(Control control)
        {
            AnchorStyles anchor = control.Anchor;
            control.Anchor = AnchorStyles.Left | AnchorStyles.Top;
            return anchor;
        }

        private void RestoreAnchor(Control control, AnchorStyles anchorStyles)
        {
            control.Anchor = anchorStyles;
        }

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);

            // Layout depends on this control's size inside the new parent, so nothing is laid out
            // while it is detached.
            if (this.Parent == null)
                return;

            this.LayoutChildControls();
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            // Refreshes the check-mark image before the base handler runs, since the label's
            // resolved fore color may have changed while the control was hidden. The button text
            // is localized on every visibility change.
            this.UpdateCompletedImage();
            base.OnVisibleChanged(e);
            this.LocalizeStrings();
        }

        private void UpdateCompletedImage()
        {
            Image image = this.ExportCompleteImageResolved;
            this.lblStatusComplete.Appearance.Image = image;
            // Sizing the label's image slot to the image keeps a custom image from being scaled.
            this.lblStatusComplete.ImageSize = image.Size;
        }

        internal void UpdateStatus(AsyncExportOperation asyncExportOperation)
        {
            // Each setter raises needsUpdate only on a real change.
            this.Status = asyncExportOperation.CurrentAsyncExportPhase;
            this.RowCount = asyncExportOperation.RowCount;

            this.VerifyUI();
        }

        private void UpdateUI()
        {
            // No phase yet means the designer text stays in place.
            if (null == this.Status)
                return;

            switch (this.Status.Value)
            {
                case AsyncExportOperation.AsyncExportPhase.Pending:
                    this.lblStatus.Text = SR.GetString("Async_Export_Status_Waiting");
                    this.CurrentDisplayMode = DisplayMode.Normal;
                    break;
                case AsyncExportOperation.AsyncExportPhase.PrepareForExport:
                case AsyncExportOperation.AsyncExportPhase.AutoSizeColumns:
                    this.lblStatus.Text = SR.GetString("Async_Export_Status_Preparing", this.ExportDocumentType);
                    this.CurrentDisplayMode = DisplayMode.Normal;
                    break;
                case AsyncExportOperation.AsyncExportPhase.BeginExport:
                case AsyncExportOperation.AsyncExportPhase.ProcessRows:
                case AsyncExportOperation.AsyncExportPhase.EndExport:
                    // A count of exactly 1 picks the singular text; any other count, including 0,
                    // uses the plural text.
                    if (1 != this.RowCount)
                        this.lblStatus.Text = SR.GetString("Async_Export_Status_InProgress_Plural", this.ExportDocumentType, this.RowCount);
                    else
                        this.lblStatus.Text = SR.GetString("Async_Export_Status_InProgress_Singular", this.ExportDocumentType, this.RowCount);
                    this.CurrentDisplayMode = DisplayMode.Normal;
                    break;
                case AsyncExportOperation.AsyncExportPhase.Completed:
                // Cancelled shares the completion text and panel with Completed, showing the rows
                // counted so far.
                case AsyncExportOperation.AsyncExportPhase.Cancelled:
                    if (1 != this.RowCount)
                        this.lblStatusComplete.Text = SR.GetString("Async_Export_Status_Complete_Plural", this.RowCount);
                    else
                        this.lblStatusComplete.Text = SR.GetString("Async_Export_Status_Complete_Singular", this.RowCount);
                    this.CurrentDisplayMode = DisplayMode.Complete;
                    break;
            }
        }

        private void VerifyUI()
        {
            if (!this.needsUpdate)
                return;
            this.UpdateUI();
        }

        #endregion // Methods

        #region Component Designer generated code

        protected override void Dispose(bool disposing)
        {
            // Disposes the designer container when there is one; the child controls go with the
            // base control's disposal.
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            this.ultraActivityIndicator1 = new Infragistics.Win.UltraActivityIndicator.UltraActivityIndicator();
            this.btnCancel = new Infragistics.Win.Misc.UltraButton();
            this.lblStatus = new Infragistics.Win.Misc.UltraLabel();
            this.upProgress = new Infragistics.Win.Misc.UltraPanel();
            this.upProgressComplete = new Infragistics.Win.Misc.UltraPanel();
            this.lblStatusComplete = new Infragistics.Win.Misc.UltraLabel();
            this.upProgress.ClientArea.SuspendLayout();
            this.upProgress.SuspendLayout();
            this.upProgressComplete.ClientArea.SuspendLayout();
            this.upProgressComplete.SuspendLayout();
            this.SuspendLayout();
            // 
            // ultraActivityIndicator1
            // 
            this.ultraActivityIndicator1.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.ultraActivityIndicator1.CausesValidation = true;
            this.ultraActivityIndicator1.Location = new System.Drawing.Point(12, 14);
            this.ultraActivityIndicator1.Name = "ultraActivityIndicator1";
            this.ultraActivityIndicator1.Size = new System.Drawing.Size(275, 17);
            this.ultraActivityIndicator1.TabIndex = 0;
            this.ultraActivityIndicator1.TabStop = true;
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.Location = new System.Drawing.Point(198, 63);
            this.btnCancel.AutoSize = true;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(90, 23);
            this.btnCancel.TabIndex = 1;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // lblStatus
            // 
            this.lblStatus.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
            | System.Windows.Forms.AnchorStyles.Left)
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblStatus.Location = new System.Drawing.Point(13, 37);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Size = new System.Drawing.Size(179, 49);
            this.lblStatus.TabIndex = 2;
            this.lblStatus.Text = "lblStatus";
            this.lblStatus.AutoSize = true;
            // 
            // upProgress
            // 
            this.upProgress.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            appearance1.BackColor = System.Drawing.SystemColors.Control;
            this.upProgress.Appearance = appearance1;
            // 
            // upProgress.ClientArea
            // 
            this.upProgress.ClientArea.Controls.Add(this.ultraActivityIndicator1);
            this.upProgress.ClientArea.Controls.Add(this.btnCancel);
            this.upProgress.ClientArea.Controls.Add(this.lblStatus);
            this.upProgress.Location = new System.Drawing.Point(51, 117);
            this.upProgress.Name = "upProgress";
            this.upProgress.Size = new System.Drawing.Size(299, 97);
            this.upProgress.TabIndex = 3;
            // 
            // upProgressComplete
            // 
            this.upProgressComplete.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            appearance2.BackColor = System.Drawing.SystemColors.Control;
            this.upProgressComplete.Appearance = appearance2;
            // 
            // upProgressComplete.ClientArea
            // 
            this.upProgressComplete.ClientArea.Controls.Add(this.lblStatusComplete);
            this.upProgressComplete.Location = new System.Drawing.Point(51, 14);
            this.upProgressComplete.Name = "upProgressComplete";
            this.upProgressComplete.Size = new System.Drawing.Size(299, 85);
            this.upProgressComplete.TabIndex = 4;
            this.upProgressComplete.Visible = false;
            // 
            // lblStatusComplete
            // 
            this.lblStatusComplete.Anchor = System.Windows.Forms.AnchorStyles.None;
            appearance3.TextVAlignAsString = "Middle";
            this.lblStatusComplete.Appearance = appearance3;
            this.lblStatusComplete.AutoSize = true;
            this.lblStatusComplete.Location = new System.Drawing.Point(96, 36);
            this.lblStatusComplete.Name = "lblStatusComplete";
            this.lblStatusComplete.Size = new System.Drawing.Size(96, 14);
            this.lblStatusComplete.TabIndex = 2;
            this.lblStatusComplete.Text = "lblStatusComplete";
            this.lblStatusComplete.SizeChanged += new System.EventHandler(this.lblStatusComplete_SizeChanged);
            // 
            // AsyncExportStatusDisplay
            // 
            this.Controls.Add(this.upProgressComplete);
            this.Controls.Add(this.upProgress);
            this.Name = "AsyncExportStatusDisplay";
            this.Size = new System.Drawing.Size(401, 331);
            this.upProgress.ClientArea.ResumeLayout(false);
            this.upProgress.ResumeLayout(false);
            this.upProgressComplete.ClientArea.ResumeLayout(false);
            this.upProgressComplete.ClientArea.PerformLayout();
            this.upProgressComplete.ResumeLayout(false);
            this.ResumeLayout(false);
        }

        #endregion // Component Designer generated code

        /// <summary>
        /// Uninitialized is the field's default value and is never assigned here, which forces the
        /// first real mode change to run.
        /// </summary>
        private enum DisplayMode
        {
            Uninitialized   = 0,
            Normal          = 1,
            Complete        = 2
        }
    }
}
