using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;

using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Band;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Section;
using Infragistics.Documents.Reports.Report.Table;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using Infragistics.Documents.Reports.Utils;

namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
    [LocalizedDescription("LD_UltraGridDocumentExporter")]
    [Designer("Infragistics.Win.UltraWinGrid.DocumentExport.Design.UltraGridDocumentExporterDesigner, Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
    [LicenseProvider(typeof(UltraLicenseProvider))]
    [ToolboxItemFilter("System.Windows.Forms", ToolboxItemFilterType.Allow)]
    [DefaultEvent("ExportStarted")]
    [ToolboxBitmap(typeof(UltraGridDocumentExporter), "ToolboxBitmaps.CLR2.UltraGridDocumentExporter.png")]
    [UltraLicense("UltraGridDocumentExporter")]
    public class UltraGridDocumentExporter : UltraComponentBase, IUltraLicensedComponent
    {
        #region Private Member Variables

        private UltraLicense                    license;

        private GraphicsCache                   graphicsCache = new GraphicsCache();
        private GridExportCache                 gridExportCache = null;

        private PageOrientation                 targetPaperOrientation = PageOrientation.Portrait;
        private PageSize                        targetPaperSize = PageSizes.Letter;
        private PageMargins                     margins = PageMargins.Narrow;
        private bool                            useFileBuffer = true;
        private string                          fileBuffer = null;
        private ImageCompressorType             imageCompressorType = ImageCompressorType.Flate;
        private AutoSize                        autoSize = AutoSize.SizeColumnsAndRowsToContent;

        // The appearance properties that are relevant when exporting to a report.
        public const Infragistics.Win.AppearancePropFlags ReportRelevantPropFlags = (Infragistics.Win.AppearancePropFlags)56371321343L;

        [Obsolete("The 'BeginExport' method is obsolete. The 'ExportStarted' event should be used instead.", false)]
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_BeginExport")]
		public event EventHandler<BeginExportEventArgs> BeginExport;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_InitializeRow")]
        public event EventHandler<DocumentExportInitializeRowEventArgs> InitializeRow;
        [Obsolete("The 'EndExport' method is obsolete. The 'ExportEnding' or 'ExportEnded' event should be used instead. See the comments for those events for more information on which to use.", false)]
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_EndExport")]
        public event EventHandler<EndExportEventArgs> EndExport;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_HeaderRowExporting")]
        public event EventHandler<HeaderRowExportingEventArgs> HeaderRowExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_RowExporting")]
        public event EventHandler<RowExportingEventArgs> RowExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_SummaryRowExporting")]
        public event EventHandler<SummaryRowExportingEventArgs> SummaryRowExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_HeaderRowExported")]
        public event EventHandler<HeaderRowExportedEventArgs> HeaderRowExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_RowExported")]
        public event EventHandler<RowExportedEventArgs> RowExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_SummaryRowExported")]
        public event EventHandler<SummaryRowExportedEventArgs> SummaryRowExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_CellExporting")]
        public event EventHandler<CellExportingEventArgs> CellExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_HeaderCellExporting")]
        public event EventHandler<HeaderCellExportingEventArgs> HeaderCellExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_SummaryCellExporting")]
        public event EventHandler<SummaryCellExportingEventArgs> SummaryCellExporting;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_CellExported")]
        public event EventHandler<CellExportedEventArgs> CellExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_HeaderCellExported")]
        public event EventHandler<HeaderCellExportedEventArgs> HeaderCellExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_SummaryCellExported")]
        public event EventHandler<SummaryCellExportedEventArgs> SummaryCellExported;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_ExportStarted")]
        public event EventHandler<ExportStartedEventArgs> ExportStarted;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_ExportEnding")]
        public event EventHandler<ExportEndingEventArgs> ExportEnding;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_ExportEnded")]
        public event EventHandler<ExportEndedEventArgs> ExportEnded;
        [LocalizedDescription("LDR_UltraGridDocumentExporter_E_AsynchronousExportError")]
        public event EventHandler<AsynchronousExportErrorEventArgs> AsynchronousExportError;

        private string                          currentFileName;
        /// <summary>
        /// A null value means the export builds the report without publishing it. A set value also
        /// needs currentReport to be set.
        /// </summary>
        internal GridExportFileFormat?          currentFileFormat;
        private Stream                          currentStream;
        private Report                          currentReport;
        private Report                          report;
        /// <summary>
        /// The padding is built in InitializeSection. It is read for every row that starts a new
        /// node after a parent or sibling.
        /// </summary>
        private Paddings                        interBandSpacingPaddings;
        /// <summary>
        /// This is set by ExportHelper and read during the export. It chooses whether the layout is
        /// prepared up front and how publish errors are handled.
        /// </summary>
        private bool                            asynch;

        private Color                           imageTransparentMapColor = Color.Empty;
        private bool                            usePixelTransparencyForImages;

        #endregion // Private Member Variables

        #region Constructors

        public UltraGridDocumentExporter()
        {
            try
            {
                // Validation can fail with FileNotFoundException. Construction still continues,
                // and license stays null.
                this.license = LicenseManager.Validate( typeof( UltraGridDocumentExporter ), this ) as UltraLicense;
            }
            catch( FileNotFoundException )
            {
                ;// Swallow...
            }
        }

        public UltraGridDocumentExporter( System.ComponentModel.IContainer container )
            : this()
        {
            // A null container is allowed, and the component is then not sited.
            if ( container != null )
                container.Add( this );
        }

        #endregion // Constructors

        #region Dispose

        /// <summary>
        /// This method will fire the Dispose event for the component.
        /// <para><see cref="DisposableObject.Dispose"/>See help for info on the Dispose method</para>
        /// <para><see cref="DisposableObject.IsDisposed"/>See help for info on the IsDisposed property</para>
        /// <para><see cref="DisposableObject.Disposing"/>See help for info on the Disposing method</para>
        /// </summary>
        /// <param name="disposing">bool: true if being called from the Dispose method, false if being called from the Finalizer</param>
        protected override void Dispose(bool disposing)
        {
            // The base class disposes first, and then both caches are released. Disposing also
            // clears the in-progress report reference.
            base.Dispose(disposing);

            if (disposing)
            {
                this.DisposeGraphicsCache();
                this.DisposeExportCache();
            }
        }

        #endregion // Dispose

        #region Utility Properties

        private GraphicsCache GraphicsCache
        {
            get
            {
                // The caches are created on demand because disposal at the end of each export sets
                // them to null.
                if (this.graphicsCache == null)
                    this.graphicsCache = new GraphicsCache();
                return this.graphicsCache;
            }
        } // GraphicsCache

        private GridExportCache GridExportCache
        {
            get
            {
                if (this.gridExportCache == null)
                    this.gridExportCache = new GridExportCache(GridExportCache.CacheType.Document);
                return this.gridExportCache;
            }
        } // GridExportCache

        #region GetTargetPaperSizeResolved

        internal PageSize GetTargetPaperSizeResolved(UltraGridExporterHelper helper)
        {
            float w,
                  h;

            PageSize targetPaperSize = this.TargetPaperSize;

            // Landscape swaps width and height, so a portrait PageSize value serves both
            // orientations.
            if (this.TargetPaperOrientation == PageOrientation.Portrait)
            {
                w = targetPaperSize.Width;
                h = targetPaperSize.Height;
            }
            else
            {
                w = targetPaperSize.Height;
                h = targetPaperSize.Width;
            }

            // The result is the oriented paper size, which already includes the margins area, as
            // CalculateIdealPageSize expects when it compares against the band extent plus margins.
            
            return new PageSize(w, h);
        } // GetTargetPaperSizeResolved            

        #endregion //GetTargetPaperSizeResolved            
            
        #endregion // Utility Properties

        #region Public Properties

        #region AutoSize

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_AutoSize")]
        [LocalizedCategory("LC_Behaviour")]
        [DefaultValue(AutoSize.SizeColumnsAndRowsToContent)]
        public AutoSize AutoSize
        {
            get
            {
                return this.autoSize;
            }
            set
            {
                // The value is validated only when it changes. Setting the current value never
                // throws.
                if (this.autoSize == value)
                    return;

                Utilities.ValidateEnum("AutoSize", typeof(AutoSize), value);

                this.autoSize = value;
                this.NotifyPropChange(PropertyIds.AutoSize);
            }
        } // AutoSize
	    
        #endregion // AutoSize

        #region AutoSizeColumns	
 
        internal bool AutoSizeColumns
        {
            get
            {
                return (this.AutoSize == AutoSize.SizeColumnsAndRowsToContent
                        || this.AutoSize == AutoSize.SizeColumnsToContent);
            }
        } // AutoSizeColumns

        #endregion // AutoSizeColumns

        #region AutoSizeRows

        private bool AutoSizeRows
        {
            get
            {
                return (this.AutoSize == AutoSize.SizeColumnsAndRowsToContent
                        || this.AutoSize == AutoSize.SizeRowsToContent);
            }
        } // AutoSizeRows

        #endregion // AutoSizeRows

        #region ImageTransparentMapColor

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_ImageTransparentMapColor")]
        [LocalizedCategory("LC_Behaviour")]
        public Color ImageTransparentMapColor
        {
            get
            {
                return this.imageTransparentMapColor;
            }
            set
            {
                if (this.imageTransparentMapColor == value)
                    return;

                // Only fully opaque colors or Color.Empty are accepted. Empty means no transparent
                // color, and ImageTransparentMapColorResolved then returns null.
                if (value.A != 255 && !value.IsEmpty)
                    throw new ArgumentOutOfRangeException("ImageTransparentMapColor", SR.GetString("LE_ImageTransparentMapColor_OutOfRange"));

                this.imageTransparentMapColor = value;
                this.NotifyPropChange(PropertyIds.ImageTransparentMapColor);
            }
        } // ImageTransparentMapColor

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected bool ShouldSerializeImageTransparentMapColor()
        {
            return !this.imageTransparentMapColor.IsEmpty;
        } // ShouldSerializeImageTransparentMapColor

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetImageTransparentMapColor()
        {
            this.ImageTransparentMapColor = Color.Empty;
        } // ResetImageTransparentMapColor

        #endregion // ImageTransparentMapColor            
            
        #region UsePixelTransparencyForImages

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_UsePixelTransparencyForImages")]
        [LocalizedCategory("LC_Behaviour")]
        public bool UsePixelTransparencyForImages 
        {
            get
            {
                return this.usePixelTransparencyForImages;
            }
            set
            {
                if (this.usePixelTransparencyForImages == value)
                    return;

                this.usePixelTransparencyForImages = value;
                this.NotifyPropChange(PropertyIds.UsePixelTransparencyForImages);
            }
        } // UsePixelTransparencyForImages

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected bool ShouldSerializeUsePixelTransparencyForImages()
        {
            return this.usePixelTransparencyForImages;
        } // ShouldSerializeUsePixelTransparencyForImages

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUsePixelTransparencyForImages()
        {
            this.UsePixelTransparencyForImages = false;
        } // ResetUsePixelTransparencyForImages

        #endregion // UsePixelTransparencyForImages            
            
        #region Margins

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_TargetPaperMargins")]
        [LocalizedCategory("LC_Behaviour")]
        public PageMargins Margins
        {
            get
            {
                return this.margins;
            }
            set
            {
                if (this.margins == value)
                    return;

                this.margins = value;
                this.NotifyPropChange(PropertyIds.Margins);
            }
        } // Margins
        
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected bool ShouldSerializeMargins()
        {
            return this.margins != PageMargins.Narrow;    
        } // ShouldSerializeMargins

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetMargins()
        {
            this.Margins = PageMargins.Narrow;
        } // ResetMargins	
	    
        #endregion // Margins	    

        #region TargetPaperOrientation

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_TargetPaperOrientation")]
        [LocalizedCategory("LC_Behaviour")]
        [DefaultValue(PageOrientation.Portrait)]
        public PageOrientation TargetPaperOrientation
        {
            get
            {
                return this.targetPaperOrientation;
            }
            set
            {
                if (this.targetPaperOrientation == value)
                    return;

                Utilities.ValidateEnum("TargetPaperOrientation", typeof(PageOrientation), value);

                this.targetPaperOrientation = value;
                this.NotifyPropChange(PropertyIds.TargetPaperOrientation);
            }
        } // TargetPaperOrientation	    
        
        #endregion // TargetPaperOrientation	    
            
        #region TargetPaperSize	

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_TargetPaperSize")]
        [LocalizedCategory("LC_Behaviour")]
        public PageSize TargetPaperSize
        {
            get
            {
                return this.targetPaperSize;
            }
            set
            {
                if (this.targetPaperSize == value)
                    return;

                this.targetPaperSize = value;
                this.NotifyPropChange(PropertyIds.TargetPaperSize);
            }
        } // TargetPaperSize

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected bool ShouldSerializeTargetPaperSize()    
        {
            return this.targetPaperSize != PageSizes.Letter;
        } // ShouldSerializeTargetPaperSize

        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTargetPaperSize()
        {
            this.TargetPaperSize = PageSizes.Letter;
        } // ResetTargetPaperSize	
	    
        #endregion // TargetPaperSize	

        #region UseFileBuffer

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_UseFileBuffer")]
        [LocalizedCategory("LC_Behaviour")]
        [DefaultValue(true)]
        public bool UseFileBuffer
        {
            get
            {
                return this.useFileBuffer;
            }
            set
            {
                if (this.useFileBuffer == value)
                    return;

                this.useFileBuffer = value;
                this.NotifyPropChange(PropertyIds.UseFileBuffer);
            }
        } // UseFileBuffer
	    
        #endregion // UseFileBuffer	

        #region FileBuffer
 
        [LocalizedDescription("LD_UltraGridDocumentExporter_P_FileBuffer")]
        [LocalizedCategory("LC_Behaviour")]
        [DefaultValue(null)]
        public string FileBuffer
        {
            get
            {
                return this.fileBuffer;
            }
            set
            {
                // The comparison ignores case, so changing only the casing of a path does not
                // raise a property change.
                if (string.Compare(this.fileBuffer, value, true) == 0)
                    return;

                this.fileBuffer = value;
                this.NotifyPropChange(PropertyIds.FileBuffer);
            }
        } // FileBuffer	
        
        #endregion // FileBuffer	    

        #region ImageCompressorType

        [LocalizedDescription("LD_UltraGridDocumentExporter_P_ImageCompressorType")]
        [LocalizedCategory("LC_Behaviour")]
        [DefaultValue(ImageCompressorType.Flate)]
        public ImageCompressorType ImageCompressorType
        {
            get
            {
                return this.imageCompressorType;
            }
            set
            {
                if (this.imageCompressorType == value)
                    return;

                Utilities.ValidateEnum("ImageCompressorType", typeof(ImageCompressorType), value);

                this.imageCompressorType = value;
                this.NotifyPropChange(PropertyIds.ImageCompressorType);
            }
        } // ImageCompressorType
        
        #endregion // ImageCompressorType

        #region ImageTransparentMapColorResolved
	
        internal Infragistics.Documents.Reports.Graphics.Color ImageTransparentMapColorResolved
        {
            get
            {
                // Null means no transparent color, and callers check for null instead of using
                // Color.Empty.
                if (this.ShouldSerializeImageTransparentMapColor())
                    return new Infragistics.Documents.Reports.Graphics.Color(this.ImageTransparentMapColor);
                else
                    return null;
            }
        } // ImageTransparentMapColorResolved	    

        #endregion // ImageTransparentMapColorResolved	

        #region Report
 
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [Browsable(false)]
        [Obsolete("This property is obsolete. Get the report through the Event Args of any export event, instead.")]
        public Report Report
        {
            get
            {
                return this.report;
            }
            set
            {
                /* Do nothing. */
            }
        } // Report
        
        #endregion // Report	

        #region About

        [DesignOnly(true)]
        [LocalizedDescription("LD_MenuItemInfo_P_About")]
        [LocalizedCategory("LC_Design")]
        [EditorBrowsable(EditorBrowsableState.Never)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        [ParenthesizePropertyName(true)]
        [Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
        [MergableProperty(false)]
        public object About
        {
            get
            {
                return null;
            }
        } // About

        #endregion // About
    
        #endregion // Public Properties

        #region Private/Internal Methods

        #region ApplyAppearance

        private void ApplyAppearance(IGridCell reportGridCell, ref Infragistics.Win.AppearanceData appData, Infragistics.Win.UIElementBorderStyle borderStyle, bool drawEnabled) { this.ApplyAppearanceHelper(new GridCellWrapper(reportGridCell), ref appData, borderStyle, drawEnabled); } // ApplyAppearance(IGridCell)
        private void ApplyAppearance(IGrid reportGrid,         ref Infragistics.Win.AppearanceData appData, Infragistics.Win.UIElementBorderStyle borderStyle, bool drawEnabled) { this.ApplyAppearanceHelper(new GridWrapper(reportGrid),     ref appData, borderStyle, drawEnabled); } // ApplyAppearance(IGrid)
        private void ApplyAppearance(ITable reportTable,       ref Infragistics.Win.AppearanceData appData, Infragistics.Win.UIElementBorderStyle borderStyle, bool drawEnabled) { this.ApplyAppearanceHelper(new TableWrapper(reportTable),    ref appData, borderStyle, drawEnabled); } // ApplyAppearance(ITable)
        private void ApplyAppearance(ITableCell reportTableCell,ref Infragistics.Win.AppearanceData appData, Infragistics.Win.UIElementBorderStyle borderStyle, bool drawEnabled) { this.ApplyAppearanceHelper(new TableCellWrapper(reportTableCell), ref appData, borderStyle, drawEnabled); } // ApplyAppearance(ITableCell)
        private void ApplyAppearance(IBand band,               ref Infragistics.Win.AppearanceData appData, Infragistics.Win.UIElementBorderStyle borderStyle, bool drawEnabled) { this.ApplyAppearanceHelper(new BandWrapper(band),         ref appData, borderStyle, drawEnabled); } // ApplyAppearance(IBand)


        private void ApplyAppearanceHelper(BackgroundObjectWrapper backgroundObjectWrapper,
                                           ref Infragistics.Win.AppearanceData appData,
                                           Infragistics.Win.UIElementBorderStyle borderStyle,
                                           bool drawEnabled)
		{
            bool usePixelTransparencyForImages = this.UsePixelTransparencyForImages;

            Infragistics.Documents.Reports.Graphics.Brush brush = this.GraphicsCache.GetBrush(ref appData, true, drawEnabled);
            IDrawing reportImageBackground = appData.GetImageBackground(drawEnabled) != null ?
				new ImageBackgroundDrawing(ref appData,
										   this.ImageCompressorType,                                    
                                           this.ImageTransparentMapColorResolved,
										   drawEnabled, 
                                           usePixelTransparencyForImages) : null;

            // An image background gets the brush as its fill behind the image. Otherwise a cached
            // brush-only background is used. With neither, any existing background is left
            // unchanged.
            if (reportImageBackground != null)
                backgroundObjectWrapper.Background = new Background(brush, reportImageBackground);
            else if (brush != null)
                backgroundObjectWrapper.Background = this.GraphicsCache.GetBackground(brush);

			if (borderStyle != Infragistics.Win.UIElementBorderStyle.None)
			{
				// A border is added only for a visible style with a color that is neither fully
				// transparent nor set to a transparent alpha.
				if (appData.BorderColor.A > 0 && appData.BorderAlpha != Infragistics.Win.Alpha.Transparent)
				{
					Infragistics.Documents.Reports.Graphics.Pen borderPen = this.GraphicsCache.GetPen(appData.BorderColor, borderStyle);
					if (borderPen != null)
						backgroundObjectWrapper.Borders = this.GraphicsCache.GetBorders(borderPen);
				}
			}
		} // ApplyAppearanceHelper        

        #endregion //ApplyAppearance	    
            
        #region CalculateIdealPageSize

        // This method calculates the ideal page size. If the table is too big for the current page size it will widen the page to
        // accomodate the entire table. This method properly takes the horizontal indention of child bands into account.
        private PageSize CalculateIdealPageSize(UltraGridLayout exportLayout, UltraGridExporterHelper helper)
        {
            //
            // Calculate the largest width of all the bands.
            //
            int largestBandExtent = 0;

            largestBandExtent = CalculateLargestBandExtent(exportLayout);

            PageSize targetPaperSize = this.GetTargetPaperSizeResolved(helper);
            float extentInPoints = Utilities.PixelsToPoints(largestBandExtent, true);

            extentInPoints += helper.Section.PageMargins.Left + helper.Section.PageMargins.Right;
            
            PageSize resultPageSizeInPoints;
            // The page is widened only when the widest band, plus the left and right margins,
            // exceeds the target width. The height scales by the same factor to keep the aspect
            // ratio. For example, a 1224-point extent on a 612-point-wide page doubles both
            // dimensions.
            if (extentInPoints <= targetPaperSize.Width) // The table fits in the target paper size. So we just return it.
            {
                resultPageSizeInPoints = targetPaperSize;
            }
            else // The table doesn't fit -> we create a page which is as wide as the table. Also, we adjust the height in order to keep the aspect ratio (page won't get distorted).
            {
                float scaleFactor = extentInPoints / targetPaperSize.Width;
                resultPageSizeInPoints = new PageSize(extentInPoints, targetPaperSize.Height * scaleFactor);
            }
            
            return resultPageSizeInPoints;
        } // CalculateIdealPageSize

	    private static int CalculateLargestBandExtent(UltraGridLayout exportLayout)
	    {
		    int largestBandExtent = 0;
		    foreach (UltraGridBand band in exportLayout.Bands)
		    {
			    if (band.HiddenResolved)
				    continue;

			    // The extent is measured from the pre-row-area origin, so child band indentation
			    // counts toward width. Hidden bands are ignored. With no visible band the result
			    // is 0.
			    int extent = band.GetExtent(BandOrigin.PreRowArea) + band.GetOrigin(BandOrigin.PreRowArea);
			    largestBandExtent = Math.Max(largestBandExtent, extent);        
		    }
		    return largestBandExtent;
	    }
	    #endregion	//CalculateIdealPageSize

        #region CloseFileBuffer

        // This method close the file buffer if it is not null
        private void CloseFileBuffer(Report report)
		{
			if (report.FileBuffer != null)
				report.FileBuffer.Close();
		} // CloseFileBuffer

        #endregion //CloseFileBuffer

        #region CreateReportBand

        private IBand CreateReportBand(UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout)
		{
            // Create a band for the entire table.
			ISection reportSection = ultraGridExporterHelper.Section;
			IBand reportBand = reportSection.AddBand();

            // Use the layout appearance with opaque background colors for the band.
            Infragistics.Win.AppearanceData appData = this.GetResolvedLayoutAppearance(exportLayout);
            // The band background is forced opaque. A translucent layout color would otherwise
            // blend with the page.
            appData.BackColor = Utilities.GetOpaqueColor(appData.BackColor);
            appData.BackColor2 = Utilities.GetOpaqueColor(appData.BackColor2);

            this.ApplyAppearance(reportBand, ref appData, Infragistics.Win.UIElementBorderStyle.None, true);

            int bandWidth = CalculateLargestBandExtent(exportLayout);

            // Set the width of the band.
			float bandWidthInPoints = Utilities.PixelsToPoints(bandWidth, true);
			reportBand.Width = this.GraphicsCache.GetFixedWidth(bandWidthInPoints);

			return reportBand;
		} // CreateReportBand

        #endregion //CreateReportBand

        #region CreateReportCell

        //This method creates a report cell. If a column or band spans across multiple rows,
        //it is accounted for.
        private IGridCell CreateReportCell(List<IGridRow> reportRows, GridExportCache.DocumentHeaderInfo documentColumnInfo)
		{
            // Grab the specific row that we'll be adding the cell to.
            IGridRow reportRow = reportRows[documentColumnInfo.OriginY];

            // Add the cell.
            IGridCell reportCell = reportRow.AddCell();
            
            // Set the column span.
            reportCell.ColSpan = documentColumnInfo.SpanX;

            // Set the row span.
			reportCell.RowSpan = documentColumnInfo.SpanY;

            // If there is a row span, give the cell height for the cells of all of those rows which is the sum of the
            // heights of those rows.
            float cellHeight = 0;
            // The cell's height is the sum of the heights of all spanned rows. For example, a span
            // of 2 over rows of 15 and 18 points gives 33 points. This assumes every row height is
            // a FixedHeight, as set in CreateRowsAndColumns. Any other height type fails the cast.
            for (int rowIndex = documentColumnInfo.OriginY; rowIndex < (documentColumnInfo.OriginY + documentColumnInfo.SpanY); ++rowIndex)
            {
				cellHeight += ((FixedHeight)reportRows[rowIndex].Height).Value;
			}

            reportCell.Height = this.GraphicsCache.GetFixedHeight(cellHeight);

			return reportCell;
		} // CreateReportCell

        #endregion // CreateReportCell

        #region CreateReportGrid

        private IGrid CreateReportGrid(GridExportCache.DocumentBandInfo documentBandInfo, ITable table)
		{
            return CreateReportGrid(documentBandInfo.BandWidth, table);
		} // CreateReportGrid

        private IGrid CreateReportGrid(int bandWidth, ITable table)
        {
            ITableRow tableRow = table.AddRow();

            ITableCell tableCell = tableRow.AddCell();

            IGrid reportGrid = tableCell.AddGrid();

            reportGrid.Width = this.GraphicsCache.GetFixedWidth(Utilities.PixelsToPoints(bandWidth, true));

            return reportGrid;
        } // CreateReportGrid

        #endregion //CreateReportGrid	

        #region CreateReportTree

        // Create a tree in order to export information with proper hierarchical displacement information.
        private ITree CreateReportTree(UltraGridExporterHelper ultraGridExporterHelper)
		{
			IBand band = ultraGridExporterHelper.Band;

			ITree tree = band.AddTree();
            
            return tree;
		} // CreateReportTree

        #endregion // CreateReportTree

        #region CreateReportNode

        // Create nodes for the tree.
        private INode CreateReportNode(INode parentNode, UltraGridBand band)
		{
			INode reportNode = parentNode.AddNode();
            
            UltraGridLayout layout = band.Layout;
			Infragistics.Documents.Reports.Graphics.Pen rowConnectorsPen = this.GraphicsCache.GetPen(layout.RowConnectorColorResolved, 
				layout.RowConnectorStyleResolved);
			// The connector lines are drawn only when the layout's connector style gives a pen.
			if (rowConnectorsPen != null)
				reportNode.Lines = new Lines(rowConnectorsPen);

			// A zero interval stacks nodes with no gap. Vertical gaps come only from row spacing
			// and band spacing padding.
			reportNode.Interval = 0;

			return reportNode;
		} // CreateReportNode

        #endregion // CreateReportNode

        #region CreateReportTable

        private ITable CreateReportTable(INode node, UltraGridBand band, RowsCollection rows)
		{
			ICaption caption = node.Caption;
			ITable reportTable = caption.AddTable();

            // Column headers take priority. The band header alone is exported only when column
            // headers are not shown.
            if (this.ShouldIslandShowColumnHeaders(rows))
                this.ExportHeaderRow(band, reportTable);
            else if (this.ShouldIslandShowBandHeader(rows))
                this.ExportHeaderRow(band, reportTable, true);

			return reportTable;
		} // CreateReportTable

        #endregion // CreateReportTable

        #region CreateRowsAndColumnsForRow

        //This method returns a list of rows which are currently created in a fixed grid.
        private List<IGridRow> CreateRowsAndColumnsForRow(GridExportCache.DocumentBandInfo documentBandInfo, UltraGridRow row, IGrid reportRowGrid)
        {
            return CreateRowsAndColumnsForRow(documentBandInfo, row, reportRowGrid, 0);
        }

        private List<IGridRow> CreateRowsAndColumnsForRow(GridExportCache.DocumentBandInfo documentBandInfo, UltraGridRow row, IGrid reportRowGrid, int indent)
        {
            return CreateRowsAndColumnsForRow(documentBandInfo, row, reportRowGrid, indent, 0);
        }

        private List<IGridRow> CreateRowsAndColumnsForRow(GridExportCache.DocumentBandInfo documentBandInfo, UltraGridRow row, IGrid reportRowGrid, int indent, int leftOfLeftMostSummary)
        {
            int[] rowDims = this.GridExportCache.GetRowDimsForRow(row);

            return CreateRowsAndColumns(documentBandInfo, rowDims, reportRowGrid, row, indent, leftOfLeftMostSummary);
        } // CreateRowsAndColumnsForRow

        #endregion // CreateRowsAndColumnsForRow

        #region CreateRowsAndColumnsForHeader

        // This method returns a list of rows which are currently created in a fixed grid. It is for headers.
        private List<IGridRow> CreateRowsAndColumnsForHeader(GridExportCache.DocumentBandInfo documentBandInfo, IGrid reportRowGrid)
        {
            int[] rowDims = this.GridExportCache.GetRowDimsForHeader(documentBandInfo.Band);

            return CreateRowsAndColumns(documentBandInfo, rowDims, reportRowGrid, null, documentBandInfo.GroupByConnectorsExtent);
        } // CreateRowsAndColumnsForHeader

        #endregion // CreateRowsAndColumnsForHeader

        #region CreateRowsAndColumns

        private List<IGridRow> CreateRowsAndColumns(GridExportCache.DocumentBandInfo documentBandInfo, int[] rowDims, IGrid reportRowGrid)
        {
            return CreateRowsAndColumns(documentBandInfo, rowDims, reportRowGrid, null, 0);
        }

        private List<IGridRow> CreateRowsAndColumns(GridExportCache.DocumentBandInfo documentBandInfo, int[] rowDims, IGrid reportRowGrid, UltraGridRow row, int indent)
        {
            return CreateRowsAndColumns(documentBandInfo, rowDims, reportRowGrid, row, indent, 0);
        }

        private List<IGridRow> CreateRowsAndColumns(GridExportCache.DocumentBandInfo documentBandInfo, int[] rowDims, IGrid reportRowGrid, UltraGridRow row, int indent, int leftOfLeftMostSummary)
        {
            List<IGridRow> reportRows;

            // rowDims holds row boundary coordinates in pixels, so n boundaries give n - 1 rows.
            // For example, {0, 20, 45} gives rows of 20 and 25 pixels.
            int dimensionCountMinus1 = rowDims.Length - 1;

            // Pre-allocate a list of the correct size.
            reportRows = new List<IGridRow>(dimensionCountMinus1);

            // For each row, determine the height it should have to stay exactly the same height as it was in the UltraGrid.
            for (int rowIndex = 0; rowIndex < dimensionCountMinus1; ++rowIndex)
            {
                // Add a row.
                IGridRow reportRow = reportRowGrid.AddRow();

                // Set the height.
                int heightInPixels = rowDims[rowIndex + 1] - rowDims[rowIndex];

                float heightInPoints = Utilities.PixelsToPoints(heightInPixels, false);

                reportRow.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                reportRows.Add(reportRow);
            }

            // Grab the column dimensions.
            int[] colDims = documentBandInfo.ColDims;

            // Column positions are shifted only when an indent is given, which is the summary
            // footer case. The cached ColDims array is shared, so it is cloned before the change.
            if (colDims != null && indent > 0)
            {
                // We aren't manipulating the data in the GridExportCache here so we need to make a clone.
                colDims = (int[])documentBandInfo.ColDims.Clone();

                // Skip the first pixel x-coordinate because we want to preserve that zero index.
                for (int i = 1; i < colDims.Length; i++)
                {
                    // Boundaries left of the leftmost summary collapse to 0. The columns before it
                    // get zero or negative width and take no space. The remaining boundaries move
                    // so the first summary starts at the indent. For example, with
                    // leftOfLeftMostSummary 100 and indent 30, a boundary at 160 becomes 90.
                    if (colDims[i] < leftOfLeftMostSummary)
                        colDims[i] = 0; // These columns won't be rendered.
                    else
                    {
                        colDims[i] -= leftOfLeftMostSummary; // Remove the unnecessary indent for summary alignment.
                        colDims[i] += indent;                // Add the appropriate indent for summary alignment.
                    }
                }
            }

            int columnCountMinus1 = colDims != null ? colDims.Length - 1 : 0;
            
            for (int colIndex = 0; colIndex < columnCountMinus1; ++colIndex)
            {
                // Add the column.
                IGridColumn reportColumn = reportRowGrid.AddColumn();
                
                // Set the width of the column.
                int widthInPixels = colDims[colIndex + 1] - colDims[colIndex];
                float widthInPoints = Utilities.PixelsToPoints(widthInPixels, true);
                reportColumn.Width = this.GraphicsCache.GetFixedWidth(widthInPoints);
            }
            
            // A grid with rows but no columns gets one column and a placeholder cell. The report
            // grid then always has at least one cell.
            if (columnCountMinus1 == 0 && reportRows != null && reportRows.Count > 0)
            {
                // Add the column.
                IGridColumn reportColumn = reportRowGrid.AddColumn();

                IGridCell reportCell = reportRows[0].AddCell();
                reportCell.AddDummy();
            }

            return reportRows;
        } // CreateRowsAndColumns

        #endregion // CreateRowsAndColumns

        #region DisposeExportCache

        // This method disposes the export cache
        private void DisposeExportCache()
        {
            if (this.gridExportCache != null)
            {
                this.gridExportCache.Dispose();
                this.gridExportCache = null;
            }
        } // DisposeExportCache

        #endregion //DisposeExportCache

        #region DisposeGraphicsCache

        private void DisposeGraphicsCache()
        {
            this.report = null;

            if (this.graphicsCache != null)
            {
                this.graphicsCache.Dispose();
                this.graphicsCache = null;
            }
        } // DisposeGraphicsCache

        #endregion // DisposeGraphicsCache

        #region DrawVerticalTextHelper

        private void DrawVerticalTextHelper(ref Infragistics.Win.DrawStringParameters parameters, ref Infragistics.Win.AppearanceData appData, ICanvas canvas)
        {
            using (Graphics g = canvas.CreateGraphics())
            {
                parameters.Graphics = g;

                Infragistics.Win.DrawUtility.DrawString(ref parameters);
            }
        } // DrawVerticalTextHelper

        #endregion // DrawVerticalTextHelper

        #region ExportHelper

        private void ExportHelper(UltraGrid grid, ISection section, bool asynch)
        {
            if (grid == null)
                throw new ArgumentNullException("grid");
            if (section == null)
                throw new ArgumentNullException("section");

            // We can't allow concurrent export operations because we store a lot of information
            // in the exporter for export processing and can't have multiple export operations
            // using the same member variables.
            if (null != this.report)
                throw new InvalidOperationException("An export operation is currently in progress. A new export operation cannot begin until the current operation completes.");
            
            UltraGridExporterHelper ultraGridExporterHelper = new UltraGridExporterHelper(this, section);

            // The busy flag and mode are set before the grid starts exporting. The callbacks
            // (BeginExportInternal, EndExportInternal) read both.
            this.report = section.Parent;
            this.asynch = asynch;
            if (asynch)
                grid.ExportAsync(ultraGridExporterHelper);
            else
                grid.Export(ultraGridExporterHelper);
        } // ExportHelper

        #endregion // ExportHelper

        #region ExportHelpers

        internal void BeginExportInternal(UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout, RowsCollection rows)
        {
            this.GridExportCache.ClearGridBagLayoutManagerCache();

            // Column auto sizing runs only for synchronous exports. In the background path the
            // layout is left untouched here.
            if (!this.asynch)
                this.PrepareLayoutBeforeBeginExport(exportLayout);

            // Assign the layout page margins to the initial section page margins
            ultraGridExporterHelper.Section.PageMargins.Left = this.Margins.Left;
            ultraGridExporterHelper.Section.PageMargins.Top = this.Margins.Top;
            ultraGridExporterHelper.Section.PageMargins.Right = this.Margins.Right;
            ultraGridExporterHelper.Section.PageMargins.Bottom = this.Margins.Bottom;

            // ExportStarted fires before the layout is adjusted and the cache is built. Handlers
            // can still change the layout, the section margins and other settings that the later
            // steps read.
            this.OnExportStarted(new ExportStartedEventArgs(exportLayout, rows, ultraGridExporterHelper.Section));
            this.OnBeginExport(new BeginExportEventArgs(exportLayout, rows, ultraGridExporterHelper.Section));
            
            // These layout changes must come after the start events and before
            // BuildReportInfoCache. The cached band and column geometry must reflect the
            // export-ready layout.
            this.PrepareLayoutAfterBeginExport(exportLayout);

            this.GridExportCache.BuildReportInfoCache(exportLayout);

            // InitializeSection needs the built cache, because the band width and page size come
            // from the layout.
            this.InitializeSection(ultraGridExporterHelper, exportLayout);
        } // BeginExportInternal

        internal void ProcessGridRowInternal(UltraGridExporterHelper ultraGridExporterHelper, UltraGridRow row, ProcessRowParams processRowParams)
        {
            Boolean needToExportChildRows = true;

            Stack<ExportedGridRowInfo> exportedGridRowInfoStack = ultraGridExporterHelper.ExportedGridRowInfoStack;
            // The stack holds one entry per open nesting level: the last exported row, its tree
            // node and its table. It is empty only before the first row of the export.
            ExportedGridRowInfo exportedGridRowInfo = exportedGridRowInfoStack.Count > 0 ? exportedGridRowInfoStack.Peek() : null;

            INode parentNode;
            Boolean useBandSpacing = false;
            if (exportedGridRowInfo == null)
            {
                // This is the first row of the grid so use the root node.

                parentNode = ultraGridExporterHelper.Tree.Root;
                needToExportChildRows = true;
                useBandSpacing = false;
            }
            else
            {
                // It is the second (or more) row so check if the same subband of the previos parent

                UltraGridRow previousRow = exportedGridRowInfo.Row;
                // The previous row is this row's parent, so the row starts a child island nested
                // under the parent's node. Band spacing separates the child island from the parent
                // row above it.
                if (row.ParentRow == previousRow)
                {
                    // Yes, it's still the same so we add the node to previous node again

                    parentNode = exportedGridRowInfo.Node;
                    needToExportChildRows = true;
                    useBandSpacing = true;
                }
                else
                {
                    // Different parenthood for the new row and old so clean the tree
                    // back to the earliest parent that is different

                    int popCounter = 0;

                    // Pop entries until the popped row is a sibling of the new row, sharing its
                    // parent row. The loop assumes such an entry exists on the stack. The grid
                    // walks rows depth first, so an ancestor level is always pushed before its
                    // descendants.
                    do
                    {
                        ++popCounter;
                        exportedGridRowInfo = exportedGridRowInfoStack.Pop();
                    }
					while (row.ParentRow != exportedGridRowInfo.Row.ParentRow);

					// Two cases need a fresh node under the popped node's parent. One is when more
					// than one level was unwound. The other is when the sibling came from a
					// different rows collection, for example a new island of the same parent.
					// Otherwise the new row continues the sibling's table and needs no new node or
					// header.
					if (popCounter > 1 || (row.ParentCollection != exportedGridRowInfo.Row.ParentCollection))
                    {
						INode parent = exportedGridRowInfo.Node.Parent as INode;
						// A popped node without an INode parent is the tree root. That leaves
						// nowhere to attach a new node, so the row is dropped without being
						// exported.
						if (parent == null)
							return;

						parentNode = parent;
                        needToExportChildRows = true;
                        useBandSpacing = true;
                    }
                    else
                    {
                        parentNode = exportedGridRowInfo.Node;
                        needToExportChildRows = false;
                        // use the node's current indentation and spacings
                        // no change necessary
                    }
                }
            }

            UltraGridBand reportBand = row.Band;

            // The table the row gets exported to.
			ITable reportRowTable;

            // We need to create a new node if either the rows parent is different
            // from the last row that was exported or if the rows band is different.
            if (needToExportChildRows)
            {
                // Every node except the root node must be indented and child rows should
                // reflect their group-by rows even if it's a column header row.
                if (parentNode != ultraGridExporterHelper.Tree.Root)
                {
					int indent = this.GetBandIndentInPixels(reportBand);

					UltraGridRow parentRow = row.ParentRow;

                    // Shift the indent of the row based on the groupby indentation for the row's parent.
                    if (parentRow != null && parentRow.IsGroupByRow)
                    {
                        // A group-by row nested in a group-by row gets exactly one group-by step,
                        // replacing the band indent. A data row under a group-by row gets the band
                        // indent plus one step.
                        if (row.IsGroupByRow)
                        {
                            // Indent the groupby row the same as it's parent.
                            indent = reportBand.IndentationGroupByRowResolved;
                        }
                        else
                        {
                            // Indent the groupby the rows an additional step.
                            indent += reportBand.IndentationGroupByRowResolved;
                        }
                    }

					// The indent is set on the parent node, not the new child. It shifts every
					// node added beneath it, including the one created next.
					parentNode.Indent = Utilities.PixelsToPoints(indent, true);
                }

                // Add different node types to take care of indentation.
                parentNode = this.CreateReportNode(parentNode, reportBand);

                // Add a new ITable element.
                reportRowTable = this.CreateReportTable(parentNode, reportBand, row.ParentCollection);
            }
            else
            {
                reportRowTable = exportedGridRowInfo.Table;
            }

            // Band spacing becomes top padding on the caption, equal to InterBandSpacing converted
            // to points in InitializeSection. A root-level first row never gets it, so the
            // document does not start with a gap.
            if (useBandSpacing)
            {
                // Apply band spacings to the caption's inter-band paddings
                parentNode.Caption.Paddings = this.interBandSpacingPaddings;
            }

            // Store the info for this row in the stack
			exportedGridRowInfo = new ExportedGridRowInfo(row, parentNode, reportRowTable);
            // The entry is pushed even when the row is later skipped or the export is terminated.
            // The next row's parent matching depends on seeing every visited row.
            exportedGridRowInfoStack.Push(exportedGridRowInfo);

			// Set whether or not we need to skip the row.
			Boolean shouldSkipRow = false;

			// Don't fire the event if we are on a summary row.
			if(!row.IsSummaryRow)
			{
				// Create the event args for dialog
				DocumentExportInitializeRowEventArgs eventArgs = new DocumentExportInitializeRowEventArgs(ultraGridExporterHelper, processRowParams, row);

				// If the row is hidden skip it and all of its descendants.
				if (row.HiddenResolved)
				{
					// Set the flag for write out of row information.
					eventArgs.SkipRow = true;

					// Set the flag for descending the band hierarchy.
					eventArgs.SkipDescendants = true;
				}

				// If we need to perform an auto size.
				if (this.AutoSizeRows)
				{
					// Perform the auto size.
					row.PerformAutoSize();

					// Take into account the FormattedLinkEditor when calculating the
					// height in auto fit mode since the export is always using the preferred height
					// in auto fit mode.
					// 
					if ( ! row.IsGroupByRow )
					{
						foreach ( UltraGridColumn column in row.Band.Columns )
						{
							Infragistics.Win.EmbeddableEditorBase editor = row.Cells[ column ].EditorResolved;

							if ( editor is Win.FormattedLinkLabel.FormattedLinkEditor )
							{
								object value = row.GetCellValue( column );
								string text = null != value ? value.ToString( ) : string.Empty;
								bool isValid = Utilities.IsFormattedTextValid( text );
								if ( isValid )
								{
									AppearanceData appData = new AppearanceData( );
									row.ResolveCellAppearance( column, ref appData );
									Infragistics.Documents.Reports.Graphics.Size size = this.GraphicsCache.MeasureFormattedText( text, 
										column.Width, row.Band.Layout.Grid.Font, ref appData );
									// The measured height is in points and is converted back to
									// pixels before comparing. For example, 30 points at 96 DPI
									// becomes 40 pixels.
									row.Height = Math.Max( (int)Utilities.PointsToPixels( size.Height, false ), row.Height );
								}
							}
						}
					}
				}else{
					// Without row auto sizing, the print row copies the height of the row shown on
					// screen. The export then keeps the user's manual sizing.
					UltraGrid grid = row.Band.Layout.Grid as UltraGrid;
					if(grid != null){
						UltraGridRow displayedRow = grid.GetRowFromPrintRow(row);
						row.Height = displayedRow.Height;
					}
				}
				// Message the event
				this.OnInitializeRow(eventArgs);

				// Stop if the export was terminated.
				if (eventArgs.TerminateExport)
					return;

				shouldSkipRow = eventArgs.SkipRow;
			}

			if (!shouldSkipRow)
			{
				this.ExportRow(row, reportRowTable);
			}
			else
			{
				// Both flags are set together, so a skipped row always hides its descendants. A
				// handler can skip a row's own output while keeping its children only through the
				// InitializeRow event args, not through this path.
				processRowParams.SkipRow = true;
				processRowParams.SkipDescendants = true;
			}
        } // ProcessGridRowInternal

        internal void EndExportInternal(UltraGridExporterHelper ultraGridExporterHelper, bool canceled)
        {
            this.OnExportEnding(new ExportEndingEventArgs(canceled));
            this.OnEndExport(new EndExportEventArgs(canceled));
			bool isExportValid = true;
            try
            {
            if (this.currentFileFormat.HasValue &&
                this.currentReport != null)
            {
                if (this.currentStream != null)
                {
                    // Publishing reads this.report, the report taken from the section in
                    // ExportHelper or Export. The file and stream overloads set currentReport to
                    // that same report.
                    this.report.Publish(this.currentStream, Utilities.GetFileFormat(this.currentFileFormat.Value));
                }
                else if (this.currentFileName != null)
                {
                    if (this.asynch)
                    {
                        // Only asynchronous file publishing catches errors. There is no caller on
                        // the stack to receive the exception, so it is routed to
                        // AsynchronousExportError and can be shown in a message box. Synchronous
                        // and stream publishing let the exception propagate to the caller.
                        try
                        {
                            this.report.Publish(this.currentFileName, Utilities.GetFileFormat(this.currentFileFormat.Value));
                        }                        
                        catch (Exception exc)
                        {
							AsynchronousExportErrorEventArgs args = new AsynchronousExportErrorEventArgs(this.currentReport,
								this.currentFileName, exc);

							this.OnAsynchronousExportError(args);

							if (args.DisplayErrorMessage)
							{
								string caption = SR.GetString("AsynchronousExportError_Dialog_Title");
								System.Text.StringBuilder message = new System.Text.StringBuilder();
								message.AppendLine(exc.Message);
								message.AppendLine();
								message.AppendLine(exc.StackTrace);

								UltraMessageBox.UltraMessageBoxManager.Show(this.GridExportCache.Layout.Grid, message.ToString(), caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
							}

							// A failed asynchronous publish suppresses ExportEnded. Callers that
							// wait for ExportEnded must also handle AsynchronousExportError.
							isExportValid = false;
						}
                    }
                    else
                    {
                        this.report.Publish(this.currentFileName, Utilities.GetFileFormat(this.currentFileFormat.Value));
                    }
                }
            }

            }
            finally
            {
            // The per-export targets are cleared before the file buffer closes. This happens
            // whether or not publishing succeeded.
            this.currentFileName = null;
            this.currentFileFormat = null;
            this.currentReport = null;
            this.currentStream = null;
                                   

            // Release the resources now that we have written the file.
            // Close the filebuffer. This will release
            // resources held by the document exporter.
            //
            this.CloseFileBuffer(this.report);

            // DisposeGraphicsCache also clears this.report. That clears the in-progress guard in
            // ExportHelper, so a new export can start only after this point.
            this.DisposeGraphicsCache();
            this.DisposeExportCache();

            // The GridExportCache getter creates a fresh cache right after disposal. The next
            // export therefore starts from an empty cache.
            this.GridExportCache.ClearGridBagLayoutManagerCache();
            }

			// ExportEnding and EndExport always fire. ExportEnded fires only when publishing did
			// not fail asynchronously.
			if (isExportValid)
				this.OnExportEnded(new ExportEndedEventArgs(canceled));
        } // EndExportInternal

        #endregion // ExportHelpers

        #region ExportToggleEditorToCell

        private bool ExportToggleEditorToCell(UltraGridRow gridRow, UltraGridColumn gridColumn, ref Infragistics.Documents.Reports.Report.Alignment textHAlign, ref Infragistics.Documents.Reports.Report.Alignment textVAlign, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue)
        {
            if (!(editor is ToggleEditorBase))
                return false;

            CheckState checkState = this.GetCheckState(gridRow, gridColumn, exportValue);
            return this.ExportToggleEditorToCell(checkState, ref textHAlign, ref textVAlign, reportTextCell, editor, exportValue);
        } // ExportToggleEditorToCell

        private bool ExportToggleEditorToCell(HeaderBase header, ref Infragistics.Documents.Reports.Report.Alignment textHAlign, ref Infragistics.Documents.Reports.Report.Alignment textVAlign, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue)
        {
            if (!(editor is ToggleEditorBase))
                return false;

            CheckState checkState = this.GetCheckState(header, exportValue);
            return this.ExportToggleEditorToCell(checkState, ref textHAlign, ref textVAlign, reportTextCell, editor, exportValue);
        } // ExportToggleEditorToCell

        private bool ExportToggleEditorToCell(CheckState checkState, ref Infragistics.Documents.Reports.Report.Alignment textHAlign, ref Infragistics.Documents.Reports.Report.Alignment textVAlign, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue)
        {
            if (!(editor is ToggleEditorBase))
                return false;

            ToggleEditorBase editorAsToggle = (ToggleEditorBase)editor;

            // Check checkbox alignment.
            Utilities.GetAlignment(editorAsToggle.CheckAlign, out textHAlign, out textVAlign);

            reportTextCell.Alignment = this.GraphicsCache.GetContentAlignment(textHAlign, textVAlign);

            // The default size of the check box glyph in pixels.
            float width = Utilities.PixelsToPoints(13, true);
            float height = Utilities.PixelsToPoints(13, false);

            // Add the canvas.
            ICanvas reportCanvas = reportTextCell.AddCanvas();

            // Set the canvas width and height to the same dimensions as the check box to emulate its behavior.
            reportCanvas.Width = this.GraphicsCache.GetFixedWidth(width);
            reportCanvas.Height = this.GraphicsCache.GetFixedHeight(height);

            // Any glyph type other than a radio button is drawn as a check box.
            switch (editorAsToggle.GlyphType)
            {
                case GlyphType.RadioButton:
                    Utilities.DrawRadioButton(reportCanvas, checkState);
                    break;
                default:
                    Utilities.DrawCheckbox(reportCanvas, checkState);
                    break;
            }

            return true;
        } // ExportToggleEditorToCell

        #endregion // ExportToggleEditorToCell

        #region ExportControlContainerEditorToCell

        private bool ExportControlContainerEditorToCell(UltraGridRow gridRow, UltraGridColumn gridColumn, ref AppearanceData appData, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue, Size cellSize)
        {
            if (!(editor is ControlContainerEditor))
                return false;

            Image bitmap = GridExportCache.GetControlContainerEditorImage(cellSize, gridRow, gridColumn, exportValue);

            return this.ExportControlContainerEditorToCell(bitmap, ref appData, reportTextCell, editor, exportValue, cellSize);
        } // ExportControlContainerEditorToCell

        private bool ExportControlContainerEditorToCell(HeaderBase header, ref AppearanceData appData, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue, Size cellSize)
        {
            if (!(editor is ControlContainerEditor))
                return false;

            Image bitmap = GridExportCache.GetControlContainerEditorImage(cellSize, header, exportValue);

            return this.ExportControlContainerEditorToCell(bitmap, ref appData, reportTextCell, editor, exportValue, cellSize);
        } // ExportControlContainerEditorToCell

        private bool ExportControlContainerEditorToCell(Image image, ref AppearanceData appData, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue, Size cellSize)
        {
            if (!(editor is ControlContainerEditor))
                return false;

            ControlContainerEditor editorAsControlContainerEditor = (ControlContainerEditor)editor;

            if (image == null)
                return false;

            Infragistics.Documents.Reports.Report.Alignment imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
            Infragistics.Documents.Reports.Report.Alignment imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);

            this.ExportImageToCell(image, imageHAlign, imageVAlign, reportTextCell);

            return true;
        } // ExportControlContainerEditorToCell

        #endregion // ExportControlContainerEditorToCell

        #region ExportFixedHeadersOnTop

        //Export headers that are fixed to the top of a row.
        //These cannot be attached to captions because they
        //need to be displayed above the node, rather than
        //below it.
        private void ExportFixedHeadersOnTop(IBand reportBand, UltraGridLayout exportLayout)
        {
            ITree headerTree = null;

            INode headerNode = null;

            // Loop over every band and check for visible headers which need to be fixed on top.
            foreach (UltraGridBand band in exportLayout.Bands)
            {
                if (band.HiddenResolved)
                    continue;

                //If they're using RowLayouts use with RowLayoutLabelStyle equal to
                //WithCellData and they have visible headers which need to be
                //fixed on top, we don't render them.
                bool useRowLayoutWithLabelStyleOfWithCellData = (band.UseRowLayout && band.RowLayoutLabelStyle == RowLayoutLabelStyle.WithCellData);

                if (!useRowLayoutWithLabelStyleOfWithCellData)
                {
                    if ((band.HeaderPlacementResolved == HeaderPlacement.FixedOnTop) && (band.ColHeadersVisible))
                    {
                        Boolean hasGroupBy = false;

                        if (headerTree == null)
                        {
                            // All fixed-on-top headers share one tree in the band header, repeated
                            // on every page. Each band's header is a child node, so its indent
                            // nests.
                            headerTree = reportBand.Header.AddTree();
                            reportBand.Header.Repeat = true;

                            headerNode = headerTree.Root;
                            headerNode.Indent = 0;
                            headerNode.Interval = 0;
                        }

                        // For each band, we create another node so we can indent the data properly.
                        headerNode = this.CreateReportNode(headerNode, band);

                        // Set different indents for each new node.
                        int indent = this.GetBandIndentInPixels(band);
                        int summaryIndent = indent;

                        foreach (UltraGridColumn gridColumn in band.SortedColumns)
                        {
                            // If it's a group-by column add the indent.
                            if (gridColumn.IsGroupByColumn)
                            {
                                summaryIndent += band.IndentationGroupByRowResolved;
                                hasGroupBy = true;
                            }
                        }

                        // If there's a group by column, add an extra indent step.
                        if (hasGroupBy)
                            summaryIndent += indent;

                        headerNode.Indent = Utilities.PixelsToPoints(summaryIndent, true);

                        // Export the row.
                        HeaderRowExportingEventArgs eventArgs = new HeaderRowExportingEventArgs(band, true, headerNode, null);
                        this.OnHeaderRowExporting(eventArgs);

                        // Canceling HeaderRowExporting skips that band's header table, but the
                        // node stays in the tree.
                        if (!eventArgs.Cancel)
                        {
                            ITable headerTable = headerNode.Caption.AddTable();
                            this.ExportHeaderRowHelper(band, headerTable);

                            this.OnHeaderRowExported(new HeaderRowExportedEventArgs(band, true, headerNode, null, headerTable));
                        }
                    }
                }
            }
        } // ExportFixedHeadersOnTop

        #endregion // ExportFixedHeadersOnTop

        #region ExportGroupByRow

        private void ExportGroupByRow(UltraGridGroupByRow row, ITable table)
        {
            RowExportingEventArgs eventArgs = new RowExportingEventArgs(row, table);
            this.OnRowExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            UltraGridBand band = row.Band;

            GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo(band, GridExportCache.PlaceholderType.Values);

            ITableRow tableRow = table.AddRow();

            ITableCell rootReportTableCell = tableRow.AddCell();

            ITable reportRootTable = rootReportTableCell.AddTable();

            Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
            Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

            ((UltraGridRow)row).ResolveAppearance(ref appData, flags);

            Infragistics.Win.UIElementBorderStyle borderStyle = UIElementBorderStyle.Solid;

            bool enabled = row.Activation != Activation.Disabled;

            UltraGridSummaryRow inGroupByRowSummaryContext = UltraGridSummaryRow.GetInGroupByRowSummaryContext(row);
            bool shouldWrap = Utilities.ShouldSummariesBeWrapped(row, inGroupByRowSummaryContext);

            this.ApplyAppearance(reportRootTable, ref appData, borderStyle, enabled);

            if (shouldWrap)
            {
                ITableRow reportTableRow = reportRootTable.AddRow();

                ITableCell reportTableCell = reportTableRow.AddCell();

                IText text = reportTableCell.AddText();
                text.Style = this.GraphicsCache.GetStyle(ref appData, row.Band.Layout.Grid.Font, true);
                text.AddContent(row.DescriptionWithSummaries);

                // Summary row should be rendered after the element row which the group-by
                // summaries are for. If that's not the case (for example, there is no
                // element row) then export the summary rows in the group-by row.
                // 
                if (GroupBySummaryDisplayStyle.Text != band.GroupBySummaryDisplayStyleResolved
                    && null != inGroupByRowSummaryContext)
                {
                    this.ExportSummaryRow(inGroupByRowSummaryContext, reportRootTable, row);
                }
            }
            else
            {
                // In the non-wrapped layout, a two-column grid puts the description left of the
                // first summary. The summaries go into the second column, aligned with their
                // columns.
                int leftOfLeftMostSummary = band.Summaries.GetLeftOfLeftMostSummary(inGroupByRowSummaryContext);

                // Get the row collection that holds all the summaries.
                RowsCollection summaryRows = ((UltraGridRow)inGroupByRowSummaryContext).ParentCollection;

                // Get the summary values collection.
                SummaryValuesCollection summaryValues = summaryRows.SummaryValues;
                int fixedFooterAreaHeight = summaryValues.GetFixedFooterAreaHeight(inGroupByRowSummaryContext);
                bool hasFooter = fixedFooterAreaHeight > 0;

                int indentSummaryByInPixels = leftOfLeftMostSummary;

                // The group-by indent is added only when there is a fixed footer area, since only
                // fixed summaries align with columns.
                if (hasFooter)
                {
                    int additionalIndent = row != null
                                           ? band.CalcGroupBySummariesIndent(row.ParentCollection)
                                           : band.CalcGroupBySummariesIndent(inGroupByRowSummaryContext.ParentCollection);

                    indentSummaryByInPixels += additionalIndent;
                }

                float indentSummaryByInPoints = Utilities.PixelsToPoints(indentSummaryByInPixels, true);

                ITableRow reportTableRow = reportRootTable.AddRow();

                ITableCell reportTableCell = reportTableRow.AddCell();

                IGrid reportSummaryIndentGrid = reportTableCell.AddGrid();

                IGridColumn reportSummaryIndentGridColumn = reportSummaryIndentGrid.AddColumn();
                reportSummaryIndentGridColumn.Width = new FixedWidth(indentSummaryByInPoints);

                IGridColumn reportRemainingGridColumn = reportSummaryIndentGrid.AddColumn();

                IGridRow reportSummaryIndentGridRow = reportSummaryIndentGrid.AddRow();

                IGridCell reportSummaryIndentGridCell = reportSummaryIndentGridRow.AddCell();

                IText sumaryIndentText = reportSummaryIndentGridCell.AddText();
                // Style
                sumaryIndentText.Style = this.GraphicsCache.GetStyle(ref appData, row.Band.Layout.Grid.Font, true);
                // Add the content
                sumaryIndentText.AddContent(row.DescriptionWithSummaries);

                IGridCell reportRemainingGridCell = reportSummaryIndentGridRow.AddCell();

                reportRootTable = reportRemainingGridCell.AddTable();

                this.ExportSummaryRow(inGroupByRowSummaryContext, reportRootTable, row, leftOfLeftMostSummary);
            }

            this.OnRowExported(new RowExportedEventArgs(row, table, reportRootTable));
        } // ExportGroupByRow

        #endregion //ExportGroupByRow	

        #region ExportHeaderRow

        private void ExportHeaderRow(UltraGridBand band, ITable table)
        {
            this.ExportHeaderRow(band, table, false);
        } // ExportHeaderRow

        private void ExportHeaderRow(UltraGridBand band, ITable table, bool bandHeaderOnly)
        {
            // Fire event.
            HeaderRowExportingEventArgs eventArgs = new HeaderRowExportingEventArgs(band, false, null, table.Header);
            this.OnHeaderRowExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            // Set the header to repeat (so reports that want to display long headers span on more than one page stay nice)
            table.Header.Repeat = true;

            // Add a table cell to the table header.
            ITableCell reportTableHeaderCell = table.Header.AddCell();

            // Create a new nested table.
            ITable newTable = reportTableHeaderCell.AddTable();

            // Next, create the band header and column headers.
            this.ExportHeaderRowHelper(band, newTable, bandHeaderOnly);

            // Fire event.
            this.OnHeaderRowExported(new HeaderRowExportedEventArgs(band, false, null, table.Header, newTable));
        } // ExportHeaderRow

        private void ExportHeaderRowHelper(UltraGridBand band, ITable headerTable)
        {
            this.ExportHeaderRowHelper(band, headerTable, false);
        } // ExportHeaderRowHelper

        private void ExportHeaderRowHelper(UltraGridBand band, ITable headerTable, bool bandHeaderOnly)
        {
            GridExportCache.DocumentBandInfo documentBandInfo = bandHeaderOnly ? this.GridExportCache.GetDocumentBandInfo(band, GridExportCache.PlaceholderType.Values) : this.GridExportCache.GetDocumentBandInfo(band, GridExportCache.PlaceholderType.ColumnHeaders);
            ITableRow headerTableRow;

            // Set the width of this header table.
            headerTable.Width = this.GraphicsCache.GetFixedWidth(Utilities.PixelsToPoints(documentBandInfo.BandWidth, true));

            // The band header row is created even when a handler cancels it. The row is then left
            // empty.
            if (band.HeaderVisible)
            {
                // Add a row for the band header.
                headerTableRow = headerTable.AddRow();

                // Add a table cell.
                ITableCell reportHeaderTableCell = headerTableRow.AddCell();

                // Fire an event. We specify HeaderType.BandHeader because we are about to export the header for the band itself.
                HeaderCellExportingEventArgs eventArgs = new HeaderCellExportingEventArgs(band.Header, HeaderTypes.BandHeader, null, null, reportHeaderTableCell);
                this.OnHeaderCellExporting(eventArgs);

                if (!eventArgs.Cancel)
                {
                    // Apply appearance.
                    Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                    Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                    band.Header.ResolveAppearance(ref appData, flags);

                    Infragistics.Win.UIElementBorderStyle borderStyle = UIElementBorderStyle.Solid;

                    this.ApplyAppearance(reportHeaderTableCell, ref appData, borderStyle, true);

                    // The band header row and its cell get the same fixed height, so the cell
                    // content cannot grow the row.
                    int headerHeight = band.Header.Height;
                    float headerHeightInPoints = Utilities.PixelsToPoints(headerHeight, false);

                    //Do this so that report writers don't complain about tables needing
                    //to be resized and only being able to resize within table boundaries.
                    headerTableRow.Height = this.GraphicsCache.GetFixedHeight(headerHeightInPoints);
                    reportHeaderTableCell.Height = headerTableRow.Height;

                    // Render the banner.
                    UltraGridBase grid = band.Layout.Grid;
                    Font baseFont = grid.Font;
                    ImageList imageList = grid.ImageList;
                    Image image = appData.GetImage(imageList);

                    //Attempt to support multi-line text and wordwrap in a banner. 
                    Size cellSize = new Size(documentBandInfo.BandWidth, headerHeight);
                    this.ExportImageAndTextToCell(new TableCellWrapper(reportHeaderTableCell), ref appData, image, baseFont, band.Header,
                                                  band.Header.Caption, cellSize, band.Header.TextOrientationResolved);

                    // Fire an event. We specify HeaderType.BandHeader because we exported the header for the band itself.
                    this.OnHeaderCellExported(new HeaderCellExportedEventArgs(band.Header, HeaderTypes.BandHeader, null, null, reportHeaderTableCell));
                }

            }

            // If we're just exporting the band header, break out at this point.
            if (bandHeaderOnly)
                return;

            // Group headers are exported only outside row layout. In row layout the group
            // placement is in the header geometry instead.
            if (band.GroupHeadersVisible && documentBandInfo.HasGroups && !band.UseRowLayout)
            {
                // Add a row for the group of headers.
                headerTableRow = headerTable.AddRow();

                // Add a table cell for each group header.
                foreach (UltraGridGroup group in documentBandInfo.GroupList)
                {
                    // Add a table cell.
                    ITableCell reportHeaderTableCell = headerTableRow.AddCell();

                    // Set the width of this header table cell such that it preserves the group column widths.
                    int groupWidth = group.Width;
                    float groupWidthInPoints = Utilities.PixelsToPoints(groupWidth, true);
                    reportHeaderTableCell.Width = this.GraphicsCache.GetFixedWidth(groupWidthInPoints);

                    // Fire an event.
                    HeaderCellExportingEventArgs eventArgs = new HeaderCellExportingEventArgs(group.Header, HeaderTypes.GroupHeader, null, reportHeaderTableCell, null);
                    this.OnHeaderCellExporting(eventArgs);

                    if (!eventArgs.Cancel)
                    {
                        // Apply appearance of the group.
                        Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                        Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                        group.Header.ResolveAppearance(ref appData, flags);

                        Infragistics.Win.UIElementBorderStyle borderStyle = UIElementBorderStyle.Solid;

                        this.ApplyAppearance(reportHeaderTableCell, ref appData, borderStyle, true);

                        int headerHeight = group.Header.Height;
                        float headerHeightInPoints = Utilities.PixelsToPoints(headerHeight, false);

                        //Do this so that report writers don't complain about tables needing
                        //to be resized and only being able to resize within table boundaries.
                        headerTableRow.Height = this.GraphicsCache.GetFixedHeight(headerHeightInPoints);
                        reportHeaderTableCell.Height = headerTableRow.Height;

                        // Render the group header.
                        UltraGridBase grid = group.Band.Layout.Grid;
                        Font baseFont = grid.Font;
                        ImageList imageList = grid.ImageList;
                        Image image = appData.GetImage(imageList);

                        //Attempt to support multi-line text and wordwrap in a group header. 
                        Size cellSize = new Size(groupWidth, headerHeight);
                        this.ExportImageAndTextToCell(new TableCellWrapper(reportHeaderTableCell), ref appData, image, baseFont, group.Header,
                                                      group.Header.Caption, cellSize, group.Header.TextOrientationResolved);

                        // Fire an event. We specify HeaderType.GroupHeader because we exported the header for the group.
                        this.OnHeaderCellExported(new HeaderCellExportedEventArgs(group.Header, HeaderTypes.GroupHeader, null, reportHeaderTableCell, null));


                    }
                }
            }

            IGrid reportHeaderGrid = this.CreateReportGrid(documentBandInfo, headerTable);

            // Apply appearance to the header grid.
            {
                Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                band.Header.ResolveAppearance(ref appData, flags);

                Infragistics.Win.UIElementBorderStyle borderStyle = band.BorderStyleHeaderResolved;

                this.ApplyAppearance(reportHeaderGrid, ref appData, borderStyle, true);
            }

            this.ExportHeaderRowHelper(band, reportHeaderGrid);
        }

        private void ExportHeaderRowHelper(UltraGridBand band, IGrid reportRowGrid)
        {
            GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo(band, GridExportCache.PlaceholderType.ColumnHeaders);

            List<IGridRow> reportRows = this.CreateRowsAndColumnsForHeader(documentBandInfo, reportRowGrid);

            foreach (GridExportCache.DocumentHeaderInfo documentColumnInfo in documentBandInfo)
            {
                GridExportCache.DocumentHeaderInfoType type = documentColumnInfo.DocumentHeaderInfoType;

                switch (type)
                {
                    case GridExportCache.DocumentHeaderInfoType.Header:
                        {
                            HeaderBase gridHeader = documentColumnInfo.Header;
                            this.ExportHeaderCell(gridHeader, reportRows, documentBandInfo, documentColumnInfo);
                        }
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Blank:
                        {
                            // Add a blank.
                            IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);
                        }
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Cell:
                        // Cell and summary entries have no place in a header row and are skipped.
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Summary:
                        break;
                }
            }
        }
        #endregion // ExportHeaderRow

#region ExportImageAndTextToCell

        private void ExportImageAndTextToCell(IGridCell reportCell, ref Infragistics.Win.AppearanceData appData, Image image, Font baseFont, UltraGridRow gridRow, UltraGridColumn gridColumn, object exportValue, Size cellSize)
        {
            this.ExportImageAndTextToCell(new GridCellWrapper(reportCell), ref appData, image, baseFont, gridRow, gridColumn, exportValue, cellSize);
        } // ExportImageAndTextToCell

        private void ExportImageAndTextToCell(ITableCell reportCell, ref Infragistics.Win.AppearanceData appData, Image image, Font baseFont, UltraGridRow gridRow, UltraGridColumn gridColumn, object exportValue, Size cellSize)
        {
            this.ExportImageAndTextToCell(new TableCellWrapper(reportCell), ref appData, image, baseFont, gridRow, gridColumn, exportValue, cellSize);
        } // ExportImageAndTextToCell

        private void ExportImageAndTextToCell(CellWrapper reportCell, ref Infragistics.Win.AppearanceData appData, Image image, Font baseFont, UltraGridRow gridRow, UltraGridColumn gridColumn, object exportValue, Size cellSize)
        {
            this.ExportImageAndTextToCell(reportCell, ref appData, image, baseFont, gridRow, gridColumn, exportValue, cellSize, null);
        } // ExportImageAndTextToCell

        private void ExportImageAndTextToCell(CellWrapper reportCell,
                                              ref Infragistics.Win.AppearanceData appData,
                                              Image image,
                                              Font baseFont,
                                              UltraGridRow gridRow,
                                              UltraGridColumn gridColumn,
                                              object exportValue,
                                              Size cellSize,
                                              Infragistics.Win.TextOrientationInfo textOrientation)
        {
            // Grab the text for the cell.
            String text = exportValue != null ? exportValue.ToString() : null;
            bool hasText = text != null && text.Length > 0;
            bool hasImage = image != null;

            // Empty text still counts as text when the column has null text, so the null text is
            // rendered.
            if (String.IsNullOrEmpty(text) && gridColumn != null && !String.IsNullOrEmpty(gridColumn.NullTextResolved))
            {
                hasText = true;
            }

            // Check to see if the cell editor is a CheckEditor,
            // an EmbeddableImageRenderer or a ControlContianerEditor instance.
            if (!hasText)
            {
                Infragistics.Win.EmbeddableEditorBase editor = Utilities.GetCellEditor(gridRow, gridColumn);
                if (editor is Infragistics.Win.CheckEditor || editor is EmbeddableImageRenderer || editor is ControlContainerEditor)
                    hasText = true;
            }

            // Determine how to center the content inside the cell.
            Infragistics.Documents.Reports.Report.Alignment textHAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
            Infragistics.Documents.Reports.Report.Alignment textVAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
            Infragistics.Documents.Reports.Report.Alignment imageHAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
            Infragistics.Documents.Reports.Report.Alignment imageVAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
            CellWrapper textTableCell = null;
            CellWrapper imageTableCell = null;

            if (image != null)
			{
				// Only scale the image when the cell has a size.
				if (cellSize.Width != 0 && cellSize.Height != 0)
					image = Utilities.GetScaledImage(image, cellSize, true, false);
			}

            if (hasText && hasImage)
            {
                // Grab the placement related info.
                textHAlign = Utilities.GetAlignment(appData.TextHAlign);
                textVAlign = Utilities.GetAlignment(appData.TextVAlign);
                imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
                imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);

                Infragistics.Win.TextPlacement placement = GetTextPlacement(ref appData);

                bool isHorizontal = placement == Infragistics.Win.TextPlacement.Left || placement == Infragistics.Win.TextPlacement.Right;

                // We need to export specially in this case.
                IGrid reportLayoutGrid = reportCell.AddGrid();
                // With both image and text, a nested layout grid splits the cell. Its width fills
                // the cell, and it takes the cell's height only when that height is fixed.
                reportLayoutGrid.Width = MaxWidth.Instance;

                FixedHeight height = reportCell.GetHeight() as FixedHeight;

                if (height != null)
                    reportLayoutGrid.Height = height;

                if (isHorizontal)
                {
                    // For horizontal arrangement, use a grid of two columns, one row. One cell
                    // for the image and one for the text.
                    int width = image.Width;
                    float widthInPoints = Utilities.PixelsToPoints(width, true);

                    // Add two columns.
                    IGridColumn column1 = reportLayoutGrid.AddColumn();
                    IGridColumn column2 = reportLayoutGrid.AddColumn();

                    // Add one row.
                    IGridRow row = reportLayoutGrid.AddRow();

                    row.Height = MaxHeight.Instance;

                    // The column holding the image gets the proper width.
                    if (placement == Infragistics.Win.TextPlacement.Right)
                    {
                        column1.Width = this.GraphicsCache.GetFixedWidth(widthInPoints);
                        imageTableCell = new GridCellWrapper(row.AddCell());
                        textTableCell = new GridCellWrapper(row.AddCell());
                    }
                    else
                    {
                        column2.Width = this.GraphicsCache.GetFixedWidth(widthInPoints);
                        textTableCell = new GridCellWrapper(row.AddCell());
                        imageTableCell = new GridCellWrapper(row.AddCell());
                    }
                }
                else
                {
                    // Add a column.
                    IGridColumn column = reportLayoutGrid.AddColumn();

                    // For vertical arrangement, use a grid of two rows, one column. One cell
                    // for the image and one for the text.
                    int imageHeight = image.Height;
                    float heightInPoints = Utilities.PixelsToPoints(imageHeight, false);

                    // Add two rows.
                    IGridRow row1 = reportLayoutGrid.AddRow();
                    IGridRow row2 = reportLayoutGrid.AddRow();

                    // The row holding the image gets the proper height.
                    if (placement == Infragistics.Win.TextPlacement.Below)
                    {
                        // Give the row enough height to accommodate the cell's extent.
                        row1.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                        if (height != null)
                        {
                            // The text row gets whatever height is left under the image. For
                            // example, a 40-point cell with a 16-point image leaves 24 points. A
                            // taller image gives a negative value.
                            float remainingHeight = height.Value - heightInPoints;
                            row2.Height = this.GraphicsCache.GetFixedHeight(remainingHeight);
                        }

                        imageTableCell = new GridCellWrapper(row1.AddCell());
                        textTableCell = new GridCellWrapper(row2.AddCell());
                    }
                    else
                    {
                        // Give the row enough height to accommodate the cell's extent.
                        row2.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                        if (height != null)
                        {
                            float remainingHeight = height.Value - heightInPoints;
                            row1.Height = this.GraphicsCache.GetFixedHeight(remainingHeight);
                        }

                        textTableCell = new GridCellWrapper(row1.AddCell());
                        imageTableCell = new GridCellWrapper(row2.AddCell());
                    }
                }
            }
            else if (hasText)
            {
                textHAlign = Utilities.GetAlignment(appData.TextHAlign);
                textVAlign = Utilities.GetAlignment(appData.TextVAlign);
                textTableCell = reportCell;
            }
            else if (hasImage)
            {
                imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
                imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);
                imageTableCell = reportCell;
            }
            else
            {
                // A cell with neither text nor image gets a single space, so the report cell is
                // not empty. textTableCell then stays null and ExportTextToCell returns at once.
                IText text1 = reportCell.AddText();
                text1.AddContent(" ");
            }

            // Export text based on what's in the cell's editor.
            this.ExportTextToCell(ref appData, baseFont, gridRow, gridColumn,
                                  ref textHAlign, ref textVAlign, textTableCell,
                                  exportValue, cellSize, textOrientation);

            this.ExportImageToCell(image, imageHAlign, imageVAlign, imageTableCell);
        } // ExportImageAndTextToCell

        private void ExportImageAndTextToCell(CellWrapper reportCell, ref Infragistics.Win.AppearanceData appData, Image image, Font baseFont, HeaderBase header, String exportText, Size cellSize, Infragistics.Win.TextOrientationInfo textOrientation)
        {
            // Grab the text for the cell.
            bool hasText = exportText != null && exportText.Length > 0;
            bool hasImage = image != null;

            // Check to see if the cell editor is a CheckEditor,
            // an EmbeddableImageRenderer or a ControlContianerEditor instance.
            if (!hasText)
            {
                Infragistics.Win.EmbeddableEditorBase editor = header.EditorResolved;
                if (editor is Infragistics.Win.CheckEditor || editor is EmbeddableImageRenderer || editor is ControlContainerEditor)
                    hasText = true;
            }

            // Determine how to center the content inside the cell.
            Infragistics.Documents.Reports.Report.Alignment textHAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
            Infragistics.Documents.Reports.Report.Alignment textVAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
            Infragistics.Documents.Reports.Report.Alignment imageHAlign = Infragistics.Documents.Reports.Report.Alignment.Left;
            Infragistics.Documents.Reports.Report.Alignment imageVAlign = Infragistics.Documents.Reports.Report.Alignment.Middle;
            CellWrapper textTableCell = null;
            CellWrapper imageTableCell = null;

            if (image != null)
			{
				// Only scale the image when the cell has a size.
				if (cellSize.Width != 0 && cellSize.Height != 0)
					image = Utilities.GetScaledImage(image, cellSize, true, false);
			}

            if (hasText && hasImage)
            {
                // Grab the placement related info.
                textHAlign = Utilities.GetAlignment(appData.TextHAlign);
                textVAlign = Utilities.GetAlignment(appData.TextVAlign);
                imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
                imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);

                Infragistics.Win.TextPlacement placement = GetTextPlacement(ref appData);

                bool isHorizontal = placement == Infragistics.Win.TextPlacement.Left || placement == Infragistics.Win.TextPlacement.Right;

                // We need to export specially in this case.
                IGrid reportLayoutGrid = reportCell.AddGrid();
                reportLayoutGrid.Width = MaxWidth.Instance;

                FixedHeight height = reportCell.GetHeight() as FixedHeight;

                if (height != null)
                    reportLayoutGrid.Height = height;

                if (isHorizontal)
                {
                    // For horizontal arrangement, use a grid of two columns, one row. One cell
                    // for the image and one for the text.
                    int width = image.Width;
                    float widthInPoints = Utilities.PixelsToPoints(width, true);

                    // Add two columns.
                    IGridColumn column1 = reportLayoutGrid.AddColumn();
                    IGridColumn column2 = reportLayoutGrid.AddColumn();

                    // Add one row.
                    IGridRow row = reportLayoutGrid.AddRow();

                    row.Height = MaxHeight.Instance;

                    // The column holding the image gets the proper width.
                    if (placement == Infragistics.Win.TextPlacement.Right)
                    {
                        column1.Width = this.GraphicsCache.GetFixedWidth(widthInPoints);
                        imageTableCell = new GridCellWrapper(row.AddCell());
                        textTableCell = new GridCellWrapper(row.AddCell());
                    }
                    else
                    {
                        column2.Width = this.GraphicsCache.GetFixedWidth(widthInPoints);
                        textTableCell = new GridCellWrapper(row.AddCell());
                        imageTableCell = new GridCellWrapper(row.AddCell());
                    }
                }
                else
                {
                    // Add a column.
                    IGridColumn column = reportLayoutGrid.AddColumn();

                    // For vertical arrangement, use a grid of two rows, one column. One cell
                    // for the image and one for the text.
                    int imageHeight = image.Height;
                    float heightInPoints = Utilities.PixelsToPoints(imageHeight, false);

                    // Add two rows.
                    IGridRow row1 = reportLayoutGrid.AddRow();
                    IGridRow row2 = reportLayoutGrid.AddRow();

                    // The row holding the image gets the proper height.
                    if (placement == Infragistics.Win.TextPlacement.Below)
                    {
                        // Give the row enough height to accommodate the cell's extent.
                        row1.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                        if (height != null)
                        {
                            float remainingHeight = height.Value - heightInPoints;
                            row2.Height = this.GraphicsCache.GetFixedHeight(remainingHeight);
                        }

                        imageTableCell = new GridCellWrapper(row1.AddCell());
                        textTableCell = new GridCellWrapper(row2.AddCell());
                    }
                    else
                    {
                        // Give the row enough height to accommodate the cell's extent.
                        row2.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                        if (height != null)
                        {
                            float remainingHeight = height.Value - heightInPoints;
                            row1.Height = this.GraphicsCache.GetFixedHeight(remainingHeight);
                        }

                        textTableCell = new GridCellWrapper(row1.AddCell());
                        imageTableCell = new GridCellWrapper(row2.AddCell());
                    }
                }
            }
            else if (hasText)
            {
                textHAlign = Utilities.GetAlignment(appData.TextHAlign);
                textVAlign = Utilities.GetAlignment(appData.TextVAlign);
                textTableCell = reportCell;
            }
            else if (hasImage)
            {
                imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
                imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);
                imageTableCell = reportCell;
            }
            else
            {
                IText text1 = reportCell.AddText();
                text1.AddContent(" ");
            }

            // Export text based on what's in the cell's editor.
            this.ExportTextToCell(ref appData, baseFont, header,
                                  ref textHAlign, ref textVAlign, textTableCell,
                                  exportText, cellSize, textOrientation);

            this.ExportImageToCell(image, imageHAlign, imageVAlign, imageTableCell);
        } // ExportImageAndTextToCell

        private void ExportImageToCell(Image image, Infragistics.Documents.Reports.Report.Alignment imageHAlign, Infragistics.Documents.Reports.Report.Alignment imageVAlign, CellWrapper reportImageCell)
        {
            if (reportImageCell == null)
                return;

            reportImageCell.Alignment = this.GraphicsCache.GetContentAlignment(imageHAlign, imageVAlign);

            Infragistics.Documents.Reports.Graphics.Color imageTransparentMapColor = this.ImageTransparentMapColorResolved;

            Infragistics.Documents.Reports.Graphics.Image reportImage;

            // The two Image constructors are mutually exclusive. With pixel transparency the map
            // color is not applied at construction, but it is still set as the transparent color
            // below when one is configured.
            if (!this.UsePixelTransparencyForImages)
            {
                // We need to skip this if we are using UsePixelTransparencyForImages
                // because the referenced constructor will set an alpha component of the TransparentMapColor
                // to 0 for every pixel in the target image that maps to the transparent map color. This will
                // result in an image whose pixels are all hardcoded to be transparent.
                reportImage = new Infragistics.Documents.Reports.Graphics.Image(image, imageTransparentMapColor);
            }
            else
            {
                reportImage = new Infragistics.Documents.Reports.Graphics.Image(image, this.UsePixelTransparencyForImages);
            }

            // Set the images compressor.
            reportImage.Preferences.Compressor = Utilities.GetImageCompressor(this.ImageCompressorType);

            // Attaches the resource stream to avoid burning the images into the document
            // record stream
            if (this.report.FileBuffer != null)
                reportImage.Attach(this.report.FileBuffer);

            IImage reportImage2 = reportImageCell.AddImage(reportImage);

            // ImageTransparentMapColorResolved is null when no map color is set. In that case no
            // transparent color is applied.
            if (imageTransparentMapColor != null)
                reportImage2.SetTransparentColor(imageTransparentMapColor.ToHex());
        } // ExportImageToCell

        #endregion // ExportImageAndTextToCell

        #region ExportImageRendererToCell

        private bool ExportImageRendererToCell(UltraGridRow gridRow, UltraGridColumn gridColumn, ref Infragistics.Win.AppearanceData appData, CellWrapper reportTextCell, EmbeddableEditorBase editor, object exportValue, Size cellSize)
        {
            if (!(editor is EmbeddableImageRenderer))
                return false;

            EmbeddableImageRenderer editorAsImageRenderer = (EmbeddableImageRenderer)editor;

            Image image = GridExportCache.GetImageRendererImage(gridRow, gridColumn, exportValue);

            if (image != null)
            {
                // Scaling follows the renderer's settings. With Never the original size is kept.
                // With OnlyWhenNeeded the image is only shrunk to fit.
                if (editorAsImageRenderer.ScaleImage != ScaleImage.Never)
				{
					// Only scale the image when the cell has a size.
					if (cellSize.Width != 0 && cellSize.Height != 0)
					{
						// Respect the MaintainAspectRatio property.
						// 
						bool maintainAspectRatio = editorAsImageRenderer.MaintainAspectRatio;
						bool scaleToFit = ScaleImage.OnlyWhenNeeded == editorAsImageRenderer.ScaleImage;

                        image = Utilities.GetScaledImage(image, cellSize, maintainAspectRatio, scaleToFit);
					}
				}

                Infragistics.Documents.Reports.Report.Alignment imageHAlign = Utilities.GetAlignment(appData.ImageHAlign);
                Infragistics.Documents.Reports.Report.Alignment imageVAlign = Utilities.GetAlignment(appData.ImageVAlign);

                this.ExportImageToCell(image, imageHAlign, imageVAlign, reportTextCell);
            }

            // This returns true even with no image, so an image renderer cell never falls back to
            // text.
            return true;
        } // ExportImageRendererToCell

        #endregion // ExportImageRendererToCell

        #region ExportFormattedTextToCell

        private bool ExportFormattedTextToCell(UltraGridRow gridRow, UltraGridColumn gridColumn, 
			CellWrapper reportTextCell, EmbeddableEditorBase editor, Font baseFont, ref Infragistics.Win.AppearanceData appearanceData, object exportValue)
        {
            if (!(editor is Infragistics.Win.FormattedLinkLabel.FormattedLinkEditor))
                return false;
			// Formatted grid cells are laid out at the column's resolved cell size in pixels.
			Size cellSizeInPixels = new Size( gridColumn.CellSizeResolved.Width, gridColumn.CellSizeResolved.Height );

            return this.ExportFormattedTextToCell(reportTextCell, editor, baseFont, ref appearanceData, exportValue, cellSizeInPixels);
        } // ExportFormattedTextToCell

        private bool ExportFormattedTextToCell(HeaderBase header, 
			CellWrapper reportTextCell, EmbeddableEditorBase editor, Font baseFont, ref Infragistics.Win.AppearanceData appearanceData, object exportValue)
        {
            if (!(editor is Infragistics.Win.FormattedLinkLabel.FormattedLinkEditor))
                return false;
			// Formatted header text is laid out at the header's size in pixels.
			Size cellSizeInPixels = Utilities.GetHeaderSize( header );

            return this.ExportFormattedTextToCell(reportTextCell, editor, baseFont, ref appearanceData, exportValue, cellSizeInPixels);
        } // ExportFormattedTextToCell

        private bool ExportFormattedTextToCell(
            CellWrapper reportTextCell, EmbeddableEditorBase editor, Font baseFont, ref Infragistics.Win.AppearanceData appearanceData, 
            object exportValue, Size cellSizeInPixels)
        {
            if (!(editor is Infragistics.Win.FormattedLinkLabel.FormattedLinkEditor))
                return false;

            // Formatted text can be built only into grid or table cells. Other wrappers report
            // that nothing was exported, so the caller falls back to plain text.
            ITableCell tableCell1 = reportTextCell.WrappedObject as ITableCell;
            IGridCell gridCell1 = reportTextCell.WrappedObject as IGridCell;
            if (gridCell1 == null && tableCell1 == null)
                return false;

            Infragistics.Win.FormattedLinkLabel.FormattedLinkEditor formattedLinkEditor = (Infragistics.Win.FormattedLinkLabel.FormattedLinkEditor)editor;

            string text = exportValue != null ? exportValue.ToString() : null;
            // Invalid formatted markup falls back to plain text, not to an empty cell.
            bool isValid = Utilities.IsFormattedTextValid(text);
            if (!isValid)
                return false;

            if (gridCell1 != null)
            {
                Utilities.BuildFormattedText(text, cellSizeInPixels, baseFont, ref appearanceData, ref gridCell1);
            }
            else
            {
                Utilities.BuildFormattedText(text, cellSizeInPixels, baseFont, ref appearanceData, ref tableCell1);
            }

            return true;
        } // ExportFormattedTextToCell

        #endregion // ExportFormattedTextToCell

        #region ExportFreeFormSummaryCell

        private void ExportFreeFormSummaryCell(Infragistics.Win.UIElementBorderStyle borderStyle, Font baseFont, ImageList imageList, SummaryValue summaryValue, IGridRow freeFormSummaryRow, UltraGridSummaryRow summaryRow, UltraGridGroupByRow groupByRow)
        {
            IGridCell reportCell = freeFormSummaryRow.AddCell();

            if (summaryValue != null)
            {
                Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                summaryValue.ResolveAppearance(summaryRow, ref appData, ref flags);

                // Flags still set after resolving the summary are filled from the group-by row.
                // The group-by row's appearance only supplies properties the summary left
                // unresolved.
                if (groupByRow != null && flags != Infragistics.Win.AppearancePropFlags.None)
                    ((UltraGridRow)groupByRow).ResolveAppearance(ref appData, flags);

                this.ApplyAppearance(reportCell, ref appData, borderStyle, true);

                String text = summaryValue.SummaryText;
                Image image = appData.GetImage(imageList);
                reportCell.Height = freeFormSummaryRow.Height;
                this.ExportImageAndTextToCell(new GridCellWrapper(reportCell), ref appData, image, baseFont, null, null, text, Size.Empty);
            }
        }
        #endregion // ExportFreeFormSummaryCell

        #region ExportHeaderCell

        private void ExportHeaderCell(HeaderBase gridColumnHeader, List<IGridRow> reportRows, GridExportCache.DocumentBandInfo documentBandInfo, GridExportCache.DocumentHeaderInfo documentColumnInfo)
        {
            IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);

            HeaderCellExportingEventArgs eventArgs = new HeaderCellExportingEventArgs(gridColumnHeader, HeaderTypes.ColumnHeader, reportCell, null, null);
            this.OnHeaderCellExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
            Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

            gridColumnHeader.ResolveAppearance(ref appData, flags);

            Infragistics.Win.UIElementBorderStyle borderStyle = ((GridItemBase)gridColumnHeader).Band.BorderStyleHeaderResolved;

            this.ApplyAppearance(reportCell, ref appData, borderStyle, true);

            UltraGridBand band = ((GridItemBase)gridColumnHeader).Band;
            UltraGridBase grid = band.Layout.Grid;
            Font font = grid.Font;
            ImageList imageList = grid.ImageList;
            Image image = appData.GetImage(imageList);

            Size cellSize;

            int cellWidth = documentBandInfo.GetColumnWidth(documentColumnInfo);

            FixedHeight height = reportCell.Height as FixedHeight;

            if (height != null)
            {
                float heightInPoints = height.Value;
                // The fixed point height is converted back to pixels and rounded, so the cell
                // content is sized like the grid cell.
                int heightInPixels = (int)Math.Round((double)Utilities.PointsToPixels(heightInPoints, false));

                cellSize = new Size(cellWidth, heightInPixels);
            }
            else
            {
                cellSize = Size.Empty;
            }

            this.ExportImageAndTextToCell(new GridCellWrapper(reportCell), ref appData, image, font, gridColumnHeader, gridColumnHeader.Caption, cellSize, gridColumnHeader.TextOrientationResolved);

            this.OnHeaderCellExported(new HeaderCellExportedEventArgs(gridColumnHeader, HeaderTypes.ColumnHeader, reportCell, null, null));
        }

        #endregion // ExportHeaderCell

        #region ExportNormalCell

        private void ExportNormalCell(UltraGridRow gridRow, UltraGridColumn gridColumn, List<IGridRow> reportRows, GridExportCache.DocumentHeaderInfo documentColumnInfo)
        {
            IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);

            CellExportingEventArgs eventArgs = new CellExportingEventArgs(gridRow, gridColumn, reportCell);
            this.OnCellExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
            Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

            gridRow.ResolveCellAppearance(gridColumn, ref appData, flags);

            Infragistics.Win.UIElementBorderStyle borderStyle = gridRow.BorderStyleCellResolved;

            bool enabled = gridRow.GetCellActivationResolved(gridColumn) != Activation.Disabled;

            this.ApplyAppearance(reportCell, ref appData, borderStyle, enabled);

            object exportValue = this.GetCellExportValue(gridRow, gridColumn, eventArgs);

            UltraGridBase grid = gridRow.Band.Layout.Grid;
            Image image = appData.GetImage(grid.ImageList);
            Size cellSize;

            GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo(gridColumn.Band, GridExportCache.PlaceholderType.Values);

            int cellWidth = documentBandInfo.GetColumnWidth(documentColumnInfo);

            FixedHeight height = reportCell.Height as FixedHeight;

            if (height != null)
            {
                float heightInPoints = height.Value;
                int heightInPixels = (int)Math.Round((double)Utilities.PointsToPixels(heightInPoints, false));

                cellSize = new Size(cellWidth, heightInPixels);
            }
            else
            {
                cellSize = Size.Empty;
            }

            this.ExportImageAndTextToCell(reportCell, ref appData, image, grid.Font, gridRow, gridColumn, exportValue, cellSize);

            this.OnCellExported(new CellExportedEventArgs(gridRow, gridColumn, reportCell));
        }

        #endregion // ExportNormalCell

        #region ExportNormalRow

        private void ExportNormalRow(UltraGridRow row, ITable table)
        {
            RowExportingEventArgs eventArgs = new RowExportingEventArgs(row, table);
            this.OnRowExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            // Summary rows use the Summary layout of the band. Every other row uses the Values
            // layout.
            GridExportCache.PlaceholderType placeHolderType = row.IsSummaryRow ? GridExportCache.PlaceholderType.Summary : GridExportCache.PlaceholderType.Values;

            UltraGridBand band = row.Band;

            ITableRow reportTableRow = table.AddRow();

            ITableCell rootReportTableCell = reportTableRow.AddCell();

            ITable reportRootTable = rootReportTableCell.AddTable();

            // KeepSolid keeps a row's parts, including spacing, cells and auto preview, from
            // splitting across pages.
            reportRootTable.KeepSolid = true;

            // Spacing before and after is added as spacer rows around the row grid. This is the
            // order the report lays them out.
            this.RowSpacingHelper(row, reportRootTable, true);

            GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo(band, placeHolderType);

            IGrid reportRowGrid = this.CreateReportGrid(documentBandInfo, reportRootTable);

            // Apply appearance to the report grid.
            {
                Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                row.ResolveAppearance(ref appData, flags);

                Infragistics.Win.UIElementBorderStyle borderStyle = row.BorderStyleCellResolved;

                bool enabled = row.Activation != Activation.Disabled;

                this.ApplyAppearance(reportRowGrid, ref appData, borderStyle, enabled);
            }

            List<IGridRow> reportRows = this.CreateRowsAndColumnsForRow(documentBandInfo, row, reportRowGrid);

            foreach (GridExportCache.DocumentHeaderInfo documentColumnInfo in documentBandInfo)
            {
                UltraGridColumn gridColumn = documentColumnInfo.Column;
                GridExportCache.DocumentHeaderInfoType type = documentColumnInfo.DocumentHeaderInfoType;

                switch (type)
                {
                    case GridExportCache.DocumentHeaderInfoType.Cell:
                        {
                            this.ExportNormalCell(row, gridColumn, reportRows, documentColumnInfo);
                        }
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Header:
                        {
                            HeaderBase gridHeader = documentColumnInfo.Header;
                            this.ExportHeaderCell(gridHeader, reportRows, documentBandInfo, documentColumnInfo);
                        }
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Blank:
                        {
                            // Add a blank.
                            IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);
                        }
                        break;
                    case GridExportCache.DocumentHeaderInfoType.Summary:
                        {
                            this.ExportSummaryCell(row as UltraGridSummaryRow, gridColumn, reportRows, documentColumnInfo);
                        }
                        break;
                }
            }

            // Export the auto preview area.
            if (band.AutoPreviewEnabled && band.AutoPreviewField != null)
            {
                // Add a row.
                ITableRow reportRow = reportRootTable.AddRow();

                // Add a table cell.
                ITableCell reportTableCell = reportRow.AddCell();

                // Set the height to be the height of the auto preview area.
                int autoPreviewHeight = row.AutoPreviewHeight;
                float autoPreviewHeightInPoints = Utilities.PixelsToPoints(autoPreviewHeight, false);
                reportRow.Height = this.GraphicsCache.GetFixedHeight(autoPreviewHeightInPoints);
                reportTableCell.Height = reportRow.Height;

                // We need to include data.
                Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                row.ResolveAppearance(ref appData, flags, true);

                Infragistics.Win.UIElementBorderStyle borderStyle = row.BorderStyleCellResolved;

                // The auto preview area is always exported as enabled.
                this.ApplyAppearance(reportTableCell, ref appData, borderStyle, true);

                UltraGridBase grid = band.Layout.Grid;
                Font font = grid.Font;
                Image image = null;

                this.ExportImageAndTextToCell(new TableCellWrapper(reportTableCell), ref appData, image, font, null, null, row.Description, Size.Empty);
            }

            this.RowSpacingHelper(row, reportRootTable, false);

            this.OnRowExported(new RowExportedEventArgs(row, table, reportRootTable));
        } // ExportNormalRow

        #endregion // ExportNormalRow

        #region ExportSummaryRow

        private void ExportSummaryRow(UltraGridSummaryRow summaryRow, ITable table)
        {
            this.ExportSummaryRow(summaryRow, table, null);
        }

        private void ExportSummaryRow(UltraGridSummaryRow summaryRow, ITable table, UltraGridGroupByRow groupByRow)
        {
            this.ExportSummaryRow(summaryRow, table, groupByRow, 0);
        }

        private void ExportSummaryRow(UltraGridSummaryRow summaryRow, ITable table, UltraGridGroupByRow groupByRow, int leftOfLeftMostSummary)
        {
            SummaryRowExportingEventArgs eventArgs = new SummaryRowExportingEventArgs(summaryRow, table);
            this.OnSummaryRowExporting(eventArgs);

            if (eventArgs.Cancel)
                return;

            UltraGridBand band = ((GridItemBase)summaryRow).Band;
            UltraGridBase grid = band.Layout.Grid;
            Font font = grid.Font;
            ImageList imageList = grid.ImageList;

            // Get the row collection that holds all the summaries.
            RowsCollection summaryRows = ((UltraGridRow)summaryRow).ParentCollection;

            GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo(summaryRow);

            // Get the summary values collection.
            SummaryValuesCollection summaryValues = summaryRows.SummaryValues;
            int captionAreaHeight = summaryValues.GetCaptionAreaHeight(summaryRow);
            bool hasCaption = captionAreaHeight > 0;
            int fixedFooterAreaHeight = summaryValues.GetFixedFooterAreaHeight(summaryRow);
            bool hasFooter = fixedFooterAreaHeight > 0;
            int freeFormFooterAreaHeight = summaryValues.GetFreeFormFooterAreaHeight(summaryRow);
            bool hasFreeFormFooter = freeFormFooterAreaHeight > 0;

            //Build the outer table.
            ITableRow outerTableRow = table.AddRow();

            // Add table cell.
            ITableCell tableCell = outerTableRow.AddCell();

            ITable reportRootInnerTable = tableCell.AddTable();

            // The group-by indent of the rows collection widens the footer. Summaries then line up
            // with the indented data cells above them.
            int indentByInPixels = groupByRow != null
                                   ? band.CalcGroupBySummariesIndent(((UltraGridRow)groupByRow).ParentCollection)
                                   : band.CalcGroupBySummariesIndent(summaryRows);

            int bandWidthInPixels = documentBandInfo.BandWidth + indentByInPixels;

            float bandWidthInPoints = Utilities.PixelsToPoints(bandWidthInPixels, true);

            FixedWidth reportBandFixedWidth = this.GraphicsCache.GetFixedWidth(bandWidthInPoints);

            reportRootInnerTable.Width = reportBandFixedWidth;

            // The whole summary block has a fixed height equal to the summary row's pixel height.
            reportRootInnerTable.Height = this.GraphicsCache.GetFixedHeight(Utilities.PixelsToPoints(((UltraGridRow)summaryRow).Height, false));

            Infragistics.Win.UIElementBorderStyle borderStyle = summaryRow.BorderStyleCellResolved;

            // Export the outer table.
            {
                Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                summaryValues.ResolveSummaryFooterAppearance(summaryRow, ref appData, ref flags);

                this.ApplyAppearance(reportRootInnerTable, ref appData, borderStyle, true);
            }

            ITableCell reportCaptionTableCell = null;

            if (hasCaption)
            {
                // Add a row.
                ITableRow reportTableRow = reportRootInnerTable.AddRow();

                float captionHeightInPoints = Utilities.PixelsToPoints(captionAreaHeight, false);
                reportTableRow.Height = this.GraphicsCache.GetFixedHeight(captionHeightInPoints);

                // Add a table cell.
                reportCaptionTableCell = reportTableRow.AddCell();

                // Apply appearance.
                {
                    Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                    Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                    summaryValues.ResolveSummaryFooterCaptionAppearance(ref appData, ref flags);

                    this.ApplyAppearance(reportCaptionTableCell, ref appData, band.BorderStyleSummaryValueResolved, true);
                }

                // Export the text.
                {
                    Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                    Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                    summaryValues.ResolveSummaryFooterCaptionAppearance(ref appData, ref flags);

                    String text = summaryValues.SummaryFooterCaptionResolved;
                    Image image = appData.GetImage(imageList);
                    Size cellSize = new Size(documentBandInfo.BandWidth, captionAreaHeight);
                    this.ExportImageAndTextToCell(new TableCellWrapper(reportCaptionTableCell), ref appData, image, font, null, null, text, cellSize);
                }
            }

            if (hasFooter)
            {
                // Export the regular summary row.
                IGrid reportRowGrid = this.CreateReportGrid(bandWidthInPixels, reportRootInnerTable);
                reportRowGrid.Height = this.GraphicsCache.GetFixedHeight(Utilities.PixelsToPoints(summaryValues.GetFixedFooterAreaHeight(summaryRow), false));

                int calculatedLeftOfLeftMostSummary = leftOfLeftMostSummary;

                // A nonzero leftmost-summary offset is moved by the same group-by indent, so both
                // share the footer's coordinate space.
                if (calculatedLeftOfLeftMostSummary > 0)
                    calculatedLeftOfLeftMostSummary += indentByInPixels;

                List<IGridRow> reportRows = this.CreateRowsAndColumnsForRow(documentBandInfo, (UltraGridRow)summaryRow, reportRowGrid, indentByInPixels, calculatedLeftOfLeftMostSummary);

                foreach (GridExportCache.DocumentHeaderInfo documentColumnInfo in documentBandInfo)
                {
                    UltraGridColumn gridColumn = documentColumnInfo.Column;
                    GridExportCache.DocumentHeaderInfoType type = documentColumnInfo.DocumentHeaderInfoType;

                    switch (type)
                    {
                        case GridExportCache.DocumentHeaderInfoType.Header:
                            {
                                HeaderBase gridHeader = documentColumnInfo.Header;
                                this.ExportHeaderCell(gridHeader, reportRows, documentBandInfo, documentColumnInfo);
                            }
                            break;
                        case GridExportCache.DocumentHeaderInfoType.Blank:
                            {
                                // Add a blank.
                                IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);
                            }
                            break;
                        case GridExportCache.DocumentHeaderInfoType.Summary:
                            {
                                this.ExportSummaryCell(summaryRow, gridColumn, reportRows, documentColumnInfo, groupByRow);
                            }
                            break;
                    }
                }
            }

            // Export free form summaries if any.
            // 
            if (hasFreeFormFooter)
            {
                // Add another table row for the grid.
                ITableRow reportTableRow = reportRootInnerTable.AddRow();

                // Add another table cell for the grid.
                ITableCell reportTableCell = reportTableRow.AddCell();

                IGrid reportRowGrid = reportTableCell.AddGrid();

                reportRowGrid.Width = reportRootInnerTable.Width;

                int bandWidthNoGroupByIndentInPixels = bandWidthInPixels - indentByInPixels;

                // Free-form summaries split the band width, without the group-by indent, into
                // thirds for the left, center and right positions. For example, a 600-pixel band
                // gives 200 pixels, 150 points, each.
                float availableWidthInPoints = Utilities.PixelsToPoints(bandWidthNoGroupByIndentInPixels / 3, true);

                float indentByGroupByInPoints = Utilities.PixelsToPoints(indentByInPixels, true);

                float indentLeftOfLeftMostSummaryInPoints = leftOfLeftMostSummary > 0
                                                            ? Utilities.PixelsToPoints(leftOfLeftMostSummary - indentByInPixels, true)
                                                            : 0;

                // Each later column takes a full third once an earlier column has room. Otherwise
                // it absorbs what remains after the leftmost-summary indent.
                float spacefor1 = Math.Max(indentByGroupByInPoints - leftOfLeftMostSummary, 0);
                float spacefor2 = spacefor1 > 0
                                  ? availableWidthInPoints
                                  : Math.Max(availableWidthInPoints - indentLeftOfLeftMostSummaryInPoints, 0);
                float spacefor3 = spacefor2 > 0
                                  ? availableWidthInPoints
                                  : Math.Max(availableWidthInPoints * 2 - indentLeftOfLeftMostSummaryInPoints, 0);
                float spacefor4 = spacefor3 > 0
                                  ? availableWidthInPoints
                                  : availableWidthInPoints * 3 - indentLeftOfLeftMostSummaryInPoints;

                IGridColumn indentGridColumn = reportRowGrid.AddColumn();
                IGridColumn leftGridColumn = reportRowGrid.AddColumn();
                IGridColumn centerGridColumn = reportRowGrid.AddColumn();
                IGridColumn rightGridColumn = reportRowGrid.AddColumn();

                indentGridColumn.Width = this.graphicsCache.GetFixedWidth(spacefor1);
                leftGridColumn.Width = this.GraphicsCache.GetFixedWidth(spacefor2);
                centerGridColumn.Width = this.GraphicsCache.GetFixedWidth(spacefor3);
                rightGridColumn.Width = this.GraphicsCache.GetFixedWidth(spacefor4);

                int summaryIndex = 0;

                SummaryValue leftSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Left, null, summaryIndex, summaryRow);
                SummaryValue rightSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Right, null, summaryIndex, summaryRow);
                SummaryValue centerSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Center, null, summaryIndex, summaryRow);

                // Line index i holds the i-th summary at each position. The loop ends when none of
                // the three positions has a summary at that index.
                while (centerSummary != null ||
                       rightSummary != null ||
                       leftSummary != null)
                {
                    IGridRow freeFormSummaryRow = reportRowGrid.AddRow();

                    // Set the height of the row.
                    int height = summaryValues.GetFreeFormSummaryLineHeight(summaryIndex, summaryRow);

                    float heightInPoints = Utilities.PixelsToPoints(height, false);
                    freeFormSummaryRow.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                    // Add the indent cell.
                    freeFormSummaryRow.AddCell();

                    // Export the left summary.
                    this.ExportFreeFormSummaryCell(borderStyle, font, imageList, leftSummary, freeFormSummaryRow, summaryRow, groupByRow);

                    // Export the center summary.
                    this.ExportFreeFormSummaryCell(borderStyle, font, imageList, centerSummary, freeFormSummaryRow, summaryRow, groupByRow);

                    // Export the right summary.
                    this.ExportFreeFormSummaryCell(borderStyle, font, imageList, rightSummary, freeFormSummaryRow, summaryRow, groupByRow);

                    ++summaryIndex;

                    leftSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Left, null, summaryIndex, summaryRow);
                    rightSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Right, null, summaryIndex, summaryRow);
                    centerSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.Center, null, summaryIndex, summaryRow);
                }
            }

            this.OnSummaryRowExported(new SummaryRowExportedEventArgs(summaryRow, table, reportRootInnerTable, reportCaptionTableCell));
        } // ExportSummaryRow

        #endregion // ExportSummaryRow

        #region ExportRow

        private void ExportRow(UltraGridRow row, ITable table)
        {
            if (row.IsSummaryRow)
            {
                this.ExportSummaryRow((UltraGridSummaryRow)row, table);
            }
            else if (row.IsGroupByRow)
            {
                this.ExportGroupByRow((UltraGridGroupByRow)row, table);
            }
            else
            {
                this.ExportNormalRow(row, table);
            }
        } // ExportRow

        #endregion // ExportRow

        #region ExportSummaryCell

        private void ExportSummaryCell(UltraGridSummaryRow summaryRow, UltraGridColumn gridColumn, List<IGridRow> reportRows, GridExportCache.DocumentHeaderInfo documentColumnInfo)
        {
            this.ExportSummaryCell(summaryRow, gridColumn, reportRows, documentColumnInfo, null);
        }

        private void ExportSummaryCell(UltraGridSummaryRow summaryRow, UltraGridColumn gridColumn, List<IGridRow> reportRows, GridExportCache.DocumentHeaderInfo documentColumnInfo, UltraGridGroupByRow groupByRow)
        {
            IGridCell reportCell = this.CreateReportCell(reportRows, documentColumnInfo);

            // A normal summary row.
            if (summaryRow == null)
                return;

            IGrid reportFreeFormSummaryGrid = null;

            SummaryValue freeFormSummary;

            SummaryValuesCollection summaryValues = ((UltraGridRow)summaryRow).ParentCollection.SummaryValues;
            int freeFormListIndex = 0;

            // Every summary stacked in this column becomes one row of a nested single-column grid.
            // The grid is created lazily, so a column without summaries stays an empty cell.
            do
            {
                freeFormSummary = summaryValues.GetSummaryValueFromPosition(SummaryPosition.UseSummaryPositionColumn, gridColumn, freeFormListIndex, summaryRow);

                if (freeFormSummary != null)
                {
                    if (reportFreeFormSummaryGrid == null)
                    {
                        reportFreeFormSummaryGrid = reportCell.AddGrid();
                        // The nested grid takes the full height of the containing report row.
                        reportFreeFormSummaryGrid.Height = reportCell.Parent.Height;
                        reportFreeFormSummaryGrid.AddColumn();
                    }

                    IGridRow reportRow = reportFreeFormSummaryGrid.AddRow();
                    IGridCell freeFormReportCell = reportRow.AddCell();

                    SummaryCellExportingEventArgs eventArgs = new SummaryCellExportingEventArgs(freeFormSummary, freeFormListIndex, freeFormReportCell);
                    this.OnSummaryCellExporting(eventArgs);

                    if (!eventArgs.Cancel)
                    {
                        Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
                        Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

                        freeFormSummary.ResolveAppearance(summaryRow, ref appData, ref flags);

                        if ( null != groupByRow && flags != AppearancePropFlags.None )
                            ((UltraGridRow)groupByRow).ResolveAppearance( ref appData, flags );

                        Infragistics.Win.UIElementBorderStyle borderStyle = ((GridItemBase)summaryRow).Band.BorderStyleSummaryValueResolved;

                        this.ApplyAppearance(freeFormReportCell, ref appData, borderStyle, true);

                        UltraGridBand band = ((GridItemBase)summaryRow).Band;
                        UltraGridBase grid = band.Layout.Grid;
                        String text = freeFormSummary.SummaryText;
                        Image image = null;

                        int summaryHeight;

                        if (band.UseRowLayout)
                        {
                            Infragistics.Win.UltraWinGrid.Design.IGridDesignInfo gridDesignInfo = band.Layout.Grid;

                            summaryHeight = gridDesignInfo.GetSummaryHeight(documentColumnInfo.LayoutItem, freeFormListIndex);
                        }
                        else
                        {

                            summaryHeight = summaryValues.GetFixedSummaryLineHeight(freeFormListIndex, summaryRow);
                        }

                        float heightInPoints = Utilities.PixelsToPoints(summaryHeight, false);

                        freeFormReportCell.Height = this.GraphicsCache.GetFixedHeight(heightInPoints);

                        this.ExportImageAndTextToCell(freeFormReportCell, ref appData, image, grid.Font, summaryRow, gridColumn, text, Size.Empty);

                        this.OnSummaryCellExported(new SummaryCellExportedEventArgs(freeFormSummary, freeFormListIndex, freeFormReportCell));
                    }

                    // The index advances even when a handler cancels a summary, so the next
                    // summary is still found and exported.
                    ++freeFormListIndex;
                }
            }
            while (freeFormSummary != null);
        } // ExportSummaryCell

        #endregion // ExportSummaryCell
        #region ExportTextToCell

        private void ExportTextToCell(ref Infragistics.Win.AppearanceData appData,
                                Font baseFont,
                                UltraGridRow gridRow,
                                UltraGridColumn gridColumn,
                                ref Infragistics.Documents.Reports.Report.Alignment textHAlign,
                                ref Infragistics.Documents.Reports.Report.Alignment textVAlign,
                                CellWrapper reportTextCell,
                                object exportValue,
                                Size cellSize,
                                Infragistics.Win.TextOrientationInfo textOrientation)
        {
            if (reportTextCell == null)
                return;

            // Get editor.
            EmbeddableEditorBase editor = Utilities.GetCellEditor(gridRow, gridColumn);

            // Export toggle editor.
            bool isExported = this.ExportToggleEditorToCell(gridRow, gridColumn, ref textHAlign, ref textVAlign, reportTextCell, editor, exportValue);
            if (isExported)
                return;

            // Export image renderer.
            isExported = this.ExportImageRendererToCell(gridRow, gridColumn, ref appData, reportTextCell, editor, exportValue, cellSize);
            if (isExported)
                return;

            // Export formatted text..
            isExported = this.ExportFormattedTextToCell(gridRow, gridColumn, reportTextCell, editor, baseFont, ref appData, exportValue);
            if (isExported)
                return;

            // Export control container editor.
            isExported = this.ExportControlContainerEditorToCell(gridRow, gridColumn, ref appData, reportTextCell, editor, exportValue, cellSize);
            if (isExported)
                return;

            String text;

            if (editor != null)
            {
                text = gridColumn.GetCellText(gridRow, exportValue);
            }
            else
            {
                // Without an editor, exportValue is converted directly. The callers that pass a
                // null value reach this with text cells only when null text made hasText true.
                text = exportValue.ToString();
            }

            bool enabled = gridRow != null ? gridRow.GetCellActivationResolved(gridColumn) != Activation.Disabled : true;

            // Summary text is always drawn with the enabled style, whatever the column's
            // activation.
            if (gridRow is UltraGridSummaryRow)
                enabled = true;

            // Get the style using the base font.

            Infragistics.Documents.Reports.Report.Text.Style style = this.GraphicsCache.GetStyle(ref appData, baseFont, enabled);

            IText reportText;


            // Rotated text is drawn as a graphic instead of report text. Vertical flow goes onto a
            // canvas and returns early. Other angles are measured and placed as rotated text on a
            // site.
            if (textOrientation != null && !textOrientation.Equals(Infragistics.Win.TextOrientationInfo.Horizontal))
            {
                using (SolidBrush brush = Utilities.GetFontColorBrush(ref appData, enabled, style))
                {
                    // GenericDefault is shared by the framework. Setting its alignment here also
                    // changes it for any later user of StringFormat.GenericDefault.
                    StringFormat format = StringFormat.GenericDefault;
                    format.Alignment = Utilities.AlignmentToStringAlignment(textHAlign);
                    format.LineAlignment = Utilities.AlignmentToStringAlignment(textVAlign);

                    Infragistics.Win.DrawStringParameters parameters = new Infragistics.Win.DrawStringParameters(
                        null,
                        text,
                        style.Font.ToNative(),
                        brush,
                        new RectangleF(PointF.Empty, Utilities.PixelsToPoints((SizeF)cellSize)),
                        format,
                        Infragistics.Win.GdiDrawStringFlags.SkipAlignment,
                        textOrientation);

                    if (textOrientation.FlowDirection == Infragistics.Win.TextFlowDirection.Vertical)
                    {
                        ICanvas reportCanvas = reportTextCell.AddCanvas();

                        this.DrawVerticalTextHelper(ref parameters, ref appData, reportCanvas);
                        return;
                    }
                    else
                    {
                        // Use a temporary graphics object to calculate the causal info.
                        // The Graphics Export Device then manages the true Graphics object
                        // that will be ultimately used during export.
                        parameters.Graphics = this.GraphicsCache.GraphicsForStringMeasuring;

                        SizeF preRotationSizeInPoints = SizeF.Empty;
                        SizeF postRotationSizeInPoints = SizeF.Empty;
                        RectangleF cellRectInPoints = RectangleF.Empty;
                        SizeF preRotationTextSizeInPoints = SizeF.Empty;
                        PointF[] rotatedBounds = null;

                        Infragistics.Win.DrawUtility.GetRotatedTextInfo(ref parameters, ref preRotationSizeInPoints, ref postRotationSizeInPoints, ref cellRectInPoints, ref preRotationTextSizeInPoints, ref rotatedBounds);

                        Infragistics.Documents.Reports.Report.ISite site = reportTextCell.AddSite();

                        // The report's rotation direction is opposite to the grid's, so the angle
                        // is mirrored. For example, 90 degrees becomes 270.
                        int degrees = 360 - textOrientation.Degrees;

                        // The text is anchored at the first rotated corner. Its size is the
                        // unrotated text size, because the report rotates the box itself.
                        reportText = site.AddText(rotatedBounds[0].X, rotatedBounds[0].Y, degrees);
                        reportText.Height = new FixedHeight(preRotationTextSizeInPoints.Height);
                        reportText.Width = new FixedWidth(preRotationTextSizeInPoints.Width);
                    }
                }
            }
            else
            {
                reportText = reportTextCell.AddText();
                reportText.Height = reportTextCell.GetHeight();
            }

            if (style != null)
            {
                reportText.Style = style;
                reportText.Alignment = this.GraphicsCache.GetTextAlignment(textHAlign, textVAlign);
            }
            else
            {
                // A null style replaces the text with a space. Content is added without style or
                // alignment.
                text = " ";
            }

            reportText.AddContent(text);
        }

        private void ExportTextToCell(ref Infragistics.Win.AppearanceData appData,
                                Font baseFont,
                                HeaderBase header,
                                ref Infragistics.Documents.Reports.Report.Alignment textHAlign,
                                ref Infragistics.Documents.Reports.Report.Alignment textVAlign,
                                CellWrapper reportTextCell,
                                String exportText,
                                Size cellSize,
                                Infragistics.Win.TextOrientationInfo textOrientation)
        {
            if (reportTextCell == null)
                return;

            // Get editor.
            EmbeddableEditorBase editor = header.EditorResolved;

            // Export toggle editor.
            bool isExported = this.ExportToggleEditorToCell(header, ref textHAlign, ref textVAlign, reportTextCell, editor, exportText);
            if (isExported)
                return;

            // Export formatted text.
            isExported = this.ExportFormattedTextToCell(header, reportTextCell, editor, baseFont, ref appData, exportText);
            if (isExported)
                return;

            // Export control container editor.
            isExported = this.ExportControlContainerEditorToCell(header, ref appData, reportTextCell, editor, exportText, cellSize);
            if (isExported)
                return;

            // Disabled headers use the style resolved for the disabled state.
            bool enabled = header.Enabled;

            // Get the style using the base font.
            Infragistics.Documents.Reports.Report.Text.Style style = this.GraphicsCache.GetStyle(ref appData, baseFont, enabled);

            IText reportText;

            // Rotated header text follows the same canvas and site path as the cell text.
            if (textOrientation != null && !textOrientation.Equals(Infragistics.Win.TextOrientationInfo.Horizontal))
            {
                using (SolidBrush brush = Utilities.GetFontColorBrush(ref appData, enabled, style))
                {
                    StringFormat format = StringFormat.GenericDefault;
                    format.Alignment = Utilities.AlignmentToStringAlignment(textHAlign);
                    format.LineAlignment = Utilities.AlignmentToStringAlignment(textVAlign);

                    Infragistics.Win.DrawStringParameters parameters = new Infragistics.Win.DrawStringParameters(
                        null,
                        exportText,
                        style.Font.ToNative(),
                        brush,
                        new RectangleF(PointF.Empty, Utilities.PixelsToPoints((SizeF)cellSize)),
                        format,
                        Infragistics.Win.GdiDrawStringFlags.SkipAlignment,
                        textOrientation);

                    if (textOrientation.FlowDirection == Infragistics.Win.TextFlowDirection.Vertical)
                    {
                        ICanvas reportCanvas = reportTextCell.AddCanvas();

                        this.DrawVerticalTextHelper(ref parameters, ref appData, reportCanvas);
                        return;
                    }
                    else
                    {
                        // Use a temporary graphics object to calculate the causal info.
                        // The Graphics Export Device then manages the true Graphics object
                        // that will be ultimately used during export.
                        parameters.Graphics = this.GraphicsCache.GraphicsForStringMeasuring;

                        SizeF preRotationSizeInPoints = SizeF.Empty;
                        SizeF postRotationSizeInPoints = SizeF.Empty;
                        RectangleF cellRectInPoints = RectangleF.Empty;
                        SizeF preRotationTextSizeInPoints = SizeF.Empty;
                        PointF[] rotatedBounds = null;

                        Infragistics.Win.DrawUtility.GetRotatedTextInfo(ref parameters, ref preRotationSizeInPoints, ref postRotationSizeInPoints, ref cellRectInPoints, ref preRotationTextSizeInPoints, ref rotatedBounds);

                        Infragistics.Documents.Reports.Report.ISite site = reportTextCell.AddSite();

                        int degrees = 360 - textOrientation.Degrees;

                        reportText = site.AddText(rotatedBounds[0].X, rotatedBounds[0].Y, degrees);
                        reportText.Height = new FixedHeight(preRotationTextSizeInPoints.Height);
                        reportText.Width = new FixedWidth(preRotationTextSizeInPoints.Width);
                    }
                }
            }
            else
            {
                reportText = reportTextCell.AddText();
                reportText.Height = reportTextCell.GetHeight();
            }

            if (style != null)
            {
                reportText.Style = style;
                reportText.Alignment = this.GraphicsCache.GetTextAlignment(textHAlign, textVAlign);
            }
            else
            {
                exportText = " ";
            }

            reportText.AddContent(exportText);
        }
        #endregion // ExportTextToCell

        #region GetBandIndentInPixels

        // This method is used to calculate the indent in pixels for a band.
        private int GetBandIndentInPixels(UltraGridBand band)
        {
			// The indent is the part of the pre-row area that is not row selector. Row selectors
			// are turned off in PrepareLayoutAfterBeginExport, so this measures the band's
			// hierarchical indentation.
			return band.GetExtent(BandOrigin.PreRowArea) - band.GetExtent(BandOrigin.RowSelector);
		} // GetBandIndentInPixels

        #endregion // GetBandIndentInPixels

        #region GetBandIndentInPoints

        // This method is used to calculate the indent in points for a band.
        private float GetBandIndentInPoints(UltraGridBand band)
        {
            // This is the band indent converted with the horizontal pixel-to-point factor.
            return Utilities.PixelsToPoints(GetBandIndentInPixels(band), true);
        } // GetBandIndentInPoints

        #endregion // GetBandIndentInPoints

        #region GetCellExportValue

        private object GetCellExportValue(UltraGridRow gridRow, UltraGridColumn gridColumn, CellExportingEventArgs args)
        {
            object exportValue;

            // A value set by a CellExporting handler replaces the grid value, even when the new
            // value is null.
            if (!args.IsExportValueSet)
            {
                if (!gridRow.IsSummaryRow)
                {
                    exportValue = gridRow.GetCellValue(gridColumn);
                }
                else
                {
					// Not all the columns in a summary footer have their own SummaryValue object,
					// so use the first summary positioned at the column, if any.
					//
                    SummaryValue summaryValue = gridRow.ParentCollection.SummaryValues.GetSummaryValueFromPosition(SummaryPosition.UseSummaryPositionColumn, gridColumn, 0);

                    if (summaryValue != null)
                        exportValue = summaryValue.SummaryText;
                    else
                        exportValue = null;
                }
            }
            else
                exportValue = args.ExportValue;

            return exportValue;
        } // GetCellExportValue

        #endregion // GetCellExportValue

        #region GetCheckState

        private CheckState GetCheckState(UltraGridRow gridRow, UltraGridColumn gridColumn, object exportValue)
        {
            ToggleEditorBase toggleEditor = gridRow.GetEditorResolved(gridColumn) as ToggleEditorBase;

            // Without a toggle editor, the state is reported as Indeterminate.
            if (toggleEditor == null)
                return CheckState.Indeterminate;

            EmbeddableEditorOwnerBase owner;
            object ownerContext;
            GridExportCache.GetOwnerInfo(gridRow, gridColumn, out owner, out ownerContext);

            CheckState checkState = toggleEditor.GetOwnerCheckState(exportValue, owner, ownerContext);

            return checkState;
        } // GetCheckState

        private CheckState GetCheckState(HeaderBase header, object exportValue)
        {
            ToggleEditorBase toggleEditor = header.EditorResolved as ToggleEditorBase;

            if (toggleEditor == null)
                return CheckState.Indeterminate;

            EmbeddableEditorOwnerBase owner;
            object ownerContext;
            GridExportCache.GetOwnerInfo(header, out owner, out ownerContext);

            CheckState checkState = toggleEditor.GetOwnerCheckState(exportValue, owner, ownerContext);

            return checkState;
        } // GetCheckState

        #endregion // GetCheckState

        #region GetFileBufferFileName

        // This method returns the file name for a file buffer
        private string GetFileBufferFileName()
        {
            if (!this.UseFileBuffer)
                return null;

            // An explicit FileBuffer path wins. Otherwise a new temp file is created on each call.
            if (this.FileBuffer != null &&
                this.FileBuffer.Length > 0)
            {
                return this.FileBuffer;
            }

            string fileName;

            try
            {
                EnvironmentPermission ep = new EnvironmentPermission(PermissionState.Unrestricted);
                // Assert unrestricted right to retrieve file
                if (Infragistics.Win.Utilities.CanAssert)
                    ep.Assert();

                // Each call creates a new temp file. Publishing writes to the buffer, and
                // CloseFileBuffer closes it.
                fileName = Path.GetTempFileName();
            }
            catch (IOException)
            {
                fileName = null;
            }
            catch (SecurityException)
            {
                fileName = null;
            }

            return fileName;
        } // GetFileBufferFileName

        #endregion // GetFileBufferFileName

        #region GetMaxHierarchyLevel

        // This method returns the maximum hierarchy level. i.e., this method returns
        // the maximum number of bands displayed at once during grid expansion.
        // This includes the columns, as columns are expandable within the grid.
        private int GetMaxHierarchyLevel(UltraGridLayout layout)
        {
            // Accumulate the value.
            int value = 0;

            // For each band in the layout . . . 
            foreach (UltraGridBand band in layout.Bands)
            {
                // Add the column count plus the band itself.
                value += (1 + band.Columns.Count);
            }

            // Return the maximum heirarchical depth.
            return value;
        } // GetMaxHierarchyLevel

        #endregion // GetMaxHierarchyLevel

        #region GetResolvedLayoutAppearance

        private Infragistics.Win.AppearanceData GetResolvedLayoutAppearance(UltraGridLayout exportLayout)
        {
            Infragistics.Win.AppearanceData appData = new Infragistics.Win.AppearanceData();
            Infragistics.Win.AppearancePropFlags flags = ReportRelevantPropFlags;

            // Pass false so we don't clear how the layout and the appearance object's properties are tracking themselves. 
            exportLayout.ResolveLayoutAppearance(ref appData, ref flags, false);

            return appData;
        } // GetResolvedLayoutAppearance

        #endregion // GetResolvedLayoutAppearance

        #region GetTextPlacement

        // Calculate the placement of the text relative to the image using the image and text alignment.
        private Infragistics.Win.TextPlacement GetTextPlacement(ref Infragistics.Win.AppearanceData appData)
        {
            //
            // Calculate normalized versions of the alignments we're concerned with. Normalized means that if
            // the user asked for default, we determine what the default is and report THAT.
            //
            Infragistics.Win.HAlign normedImageHAlign = appData.ImageHAlign == HAlign.Default ? HAlign.Left : appData.ImageHAlign;
            Infragistics.Win.VAlign normedImageVAlign = appData.ImageVAlign == VAlign.Default ? VAlign.Middle : appData.ImageVAlign;
            Infragistics.Win.HAlign normedTextHAlign = appData.TextHAlign == HAlign.Default ? HAlign.Left : appData.TextHAlign;
            Infragistics.Win.VAlign normedTextVAlign = appData.TextVAlign == VAlign.Default ? VAlign.Top : appData.TextVAlign;

            // Defaults resolve to image Left/Middle and text Left/Top before the placement is
            // decided. Centered alignment stacks the image and text vertically, and the text goes
            // above when its vertical alignment comes earlier. Otherwise the text sits on the side
            // away from the image.
            if (normedImageHAlign == Infragistics.Win.HAlign.Left && normedTextHAlign == Infragistics.Win.HAlign.Center)
            {
                return Infragistics.Win.TextPlacement.Right;
            }
            else if (normedImageHAlign == Infragistics.Win.HAlign.Center || normedTextHAlign == Infragistics.Win.HAlign.Center)
            {
                // This relies on VAlign values being ordered Top, Middle, Bottom.
                if (normedTextVAlign < normedImageVAlign)
                    return Infragistics.Win.TextPlacement.Above;
                else
                    return Infragistics.Win.TextPlacement.Below;
            }
            else if (normedTextHAlign == normedImageHAlign)
            {
                if (normedTextHAlign == Infragistics.Win.HAlign.Right)
                    return Infragistics.Win.TextPlacement.Left;
                else
                    return Infragistics.Win.TextPlacement.Right;
            }
            else if (normedTextHAlign < normedImageHAlign)
            {
                return Infragistics.Win.TextPlacement.Left;
            }
            else
            {
                return Infragistics.Win.TextPlacement.Right;
            }
        } // GetTextPlacement

        #endregion // GetTextPlacement

        #region InitializeExportLayoutInternal

        // This method resets the border styles of the cell and the row in the export layout's override object advanced
        // property so that any border should be assigned based on an order hierarchy that we specify.
        // For instance, we give active row a raised border and it could also be the active cell. If we give that cell
        // a raised border too we end up with an ugly cell . . . the entire cell looks raised instead of just the border.
        internal void InitializeExportLayoutInternal(UltraGridLayout exportLayout)
        {
            // Fix for the borders -reset the border style so that the override
            // default border style properties will not get used.
            //
            exportLayout.Override.ResetBorderStyleCell();
            exportLayout.Override.ResetBorderStyleRow();
        } // InitializeExportLayoutInternal

        #endregion // InitializeExportLayoutInternal

        #region InitializeFileBuffer

        // This method creates a file buffer on publishing
        private void InitializeFileBuffer(Report report)
		{
			string fileBufferFileName = this.GetFileBufferFileName();
            
            // An empty or null name leaves the report without a file buffer. Images are then kept
            // in the document stream.
            if (fileBufferFileName != null && fileBufferFileName.Length > 0)
				report.FileBuffer = new FileBuffer(fileBufferFileName);
			else
				report.FileBuffer = null;
		} // InitializeFileBuffer

        #endregion // InitializeFileBuffer

        #region InitializeSection

		// This method will initialize the bands, the tree and the section
		private void InitializeSection(UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout)
		{
            // Calculate the ideal page size for the grid.
            ultraGridExporterHelper.Section.PageSize = this.CalculateIdealPageSize(exportLayout, ultraGridExporterHelper);
            
            // Create a table in the band.
			ultraGridExporterHelper.Band = this.CreateReportBand(ultraGridExporterHelper, exportLayout);

            // This is a fix for headers fixed on top.  They actually need to be above the nodes, so we're actually
            // exporting several rows.
            this.ExportFixedHeadersOnTop(ultraGridExporterHelper.Band, exportLayout);

            // Create the tree.
            ultraGridExporterHelper.Tree = this.CreateReportTree(ultraGridExporterHelper);
            
            // Obtain a reference to the root node.
			INode rootNode = ultraGridExporterHelper.Tree.Root;

            // Set the indent to 0 and the interval to zero so that lines drawn are necessarily a single point.
			rootNode.Indent = 0;
			// A zero indent and interval on the root keeps first-level rows flush with the band's
			// left edge.
			rootNode.Interval = 0;	            

            // The spacing goes only on top. ProcessGridRowInternal applies it between islands that
            // follow a parent or sibling.
            this.interBandSpacingPaddings = new Paddings(0F, 0F, Utilities.PixelsToPoints(exportLayout.InterBandSpacing, false), 0F);
		} // InitializeSection

        #endregion // InitializeSection

        #region PrepareLayoutBeforeBeginExport

        // This method makes the necessary changes to the grid appearance, the export layout.
        // Changes made here include stuff like auto-sizing columns, things that don't have an affect
        // on the exported grid's appearance after we are done exporting.
        private void PrepareLayoutBeforeBeginExport(UltraGridLayout exportLayout)
        {
            // Reset the export layout border styles.
            this.InitializeExportLayoutInternal(exportLayout);
            
            if (this.AutoSizeColumns)
            {
                // Do auto size columns - for every band and column.
                foreach (UltraGridBand band in exportLayout.Bands)
                {
                    if (band.Hidden)
                        continue;

                    foreach (UltraGridColumn column in band.Columns)
                    {
                        // Do not auto size these columns.
                        if (!column.IsChaptered && column.CellMultiLineResolved != DefaultableBoolean.True)
                            column.PerformAutoResize(PerformAutoSizeType.VisibleRows);
                    }
                }
            }
        } // PrepareLayoutBeforeBeginExport

        #endregion

        #region PrepareLayoutAfterBeginExport

        // This method makes the necessary changes to the export layout and also makes changes to the grid
        // itself so that the image of the grid matches what the export layout looks like. This is
        // necessary for the grid to remain unchanged visually when we export it.
        private void PrepareLayoutAfterBeginExport(UltraGridLayout exportLayout)
        {
            // Horizontal view style is switched to vertical, because the export nests child bands
            // as an indented tree.
            if (exportLayout.ViewStyleBand == ViewStyleBand.Horizontal)
                exportLayout.ViewStyleBand = ViewStyleBand.Vertical;

            // Set the auto fit style of the grid to None so it doesn't
            // cause scroll bar to show up horizontally.
            exportLayout.AutoFitStyle = AutoFitStyle.None;

            // Do not allow row filtering.
            exportLayout.Override.AllowRowFiltering = DefaultableBoolean.False;

            //
            // Turn off expansion indicators.
            //
            exportLayout.Override.ExpansionIndicator = ShowExpansionIndicator.Never;

            // Never show row selectors.
            exportLayout.Override.RowSelectors = DefaultableBoolean.False;

            exportLayout.Override.ResetCellSpacing();

            // Do some fixing for each band.
            foreach (UltraGridBand band in exportLayout.Bands)
            {
                // Turn off card view.
                band.CardView = false;

                // Do not allow row filtering.
                band.Override.AllowRowFiltering = DefaultableBoolean.False;

                // Turn off expansion indicators.
                band.Override.ExpansionIndicator = ShowExpansionIndicator.Never;

                // Get whether the band uses row layout.
                Boolean useRowLayout = band.UseRowLayout;
		        
                // Fix the header of each column.
                foreach (UltraGridColumn column in band.Columns)
                {
                    // Clearing the column scroll region assignment puts every header in the single
                    // region the export uses.
                    column.Header.ExclusiveColScrollRegion = null;

                    // Fix row layout stuff.
                    if (useRowLayout)
                    {
                        column.RowLayoutColumnInfo.LabelInsets.Reset();
                        column.RowLayoutColumnInfo.CellInsets.Reset();
                    }
                } // loop on columns

                // Perform auto row height when rows are auto sized.
                if (this.AutoSizeRows)
                    band.Override.RowSizing = RowSizing.AutoFree;

                // Never show row selectors.
                band.Override.RowSelectors = DefaultableBoolean.False;

                band.Override.ResetCellSpacing();
            }

            // The UI elements are rebuilt so the cached geometry read by BuildReportInfoCache
            // reflects these changes.
            exportLayout.UIElement.VerifyChildElements(true);
        } // PrepareLayoutAfterBeginExport

        #endregion //PrepareLayoutAfterBeginExport

        #region ShouldIslandShowColumnHeaders

        // This method determines whether or not the given rows
        // parent band should show its column headers. For instance,
        // if we're exporting a CardView normally the captions still show,
        // so we should export the column headers.
        private bool ShouldIslandShowColumnHeaders(RowsCollection rows)
        {
            // Ignore group by rows.
            if (rows.IsGroupByRows)
                return false;

		    UltraGridBand band = rows.Band;

		    // If the band doesn't have headers and group headers exit.
		    if (!this.GridExportCache.HasVisibleGroupsOrColumnHeadersOnTop(band))
			    return false;

		    // Get the layout.
		    UltraGridLayout layout = band.Layout;

		    // Grab the current header placement.
		    HeaderPlacement headerPlacement = band.HeaderPlacementResolved;

		    // If the header placement is FixedOnTop return false.
		    if (headerPlacement == HeaderPlacement.FixedOnTop)
				return false;

		    // If the band uses row layout and the row layout label style was set to label span . . . 
		    if (band.UseRowLayout && band.RowLayoutLabelStyle == RowLayoutLabelStyle.WithCellData)
			    return false;

		    // The header is only shown once per grouped row island.
		    if (headerPlacement == HeaderPlacement.OncePerGroupedRowIsland && this.GridExportCache.DoesIslandHaveHeader(rows))
			    return false;
            
		    return true;
	    }

        #endregion // ShouldIslandShowColumnHeaders

	    #region ShouldIslandShowBandHeader
	    private bool ShouldIslandShowBandHeader(RowsCollection rows)
	    {
		    // Ignore group by rows.
		    if (rows.IsGroupByRows)
			    return false;

		    UltraGridBand band = rows.Band;

		    // The band didn't have headers and group headers so exit.
		    if (!band.HeaderVisible)
			    return false;

		    // Get the layout.
		    UltraGridLayout layout = band.Layout;

            // Grab the band header placement.
            HeaderPlacement bandHeaderPlacement = band.HeaderPlacementResolved;

            // If the header placement is FixedOnTop return false.
            if (bandHeaderPlacement == HeaderPlacement.FixedOnTop)
				return false;

		    // Anything that doesn't have the band header fixed on top and has the header
		    // visible and column or group by headers visible is shown.
		    if (bandHeaderPlacement == HeaderPlacement.OncePerGroupedRowIsland && this.GridExportCache.DoesIslandHaveHeader(rows))
			    return false;
            
		    return true;
	    }
	    #endregion // ShouldIslandShowBandHeader

        #region RowSpacingHelper

        // This method creates a single row with a empty cell, inserting heights of the proper dimensions
        // to preserve row spacing information. When called with a flag of true, it is said that
        // this is before the row, which then uses the RowSpacingBeforeResolved property to
        // decide on the height. When the flag is false, the RowSpacingAfterResolved property is
        // used.
        private void RowSpacingHelper(UltraGridRow row, ITable normalRowTable, bool before)
        {
            if (row != null)
            {
                int pixels = before ? row.RowSpacingBeforeResolved : row.RowSpacingAfterResolved;
                if (pixels > 0)
                {
                    ITableRow reportRow = normalRowTable.AddRow();
                    ITableCell reportCell = reportRow.AddCell();

                    float rowHeightInPoints = Utilities.PixelsToPoints(pixels, false);
                    reportRow.Height = GraphicsCache.GetFixedHeight(rowHeightInPoints);
                    reportCell.Height = reportRow.Height;
                    
                    IText reportText = reportCell.AddText();
                    // The spacer needs content to keep its height, so a single space is added.
                    reportText.AddContent(" ");
                }
            }
        } // RowSpacingHelper

        #endregion // RowSpacingHelper

        #endregion // Private/Internal Methods

#region Public Methods

#region Export Methods

        // ---------------------------------------- Export Methods ----------------------------------------

        #region Export Method With File Name

        /// <summary>
        /// Exports the display layout of the grid to a specified file in the specified format.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="fileName">The name of the file to export the grid to. This cannot be null.</param>
        /// <param name="fileFormat">The format in which to export the document.</param>
        public void Export(UltraGrid grid, String fileName, GridExportFileFormat fileFormat)
        {
            // Only the file name is checked here. Grid and report are checked further down, after
            // the per-export fields are already set.
            if (fileName == null)
                throw new ArgumentNullException("fileName");

            Report report = new Report();
            this.InitializeFileBuffer(report);
            // These fields tell EndExportInternal where to publish. Without them the export only
            // builds the section.
            this.currentReport = report;
            this.currentFileName = fileName;
            this.currentFileFormat = fileFormat;
            
            this.Export(grid, report);
        } // Export

        #endregion // Export Method With File Name

        #region Export Method With Stream

        /// <summary>
        /// Exports the display layout of the grid to a specified stream in the specified format.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="stream">The stream to export the grid to. This cannot be null.</param>
        /// <param name="fileFormat">The format in which to export the document.</param>
        public void Export(UltraGrid grid, Stream stream, GridExportFileFormat fileFormat)
        {
            if (stream == null)
                throw new ArgumentNullException("stream");

            Report report = new Report();
            this.InitializeFileBuffer(report);

            this.currentReport = report;
            this.currentStream = stream;
            this.currentFileFormat = fileFormat;
            
            this.Export(grid, report);
        } // Export

        #endregion // Export Method With Stream

        #region Export Method Without Report

        /// <summary>
        /// Exports the display layout of the grid.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <returns>The section which represents the appearance of the wrapped grid.</returns>
        public ISection Export(UltraGrid grid)
        {
            // No file buffer is set up, so images stay in the document. Nothing is published, and
            // the caller owns the returned section's report.
            Report report = new Report();

            return this.Export(grid, report);
        } // Export

        #endregion // Export Method Without Report

        #region Export Method With Report

        /// <summary>
        /// Exports the display layout of the grid to a specified report.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="report">The report to export to. This cannot be null.</param>
        /// <returns>The section which represents the appearance of the wrapped grid.</returns>
        public ISection Export(UltraGrid grid, Report report)
        {
            if (report == null)
                throw new ArgumentNullException("report");                

            ISection section = report.AddSection();

            this.Export(grid, section);

            return section;
        } // Export

        #endregion // Export Method With Report

        #region Export Method With Section

        /// <summary>
        /// Exports the display layout of the grid to the specified section.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="section">The section to export to. This cannot be null.</param>
        public void Export(UltraGrid grid, ISection section)
        {
            if (grid == null)
                throw new ArgumentNullException("grid");
            if (section == null)
                throw new ArgumentNullException("section");

            UltraGridExporterHelper ultraGridExporterHelper = new UltraGridExporterHelper(this, section);

            // This overload sets this.report without the concurrent-export check. It clears
            // asynch, so a previous asynchronous export does not change how this one runs.
            this.report = section.Parent;
            this.asynch = false;
            grid.Export(ultraGridExporterHelper);
            // The caches are released right after the synchronous grid export returns. By then the
            // grid has already called EndExportInternal.
            this.DisposeGraphicsCache();
            this.DisposeExportCache();
        } // Export

        #endregion // Export Method With Section

        #endregion // Export Methods

        #region Asynchronous Export Methods

        // ---------------------------------------- Asynchronous Export Methods ----------------------------------------

        #region ExportAsync Method With File Name

        /// <summary>
        /// Exports the contents of the grid to the specified file in the specified format using the background thread.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="fileName">The name of the file to export the grid to. This cannot be null.</param>
        /// <param name="fileFormat">The format in which to export the document.</param>
        public void ExportAsync(UltraGrid grid, String fileName, GridExportFileFormat fileFormat)
        {
            if (fileName == null)
                throw new ArgumentNullException("fileName");

            Report report = new Report();
            this.InitializeFileBuffer(report);

            this.currentFileFormat = fileFormat;
            this.currentReport = report;
            this.currentFileName = fileName;

            this.ExportAsync(grid, report);
        } // ExportAsync

        #endregion // ExportAsync Method With File Name

        #region ExportAsync Method With Stream

        /// <summary>
        /// Exports the contents of the grid to the specified stream in the specified format using the background thread.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="stream">The stream to export the grid to. This cannot be null.</param>
        /// <param name="fileFormat">The format in which to export the document.</param>
        public void ExportAsync(UltraGrid grid, Stream stream, GridExportFileFormat fileFormat)
        {
            if (stream == null)
                throw new ArgumentNullException("stream");
            
            Report report = new Report();
            this.InitializeFileBuffer(report);

            this.currentFileFormat = fileFormat;
            this.currentReport = report;
            this.currentStream = stream;

            this.ExportAsync(grid, report);
        } // ExportAsync

        #endregion // ExportAsync Method With Stream

        #region ExportAsync Method With Report

        /// <summary>
        /// Exports the contents of the grid to the specified report using the background thread.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="report">The report to export to. This cannot be null.</param>
        public void ExportAsync(UltraGrid grid, Report report)
        {
            if (report == null)
                throw new ArgumentNullException("report");

            // Add the section.
            ISection section = report.AddSection();

            // Export to the section.
            this.ExportAsync(grid, section);
        } // ExportAsync

        #endregion // ExportAsync Method With Report

        #region ExportAsync Method With Section

        /// <summary>
        /// Exports the contents of the grid to the specified section using the background thread.
        /// </summary>
        /// <param name="grid">The grid to be exported. This cannot be null.</param>
        /// <param name="section">The section to export to. This cannot be null.</param>
        public void ExportAsync(UltraGrid grid, ISection section)
        {
            // The asynchronous path returns once the background export is queued.
            // EndExportInternal publishes and releases the caches when the export finishes.
            this.ExportHelper(grid, section, true);
        } // ExportAsync

        #endregion // ExportAsync Method With Section

        #endregion // Asynchronous Export Methods

#endregion // Public Methods

#region Event Methods

        // ---------------------------------------- Event Methods ----------------------------------------

        #region On Before Export
        /// <summary>
        /// Method used to raise the BeginExport event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        [Obsolete("The 'BeginExport' method is obsolete. The 'ExportStarted' event should be used instead.", false)]
        protected virtual void OnBeginExport(BeginExportEventArgs e)
        {
            if (this.BeginExport != null)
                this.BeginExport(this,e);
        } // OnBeginExport

        #endregion // On Before Export

        #region On Initialize Row

        /// <summary>
        /// Method used to raise the InitializeRow event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnInitializeRow(DocumentExportInitializeRowEventArgs e)
        {
            if (this.InitializeRow != null)
                this.InitializeRow(this, e);
        } // OnInitializeRow
	    #endregion // On Initialize Row

        #region On After Export
	    /// <summary>
        /// Method used to raise the EndExport event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        [Obsolete("The 'EndExport' method is obsolete. The 'ExportEnding' or 'ExportEnded' event should be used instead. See the comments for those events for more information on which to use.", false)]
        protected virtual void OnEndExport(EndExportEventArgs e)
        {
            if (this.EndExport != null)
                this.EndExport(this,e);
        } // OnEndExport

        #endregion // On After Export

        #region On Exporting

        #region On Exporting Header Method

        /// <summary>
        /// Method used to raise the HeaderRowExporting event
        /// </summary>
        /// <param name="e">Event parameters</param>
        protected virtual void OnHeaderRowExporting(HeaderRowExportingEventArgs e)
        {
            if (this.HeaderRowExporting != null)
                this.HeaderRowExporting(this, e);
        } // OnHeaderExporting

        #endregion // On Exporting Header Method

        #region On Exporting Row Method

        /// <summary>
        /// Method used to raise the RowExporting event
        /// </summary>
        /// <param name="e">Event parameters</param>
        protected virtual void OnRowExporting(RowExportingEventArgs e)
        {
            if (this.RowExporting != null)
                this.RowExporting(this, e);
        } // OnRowExporting
	    #endregion // On Exporting Row Method

        #region On Exporting Summary Row Method

        /// <summary>
        /// Method used to raise the SummaryRowExporting event
        /// </summary>
        /// <param name="e">Event parameters</param>
        protected virtual void OnSummaryRowExporting(SummaryRowExportingEventArgs e)
        {
            if (this.SummaryRowExporting != null)
                this.SummaryRowExporting(this, e);
        } // OnSummaryRowExporting
	    #endregion // On Exporting Summary Row Method

        #endregion // On Exporting

        #region On Exported

        #region On Exported Header Method

        /// <summary>
        /// Method used to raise the HeaderRowExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnHeaderRowExported(HeaderRowExportedEventArgs e)
        {
            if (this.HeaderRowExported != null)
                this.HeaderRowExported(this, e);
        } // OnHeaderExported

        #endregion // On Exported Header Method

        #region On Exported Row Method

        /// <summary>
        /// Method used to raise the RowExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnRowExported(RowExportedEventArgs e)
        {
            if (this.RowExported != null)
                this.RowExported(this, e);
        } // OnRowExported

        #endregion // On Exported Row Method

        #region On Exported Summary Row Method

        /// <summary>
        /// Method used to raise the SummaryRowExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnSummaryRowExported(SummaryRowExportedEventArgs e)
        {
            if (this.SummaryRowExported != null)
                this.SummaryRowExported(this, e);
        } // OnSummaryRowExported

        #endregion // On Exported Summary Row Method

        #endregion // On Exported

        #region On Cell/Header Cell Exporting Method

        /// <summary>
        /// Method used to raise the CellExporting event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnCellExporting(CellExportingEventArgs e)
        {
            if (this.CellExporting != null)
                this.CellExporting(this, e);
        } // OnCellExporting

        /// <summary>
        /// Method used to raise the HeaderCellExporting event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnHeaderCellExporting(HeaderCellExportingEventArgs e)
        {
            if (this.HeaderCellExporting != null)
                this.HeaderCellExporting(this, e);
        } // OnHeaderCellExporting

        /// <summary>
        /// Method used to raise the SummaryCellExporting event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnSummaryCellExporting(SummaryCellExportingEventArgs e)
        {
            if (this.SummaryCellExporting != null)
                this.SummaryCellExporting(this, e);
        } // OnSummaryCellExporting

        #endregion // On Cell/Header Cell Exporting Method

        #region On Cell/Header Cell Exported Method

        /// <summary>
        /// Method used to raise the CellExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnCellExported(CellExportedEventArgs e)
        {
            if (this.CellExported != null)
                this.CellExported(this, e);
        } // OnCellExported

        /// <summary>
        /// Method used to raise the HeaderCellExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnHeaderCellExported(HeaderCellExportedEventArgs e)
        {
            if (this.HeaderCellExported != null)
                this.HeaderCellExported(this, e);
        } // OnHeaderCellExported

        /// <summary>
        /// Method used to raise the SummaryCellExported event.
        /// </summary>
        /// <param name="e">Event parameters.</param>
        protected virtual void OnSummaryCellExported(SummaryCellExportedEventArgs e)
        {
            if (this.SummaryCellExported != null)
                this.SummaryCellExported(this, e);
        } // OnSummaryCellExported

        #endregion // On Cell/Header Cell Exported Method

        #region Export Started, Ending and Ended

        /// <summary>
        /// Raises the 'ExportStarted' event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnExportStarted(ExportStartedEventArgs e)
        {
            if (this.ExportStarted != null)
                this.ExportStarted(this, e);
        } // OnExportStarted

        /// <summary>
        /// Raises the 'ExportEnding' event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnExportEnding(ExportEndingEventArgs e)
        {
            if (this.ExportEnding != null)
                this.ExportEnding(this, e);
        } // OnExportEnding

        /// <summary>
        /// Raises the 'ExportEnded' event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnExportEnded(ExportEndedEventArgs e)
        {
            if (this.ExportEnded != null)
                this.ExportEnded(this, e);
        } // OnExportEnded

        /// <summary>
        /// Raises the 'AsynchronousExportError' event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnAsynchronousExportError(AsynchronousExportErrorEventArgs e)
        {
            if (this.AsynchronousExportError != null)
                this.AsynchronousExportError(this, e);
        } // OnAsynchronousExportError

        #endregion // Export Started, Ending and Ended

#endregion // Event Methods

        #region IUltraLicensedComponent Members
	    Infragistics.Shared.UltraLicense IUltraLicensedComponent.License
	    {
		    get
		    {
			    return this.license;
		    }
	    } // license
		#endregion // IUltraLicensedComponent Members
	}
}
