/*
 * Exports an UltraGrid to a Word document by driving a WordDocumentWriter while the grid calls
 * back during its own export pass. A public Export or ExportAsync call checks its arguments,
 * claims the writer, builds a graphics cache and hands an UltraGridExporterHelper to the grid. The
 * grid then calls BeginExportInternal, ProcessGridRowInternal per row and EndExportInternal. The
 * output is one outer Word table whose columns come from the cached band layout, with leading
 * group-by indentation columns filled by vertically merged blank cells. Transient fields such as
 * the writer, the current depth and the column counts are shared across these callbacks, and a
 * non-null writer marks an export in progress.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Text;
using System.IO;
using System.Windows.Forms;
using Infragistics.Shared;
using Infragistics.Win;
using Infragistics.Win.FormattedLinkLabel;
using Infragistics.Win.Printing;
using Infragistics.Win.UltraWinFormattedText.WordWriter;
using Infragistics.Win.UltraWinGrid.WordWriter;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Documents.Word;
using Padding = Infragistics.Documents.Word.Padding;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	/// <summary>
	/// UltraGridWordWriter is a component that writes an UltraGrid to a Microsoft Word format
	/// </summary>
    [ToolboxBitmap(typeof(UltraGridWordWriter), "ToolboxBitmaps.CLR3.UltraGridWordWriter30.png")]
	[LicenseProvider( typeof( UltraLicenseProvider ) )]
	[DefaultEvent( "ExportStarted" )]
    [UltraLicense("UltraGridWordWriter")]
	[LocalizedDescription("LD_UltraGridWordWriter")]
	[Designer("Infragistics.Shared.UltraComponentDesigner, Fensarix.Win.v21.2.Design, Version=21.2.20212.77, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb")]
	[ToolboxItemFilter( "System.Windows.Forms",
		System.ComponentModel.ToolboxItemFilterType.Allow )]
	public class UltraGridWordWriter : Infragistics.Win.UltraComponentBase,
		Infragistics.Shared.IUltraLicensedComponent
	{
		// this is the list of properties that will be relevant during the printing of the report
		public const Infragistics.Win.AppearancePropFlags ReportRelevantPropFlags =
			(Infragistics.Win.AppearancePropFlags ) 51606460927L;


		// This is the maximum width in inches of the exported table
		private const float MaxPageWidthInches = 22F;


		/// <summary>
		/// Set by the constructor from license validation, left null when validation throws
		/// FileNotFoundException, and returned through the explicit IUltraLicensedComponent.License
		/// property at the end of the class.
		/// </summary>
		private Infragistics.Shared.UltraLicense license;
			
		
		
		// Options
		private AutoSize autoSize = AutoSize.SizeColumnsToContent;

		// Transient
		private GraphicsCache										graphicsCache;	
		/// <summary>
		/// Created lazily by the GridExportCache property and kept across exports;
		/// DisposeExportCache releases it and clears the field, so the property builds a new one on
		/// next use.
		/// </summary>
		private GridExportCache										gridExportCache;
		/// <summary>
		/// Non-null only while an export runs: ExportHelper assigns it, EndExportInternal sets it
		/// back to null, and ExportHelper refuses to start a second export while it is set. Every
		/// private writing method goes through this field, so those methods only work between those
		/// two points.
		/// </summary>
		private Infragistics.Documents.Word.WordDocumentWriter		wordDocumentWriter;
		/// <summary>
		/// Indent level of the row being written, equal to the number of one-column blank cells
		/// ExportPreCellArea puts at the start of each table row. ProcessGridRowInternal adjusts it
		/// per row, and the nested-table code sets it to zero and restores it in finally blocks.
		/// </summary>
		private int													currentDepth;
		/// <summary>
		/// Depth of the previous row's indentation area; indentation cells at positions below it
		/// continue a vertical merge from the row above, and those at or above it start a new one.
		/// </summary>
		private int													lastPreCellAreaDepth;
		/// <summary>
		/// Number of leading group-by indentation columns in the outer table, taken from the first
		/// band's cached info in CreateReportTable.
		/// </summary>
		private int													groupByColumnCount;
		/// <summary>
		/// Column count of the outer table including the group-by columns;
		/// GetGridLogicalColumnCount subtracts groupByColumnCount from it to get the data columns.
		/// </summary>
		private int													totalLogicalColumnCount;
		/// <summary>
		/// Created on the first read of the WordTableSettings property, which also subscribes
		/// OnSubObjectPropChanged; Dispose unsubscribes only when it exists.
		/// </summary>
		private WordTableSettings									wordTableSettings;
		/// <summary>
		/// Only CheckBoxExportStyle.Image sends toggle editors through ExportToggleEditorToCell and
		/// through the check-align branch of GetAlignments; any other value lets them fall through
		/// to text.
		/// </summary>
		private CheckBoxExportStyle									checkBoxExportStyle;
		
		// Misc
		private bool asynch;
		/// <summary>
		/// Created on first read of SubObjectPropChangeHandler and cached, so repeated reads return
		/// the same delegate instance.
		/// </summary>
		private Infragistics.Shared.SubObjectPropChangeEventHandler subObjectPropChangeHandler;



		/// <summary>
		/// Constructor
		/// </summary>
		public UltraGridWordWriter( ) : base( )
		{		
			// Get a Reference to the License but don't do anything with it...
			// If there isn't one - the license provider will throw an exception
			//
			try
			{
				// Validate throws when no license is available; only FileNotFoundException is
				// caught below, so any other failure escapes and the component is not constructed.
				this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraGridWordWriter), this) as Infragistics.Shared.UltraLicense;
			}
			catch ( System.IO.FileNotFoundException )
			{
				// In VS2008 we will get this exception when opening the designer.
				//
			}
		}


		/// <summary>
		/// Conainter constructor
		/// </summary>
		/// <param name="container"></param>
		public UltraGridWordWriter( System.ComponentModel.IContainer container ) : this( )
		{
			// A null container is accepted and leaves the component out of any container.
			if ( null != container )
				container.Add( this );
		}

		/// <summary>
		/// Disposes of the object
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );

			// Managed cleanup happens only on explicit disposal: detach from the settings object,
			// then release both caches, each of which also nulls its field.
			if ( disposing )
			{
				// Tested on the field, not the property, so disposal does not create a settings
				// object just to unsubscribe from it.
				if ( this.wordTableSettings != null )
					this.wordTableSettings.SubObjectPropChanged -= new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				this.DisposeGraphicsCache();
				this.DisposeExportCache();
			}
		}

		private GraphicsCache GraphicsCache
		{
			get
			{
				// Returns the field without creating it; the cache exists only after
				// CreateGraphicsCache runs in ExportHelper, so any code that reads fonts, images
				// or bitmaps must run inside an export.
				return this.graphicsCache;
			}
		}

		private GridExportCache GridExportCache
		{
			get
			{
				// Built on first use as a document-type cache, so BeginExportInternal, the row
				// callbacks and the cell writers share one instance.
				if ( this.gridExportCache == null )
					this.gridExportCache = new GridExportCache( GridExportCache.CacheType.Document );

				return this.gridExportCache;
			}
		}

		#region Options

		#region AutoSize

		/// <summary>
		/// Specifies whether the column width and row heights of the exported grid should be based on the cell values.
		/// </summary>
		[DefaultValue( AutoSize.SizeColumnsToContent )]
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGridWordWriter_P_AutoSize")]
		public AutoSize AutoSize
		{
			get
			{
				return this.autoSize;
			}
			set
			{
				// An unchanged value returns before validation, so no change notification is
				// raised; a new value is checked by ValidateEnum before it is stored and
				// announced.
				if ( this.autoSize == value )
					return;

				Utilities.ValidateEnum( "AutoSize", typeof( AutoSize ), value );

				this.autoSize = value;
				this.NotifyPropChange( PropertyIds.AutoSize );
			}
		}

		#endregion	//  AutoSize

		#region CheckBoxExportStyle

		/// <summary>
		/// Specifies whether the checkbox editors should be exported as an image.
		/// </summary>
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGridWordWriter_P_CheckBoxExportStyle")]
		[DefaultValue( CheckBoxExportStyle.Image)]
		public CheckBoxExportStyle CheckBoxExportStyle
		{
			get
			{
				return this.checkBoxExportStyle;
			}
			set
			{
				// Unlike AutoSize, validation runs before the equality check, so even an unchanged
				// value is validated.
				Utilities.ValidateEnum( typeof( CheckBoxExportStyle ), value );

				if ( this.checkBoxExportStyle == value )
					return;

				this.checkBoxExportStyle = value;
				this.NotifyPropChange( PropertyIds.CheckBoxExportStyle );
			}
		}

		#endregion	//  CheckBoxExportStyle

		#region WordTableSettings

		/// <summary>
		/// The settings used when creating the word table.
		/// </summary>
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGridWordWriter_P_WordTableSettings")]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content ) ]
		public WordTableSettings WordTableSettings
		{
			get
			{
				// Created and subscribed once at creation, so later reads return the same object
				// without adding handlers.
				if ( null == this.wordTableSettings )
				{
					this.wordTableSettings = new WordTableSettings();
					this.wordTableSettings.SubObjectPropChanged += this.OnSubObjectPropChanged;
				}

				return this.wordTableSettings;
			}
		}

		internal bool HasWordTableSettings
		{
			get
			{
				return this.wordTableSettings != null;
			}
		}

		internal bool ShouldSerializeWordTableSettings()
		{
			// Reading the property creates the settings object, so serialization also needs the
			// object's own ShouldSerialize to report content worth saving.
			return this.HasWordTableSettings && this.wordTableSettings.ShouldSerialize();
		}

		#endregion //WordTableSettings

		internal bool AutoSizeColumns
		{
			get
			{
				// True only for SizeColumnsToContent; PrepareLayoutBeforeExportStarted uses it to
				// auto-resize columns before the export starts.
				return this.AutoSize == AutoSize.SizeColumnsToContent;
			}
		}

		private bool AutoSizeRows
		{
			// Always false, so ProcessGridRowInternal copies each row's height from the on-screen
			// grid instead of calling PerformAutoSize, and the top band's RowSizing is left as it
			// is.
			get
			{
				// for now we do not support auto size rows
				return false;
			}
		}

		#endregion	//  Options

		/// <summary>
		/// Gets the SubObjectPropChangeHandler.
		/// </summary>
		protected SubObjectPropChangeEventHandler SubObjectPropChangeHandler
		{
			get
			{
				// Built on first read and then reused, so every read returns the same delegate
				// instance.
				if ( this.subObjectPropChangeHandler == null )
					this.subObjectPropChangeHandler = new SubObjectPropChangeEventHandler( this.OnSubObjectPropChanged );

				return this.subObjectPropChangeHandler;
			}
		}

		private static int CalculateLargestBandExtent(UltraGridLayout exportLayout)
		{
			int semanticExtent = 0;

			using ( BandEnumerator bands = exportLayout.Bands.GetEnumerator() )
			{
				while (bands.MoveNext())
				{
					Infragistics.Win.UltraWinGrid.UltraGridBand band = bands.Current;
					if (band.HiddenResolved)
						continue;

					int bandExtent = band.GetExtent(BandOrigin.PreRowArea) + band.GetOrigin(BandOrigin.PreRowArea);
					semanticExtent = Math.Max(semanticExtent, bandExtent);
				}
			}

			return semanticExtent;
		}

		/// <summary>
		/// Decides how a layout item that may span several logical rows is written at one logical
		/// row. Null means the item does not occupy that row and the caller skips it; on its first
		/// row the item gets Start when SpanY is above 1, otherwise None; on later rows the type
		/// becomes Blank through the ref parameter and Continue is returned. Example: OriginY 1 and
		/// SpanY 2 give endY 3; rows 0 and 3 return null, row 1 returns Start, row 2 returns
		/// Continue with type Blank.
		/// </summary>
		private TableCellVerticalMerge? CalculateTableCellVerticalMerge( GridExportCache.DocumentHeaderInfo documentHeaderInfo, int rowIndex,
			ref GridExportCache.DocumentHeaderInfoType documentHeaderInfoType )
		{
			TableCellVerticalMerge tableCellVerticalMerge = TableCellVerticalMerge.None;

			// The rowIndex parameter is defined by the document. Assuming the grid is layed out as follows:
			//
			// Column0 Column1
			// Column0 Column1
			// Column2
			// Column3 Column3 Column3
			//
			// The rowIndex will be:
			//
			// 0
			// 1
			// 2
			// 3

			int endY = documentHeaderInfo.OriginY + documentHeaderInfo.SpanY;
			// The item occupies only rows in the half-open range from OriginY up to but not
			// including endY.
			if ( documentHeaderInfo.OriginY > rowIndex || endY <= rowIndex )
				return null;

			if ( documentHeaderInfo.OriginY == rowIndex )
			{
				if ( documentHeaderInfo.SpanY > 1 )
					tableCellVerticalMerge = TableCellVerticalMerge.Start;
			}
			else if ( endY > rowIndex )
			{
				// A continuation row carries no content, so switching the type to Blank makes
				// callers write an empty merged cell instead of repeating the header or value.
				documentHeaderInfoType = GridExportCache.DocumentHeaderInfoType.Blank;
				tableCellVerticalMerge = TableCellVerticalMerge.Continue;
			}

			return tableCellVerticalMerge;
		}

		/// <summary>
		/// Starts the outer Word table from the band's value placeholders, falling back to the
		/// column-header placeholders; when neither has column boundaries it returns false and
		/// starts no table. It then records the column counts that the indentation and span
		/// calculations rely on for the rest of the export.
		/// </summary>
		private bool CreateReportTable( UltraGridExporterHelper ultraGridExporterHelper, UltraGridBand band )
		{
			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, GridExportCache.PlaceholderType.Values );
			if ( null == documentBandInfo || null == documentBandInfo.ColDims || documentBandInfo.ColDims.Length == 0 )
			{
				documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, GridExportCache.PlaceholderType.ColumnHeaders );
				if ( documentBandInfo == null || documentBandInfo.ColDims == null || documentBandInfo.ColDims.Length == 0 )
					return false;
			}

			List<int> colDimsList = new List<int>( documentBandInfo.ColDims );
			List<float> colDimsWordUnits = new List<float>( colDimsList.Count );

			for ( int i = 0; i < colDimsList.Count; i++ )
				colDimsWordUnits.Add( PixelsToWordUnits( colDimsList[i], true ) );

			// ColDims holds boundary positions, so N entries give N - 1 columns: boundaries 0, 100
			// and 250 pixels yield widths of 100 and 150 pixels, here already converted to Word
			// units.
			int logicalColDimsCount = colDimsWordUnits.Count - 1;
			List<float> logicalColDimsWordUnits = new List<float>( logicalColDimsCount );

			// Fill the logicalColDimsList
			logicalColDimsWordUnits = new List<float>( logicalColDimsCount );
			for ( int i = 0; i < logicalColDimsCount; i++ )
				logicalColDimsWordUnits.Add( colDimsWordUnits[i + 1] - colDimsWordUnits[i] );

			// Now that we know the logical column dimensions, add in the dimensions for the
			// rows that contain the groupby information
			int groupByIndentationValuePixels = band.IndentationGroupByRowResolved;
			this.groupByColumnCount = documentBandInfo.GroupByColumnCount;
			// Inserting at index 0 puts every group-by indentation column before the data columns,
			// each as wide as the band's group-by indentation; ExportPreCellArea later fills these
			// with one-column blank cells.
			for ( int i = 0; i < this.groupByColumnCount; i++ )
				logicalColDimsWordUnits.Insert( 0, PixelsToWordUnits( groupByIndentationValuePixels, true ) );

			TableBorderStyle borderStyleHeaderTable = Utilities.GetTableBorderStyle( band.BorderStyleCellResolved );
			TableProperties tableProperties = this.CreateTableProperties( borderStyleHeaderTable, TableBorderSides.All);

			// Runs after the border style and sides are set, so any property these settings assign
			// replaces the defaults set just above.
			this.WordTableSettings.InitializeTableProperties(tableProperties);
			
			this.totalLogicalColumnCount = logicalColDimsWordUnits.Count;
			
			// Scales the list in place, so the widths passed to StartTable on the next line are
			// already capped.
			this.VerifyColumnWidthSizes( logicalColDimsWordUnits );

			// This table stays open across all the row callbacks and is closed in
			// EndExportInternal.
			wordDocumentWriter.StartTable( logicalColDimsWordUnits, tableProperties );
			
			return true;
		}

		private void CreateGraphicsCache( Infragistics.Documents.Word.WordDocumentWriter wordDocumentWriter, UltraGrid grid )
		{
			// Releases any cache left from an earlier export before replacing it.
			this.DisposeGraphicsCache();

			this.graphicsCache = new GraphicsCache( wordDocumentWriter, grid );
		}

		private TableCellProperties CreateTableCellProperties( int columnSpan,
			TableCellVerticalMerge? tableCellVerticalMerge,
			AppearanceData? appData,
			TableBorderStyle? tableBorderStyle,
			TableBorderSides? tableBorderSides,
			Padding? margins )
		{
			// Vertical alignment is set only when the appearance names one; a missing appearance
			// or a Default TextVAlign leaves the writer's default.
			TableCellVerticalAlignment? verticalAlignment = appData != null && appData.Value.TextVAlign != VAlign.Default 
				? Utilities.GetTableCellVerticalAlignment( appData.Value.TextVAlign ) : (TableCellVerticalAlignment?)null;

			return CreateTableCellProperties(columnSpan, tableCellVerticalMerge, appData, tableBorderStyle, tableBorderSides, margins, verticalAlignment);
		}

		private TableCellProperties CreateTableCellProperties( int columnSpan,
			TableCellVerticalMerge? tableCellVerticalMerge,
			AppearanceData? appData,
			TableBorderStyle? tableBorderStyle,
			TableBorderSides? tableBorderSides,
			Padding? margins,
			TableCellVerticalAlignment? verticalAlignment)
		{
			// Each optional argument is applied only when supplied, so null leaves the writer's
			// default for that property. Back color is copied only when the appearance has it
			// explicitly set, and column span only when it is above 1.
			TableCellProperties tableCellProperties = this.wordDocumentWriter.CreateTableCellProperties();

			if ( appData != null )
			{
				AppearanceData local = appData.Value;
				if ( local.HasPropertyBeenSet( AppearancePropFlags.BackColor ) )
				{
					Color backColor = local.BackColor;
					tableCellProperties.BackColor = backColor;
				}
			}

			if ( verticalAlignment != null )
			{
				tableCellProperties.VerticalAlignment = verticalAlignment.Value;
			}

			if ( columnSpan > 1 )
				tableCellProperties.ColumnSpan = columnSpan;

			if ( tableCellVerticalMerge != null )
				tableCellProperties.VerticalMerge = tableCellVerticalMerge.Value;

			if ( tableBorderStyle != null )
				tableCellProperties.BorderProperties.Style = tableBorderStyle.Value;

			if ( tableBorderSides != null )
				tableCellProperties.BorderProperties.Sides = tableBorderSides;

			if ( margins != null )
				tableCellProperties.Margins = margins;

			return tableCellProperties;
		}

		private WordTableCellSettings CreateWordTableCellSettings( int columnSpan, ref AppearanceData appData,
			TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle )
		{
			// Both alignments come from the appearance's text alignment; ExportNormalCell calls
			// the other overload to pass editor-specific alignments instead.
			TableCellVerticalAlignment verticalAlignment = Utilities.GetTableCellVerticalAlignment( appData.TextVAlign );
			ParagraphAlignment paragraphAlignment = Utilities.GetParagraphAlignment( appData.TextHAlign );

			return this.CreateWordTableCellSettings(columnSpan, ref appData, tableCellVerticalMerge, tableBorderStyle, verticalAlignment, paragraphAlignment, null);
		}

		private WordTableCellSettings CreateWordTableCellSettings(int columnSpan, ref AppearanceData appData,
			TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle, 
			TableCellVerticalAlignment verticalAlignment, ParagraphAlignment paragraphAlignment, Padding? padding)
		{
			TableCellProperties tableCellProperties = this.CreateTableCellProperties( columnSpan, tableCellVerticalMerge, appData, tableBorderStyle, null, null, verticalAlignment );

			// Margins come only from this padding argument; the null passed for margins in the
			// call above is overwritten here.
			tableCellProperties.Margins = padding;

			Infragistics.Documents.Word.Font font = this.GraphicsCache.GetFont( ref appData );
			ParagraphProperties paragraphProperties = Utilities.GetParagraphProperties( this.wordDocumentWriter, ref appData, paragraphAlignment );

			// The bundle of cell properties, resolved appearance, graphics cache and paragraph
			// properties is what the exporting events receive before the cell is written.
			WordTableCellSettings wordTableCellSettings = new WordTableCellSettings( tableCellProperties, ref appData, this.GraphicsCache, paragraphProperties );

			return wordTableCellSettings;
		}

		private TableProperties CreateTableProperties( TableBorderStyle? tableBorderStyle, TableBorderSides? tableBorderSides )
		{
			// Border sides and style are set only when given; null leaves the writer's default.
			TableProperties tableProperties = wordDocumentWriter.CreateTableProperties();

			if ( tableBorderSides != null )
				tableProperties.BorderProperties.Sides = tableBorderSides;

			if ( tableBorderStyle != null )
				tableProperties.BorderProperties.Style = tableBorderStyle;

			return tableProperties;
		}

		private void DisposeExportCache()
		{
			if ( this.gridExportCache != null )
			{
				this.gridExportCache.Dispose();
				this.gridExportCache = null;
			}
		}

		private void DisposeGraphicsCache()
		{
			if ( this.graphicsCache != null )
			{
				this.graphicsCache.Dispose();
				this.graphicsCache = null;
			}
		}

		private void EndTableCell( )
		{
			this.wordDocumentWriter.EndTableCell();
		}

		private void EndTableRow()
		{
			this.wordDocumentWriter.EndTableRow();
		}

		private void ExportHelper( UltraGrid grid, Infragistics.Documents.Word.WordDocumentWriter wordDocumentWriter,
			bool wordDocumentWriterWasCreatedByExporter, bool asynch )
		{
			// Verify our parameters
			if ( null == grid )
			{
				// The writer is disposed here only when this class created it from a file name or
				// stream; a writer supplied by the caller stays the caller's to dispose.
				if ( wordDocumentWriterWasCreatedByExporter && null != wordDocumentWriter )
					wordDocumentWriter.Dispose();
				throw new ArgumentNullException( "grid" );
			}

			if ( null == wordDocumentWriter )
				throw new ArgumentNullException( "wordDocumentWriter" );

			// A non-null field means an earlier export has not reached EndExportInternal; an owned
			// writer is disposed before throwing so it is not left open.
			if ( null != this.wordDocumentWriter)
			{
				if ( wordDocumentWriterWasCreatedByExporter )
					wordDocumentWriter.Dispose();
				throw new System.InvalidOperationException( "An export operation is currently in progress. A new export operation cannot begin until the current operation completes.");
			}

			// Save the printDocument for this printing operation
			this.wordDocumentWriter = wordDocumentWriter;

			// We need this to pass to some of the events later on
			UltraGridExporterHelper ultraGridExporterHelper = new UltraGridExporterHelper( this, wordDocumentWriterWasCreatedByExporter );

			// The cache is tied to this writer and grid and must exist before the grid starts
			// calling back, since the cell writers read fonts, images and bitmaps from it.
			this.CreateGraphicsCache( this.wordDocumentWriter, grid );

			// Stored so BeginExportInternal knows whether to prepare the layout itself; after this
			// the grid drives all remaining steps through the helper.
			this.asynch = asynch;
			if ( asynch )
				grid.ExportAsync( ultraGridExporterHelper );
			else
				grid.Export( ultraGridExporterHelper );
		}

		/// <summary>
		/// Sets up the export in a fixed order: open the document, raise ExportStarted with the
		/// open writer before any table content exists, adjust the layout, build the band info
		/// cache that CreateReportTable and every row export read, reset the depth, then start the
		/// outer table. Building the cache after PrepareLayoutAfterExportStarted means it reflects
		/// the hidden child bands and other layout changes made there.
		/// </summary>
		internal void BeginExportInternal( UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout, RowsCollection rows )
		{
			// Cleared at the start and again at the end of each export so layout data from a
			// previous export is not reused.
			this.GridExportCache.ClearGridBagLayoutManagerCache();
			
			// Only synchronous exports prepare the layout here; an asynchronous run skips this
			// step in this method.
			if ( !asynch )
				this.PrepareLayoutBeforeExportStarted( exportLayout );

			// If we haven't yet created a document then we need to do that now
			this.VerifyDocumentOpen( ultraGridExporterHelper );

			// Notify event subscribers that export has started
			this.OnExportStarted( new ExportStartedEventArgs( exportLayout, rows, this.wordDocumentWriter ) );

			// Get a couple of things ready for the printing operation
			this.PrepareLayoutAfterExportStarted( exportLayout );

			// Get the DocumentBandInfo for each band and cache it in bandInfoCache 
			this.GridExportCache.BuildReportInfoCache( exportLayout );

			// reset the counter for the next time we print
			this.currentDepth = 0;

			// Initialize the WordDocument object.
			this.InitializeWordDocument( ultraGridExporterHelper, exportLayout );
		}

		/// <summary>
		/// Decides indentation and headers for each row by comparing it with the top of the
		/// helper's stack of exported rows. The first row starts at depth zero; a sibling of the
		/// last row keeps the depth and skips headers; a child of the last row goes one level
		/// deeper; any other row takes its depth from Utilities.GetRowDepth. Then InitializeRow may
		/// skip the row or end the export before the row is written.
		/// </summary>
		internal void ProcessGridRowInternal( UltraGridExporterHelper ultraGridExporterHelper, Infragistics.Win.UltraWinGrid.UltraGridRow row, ProcessRowParams processRowParams )
		{
			UltraGridBand band = row.Band;
			bool drawHeader = true;

			// Get the last row that was printed
			Stack<ExportedGridRowInfo> exportedGridRowInfoStack = ultraGridExporterHelper.ExportedGridRowInfoStack;
			
			ExportedGridRowInfo lastExportedGridRowInfo = exportedGridRowInfoStack.Count > 0 ? exportedGridRowInfoStack.Peek() : null;
			int oldCurrentDepth = this.currentDepth;
			if ( lastExportedGridRowInfo == null )
			{
				this.currentDepth = 0;

				drawHeader = true;
			}
			else
			{
				if ( row.ParentRow == lastExportedGridRowInfo.Row.ParentRow )
				{
					// We are at a row at the same level as last time
					drawHeader = false;
				}
				else if ( row.ParentRow == lastExportedGridRowInfo.Row )
				{
					// This is a row at a lower level so increase the indention
					this.currentDepth++;
				}
				else
				{
					// This is another root node so calculate currentLevel
					int rowDepth;
					rowDepth =  Utilities.GetRowDepth( row ) ;
					this.currentDepth = rowDepth;
				}
			}
			
			// Headers are written only when the row starts a new run of siblings and
			// ShouldIslandShowColumnHeaders allows them for this island.
			if ( drawHeader && this.ShouldIslandShowColumnHeaders( row.ParentCollection ) )
				this.ExportHeaderRow( ultraGridExporterHelper, band );

			lastExportedGridRowInfo = new ExportedGridRowInfo( row );
			// Pushed before the event and the skip check, so even a skipped or hidden row becomes
			// the reference for the next row's depth decision.
			exportedGridRowInfoStack.Push(lastExportedGridRowInfo);

			bool skipRow = false;

			// Call InitializeRow here
			if ( !row.IsSummaryRow )
			{
				// Summary rows never get InitializeRow; hidden rows reach handlers with SkipRow
				// and SkipDescendants already set to true.
				WordWriterInitializeRowEventArgs initializeRowEventArgs = new WordWriterInitializeRowEventArgs( ultraGridExporterHelper, processRowParams, row );

				if( row.HiddenResolved )
				{
					// Tell the event that we will skip this row
					initializeRowEventArgs.SkipRow = true;
					initializeRowEventArgs.SkipDescendants = true;
				}


				// Auto size the row here if needed
				if ( AutoSizeRows )
				{
					row.PerformAutoSize();
				}
				else
				{
					// The export rows are not laid out, so we get the height of the associated row
					// from the grid and set the export row's height to that value.
					UltraGrid associatedGrid = row.Band.Layout.Grid as UltraGrid;
					if ( associatedGrid != null )
					{
						// GetRowFromPrintRow maps this export row back to the grid's own row so
						// its current height can be copied.
						UltraGridRow actualRow = associatedGrid.GetRowFromPrintRow( row );
						row.Height = actualRow.Height;
					}
				}
				
				this.OnInitializeRow( initializeRowEventArgs );
				
				// TerminateExport returns at once and writes nothing for this row, although the
				// row is already on the stack.
				if ( initializeRowEventArgs.TerminateExport )
					return;

				skipRow = initializeRowEventArgs.SkipRow;
			}

			if ( skipRow )
			{
				// Descendants are always skipped along with the row, whatever the handler left in
				// SkipDescendants.
				processRowParams.SkipRow = true;
				processRowParams.SkipDescendants = true;
			}
			else
				this.ExportRow( row );
		}

		/// <summary>
		/// Finishes an export, completed or cancelled. The outer table is closed only if the writer
		/// still reports it open, and ExportEnding fires while the writer is still usable. A writer
		/// the exporter created is ended only when not cancelled, then flushed, closed and
		/// disposed; a caller's writer is left open. Clearing the field lets a new export start,
		/// and ExportEnded fires last.
		/// </summary>
		internal void EndExportInternal( UltraGridExporterHelper ultraGridExporterHelper, bool cancelled )
		{
			// Ends the 'report table'
			if ( WordWriterState.OpenTable == ( wordDocumentWriter.WriterState & WordWriterState.OpenTable ) )
				wordDocumentWriter.EndTable();

			this.OnExportEnding( new ExportEndingEventArgs( cancelled, this.wordDocumentWriter ) );

			if ( ultraGridExporterHelper.WordDocumentWriterWasCreatedByExporter )
			{
				if ( !cancelled )
					this.wordDocumentWriter.EndDocument();

				// Make sure any buffered data is written to the output stream
				this.wordDocumentWriter.Flush();

				// Close the WordDocument which will clean things up and close the output stream
				this.wordDocumentWriter.Close();

				this.wordDocumentWriter.Dispose();
			}

			this.wordDocumentWriter = null;

			// Cleared here since we may still need 
			// the cache while the layouts are collapsed.
			//
			this.GridExportCache.ClearGridBagLayoutManagerCache();

			this.OnExportEnded( new ExportEndedEventArgs( cancelled ) );
		}

		private void ExportBlankTableCell( int columnSpan, TableCellVerticalMerge tableCellVerticalMerge )
		{
			this.ExportBlankTableCell( columnSpan, tableCellVerticalMerge, null );
		}

		private void ExportBlankTableCell( int columnSpan, TableCellVerticalMerge tableCellVerticalMerge, AppearanceData? appData )
		{
			this.ExportBlankTableCell( columnSpan, tableCellVerticalMerge, appData, null, null );
		}

		/// <summary>
		/// Writes a cell holding one empty paragraph, since a Word table cell needs block content;
		/// used for group-by indentation, merge continuations and positions without a summary
		/// value.
		/// </summary>
		private void ExportBlankTableCell( int columnSpan, TableCellVerticalMerge tableCellVerticalMerge, AppearanceData? appData,
			TableBorderStyle? tableBorderStyle, TableBorderSides? tableBorderSides )
		{
			this.StartTableCell( columnSpan, tableCellVerticalMerge, appData, tableBorderStyle, tableBorderSides, null );

			this.wordDocumentWriter.StartParagraph();
			this.wordDocumentWriter.EndParagraph();

			this.EndTableCell();
		}

		/// <summary>
		/// Returns false when the editor is not a toggle editor so the caller tries the next
		/// exporter; otherwise the check state comes from the row's resolved editor and its owner
		/// context.
		/// </summary>
		private bool ExportToggleEditorToCell( UltraGridRow gridRow, UltraGridColumn gridColumn, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is ToggleEditorBase ) )
				return false;

			System.Windows.Forms.CheckState checkState = this.GetCheckState( gridRow, gridColumn, exportValue );
			return this.ExportToggleEditorToCell( checkState, editor, exportValue, wordTableCellSettings );
		}
		
		private bool ExportToggleEditorToCell( HeaderBase header, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is ToggleEditorBase ) )
				return false;

			System.Windows.Forms.CheckState checkState = this.GetCheckState( header, exportValue );
			return this.ExportToggleEditorToCell( checkState, editor, exportValue, wordTableCellSettings );
		}

		/// <summary>
		/// Default and Checkbox glyphs use the cached checkbox bitmap for the state, and every
		/// other glyph type uses the radio-button bitmap; the bitmap is written as an inline
		/// picture.
		/// </summary>
		private bool ExportToggleEditorToCell(System.Windows.Forms.CheckState checkState, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings)
		{
			if ( ! ( editor is ToggleEditorBase ) )
				return false;

			Bitmap bitmap;
			ToggleEditorBase toggleEditorBase = editor as ToggleEditorBase;
			switch( toggleEditorBase.GlyphType )
			{
				case GlyphType.Default:
				case GlyphType.Checkbox:
					bitmap = this.GraphicsCache.GetCheckBoxBitmap( checkState );
					break;
				default: // RadioButton
					bitmap = this.GraphicsCache.GetRadioButtonBitmap( checkState );
					break;
			}

			AppearanceData appData = wordTableCellSettings.AppData;
			TableCellVerticalMerge tableCellVerticalMerge = wordTableCellSettings.TableCellProperties.VerticalMerge;
			int cellColumnSpan = wordTableCellSettings.TableCellProperties.ColumnSpan;
			TableBorderStyle? tableBorderStyle = wordTableCellSettings.TableCellProperties.BorderProperties.Style;

			this.ExportTableCell((Image)bitmap, wordTableCellSettings );
			
			return true;
		}

		/// <summary>
		/// The cell's pixel size is converted to Word units and rounded up with Size.Ceiling before
		/// rendering, so 10.2 by 3.5 becomes 11 by 4.
		/// </summary>
		private bool ExportControlContainerEditorToCell( UltraGridRow gridRow, GridExportCache.DocumentHeaderInfo documentHeaderInfo, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is ControlContainerEditor ) )
				return false;

			UltraGridColumn gridColumn = documentHeaderInfo.Column;
			Size cellSizePixels = gridRow.GetCellSizeResolved( gridColumn );
			SizeF cellSizeWordUnits = this.PixelsToWordUnits( cellSizePixels );
			Image image = GridExportCache.GetControlContainerEditorImage( Size.Ceiling( cellSizeWordUnits ), gridRow, gridColumn, exportValue ); 

			return this.ExportControlContainerEditorToCell( image, editor, exportValue, wordTableCellSettings );
		}
		
		private bool ExportControlContainerEditorToCell( HeaderBase header, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is ControlContainerEditor ) )
				return false;

			Size cellSizePixels = Utilities.GetHeaderSize( header );
			SizeF cellSizeWordUnits = this.PixelsToWordUnits( cellSizePixels );
			Image image = GridExportCache.GetControlContainerEditorImage( Size.Ceiling( cellSizeWordUnits ), header, exportValue );

			return this.ExportControlContainerEditorToCell( image, editor, exportValue, wordTableCellSettings );
		}

		/// <summary>
		/// Returns false without writing when there is no rendering control or no image, leaving
		/// the caller to fall back to plain text.
		/// </summary>
		private bool ExportControlContainerEditorToCell( Image image, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is ControlContainerEditor ) )
				return false;

			ControlContainerEditor controlContainerEditor = ( ControlContainerEditor )editor;
			if ( null == controlContainerEditor.RenderingControl )
				return false;

			if ( null == image )
				return false;

			this.ExportTableCell( image, wordTableCellSettings );

			return true;
		}

		/// <summary>
		/// Writes a header row for each visible band whose headers are fixed on top and not
		/// combined with cell data. Each group-by column in the band raises currentDepth by one for
		/// the duration, so the header row gets as many indentation cells as grouped data rows; the
		/// finally block restores the depth even if writing throws.
		/// </summary>
		private void ExportFixedHeadersOnTop( UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout )
		{
			using ( BandEnumerator bands = exportLayout.Bands.GetEnumerator() )
			{
				while ( bands.MoveNext() )
				{
					UltraGridBand band = bands.Current;
					if ( band.HiddenResolved )
						continue;

					bool isCombined = band.UseRowLayout & band.RowLayoutLabelStyle == RowLayoutLabelStyle.WithCellData;
					if ( !isCombined && band.HeaderPlacementResolved == HeaderPlacement.FixedOnTop &&
						band.ColHeadersVisible )
					{
						int oldCurrentDepth = this.currentDepth;

						try
						{
							IEnumerator sortedColEnum = ( IEnumerator )band.SortedColumns.GetEnumerator();
							while ( sortedColEnum.MoveNext() )
							{
								UltraGridColumn column = ( UltraGridColumn )sortedColEnum.Current;
								if ( column.IsGroupByColumn )
									currentDepth++;
							}

							this.ExportHeaderRow( ultraGridExporterHelper, band );
						}
						finally
						{
							this.currentDepth = oldCurrentDepth;
						}
					}
				}
			}
		}

		/// <summary>
		/// Export is called between StartParagraph and EndParagraph, so the formatted-text writer's
		/// output lands inside this cell's paragraph.
		/// </summary>
		private void ExportFormattedTextTableCell( string formattedText, WordTableCellSettings wordTableCellSettings )
		{
			this.StartTableCell( wordTableCellSettings.TableCellProperties );

			this.wordDocumentWriter.StartParagraph( wordTableCellSettings.ParagraphProperties );
			
			UltraFormattedTextWordWriter ultraFormattedTextWordWriter = new UltraFormattedTextWordWriter();
			ultraFormattedTextWordWriter.Export( formattedText, this.wordDocumentWriter );

			this.wordDocumentWriter.EndParagraph();

			this.EndTableCell();
		}

		private bool ExportFormattedTextToCell( UltraGridRow gridRow, UltraGridColumn gridColumn, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is FormattedLinkEditor ) )
				return false;

			Size cellSizeInPixels = gridRow.GetCellSizeResolved( gridColumn );
			return this.ExportFormattedTextToCell( cellSizeInPixels , editor, exportValue, wordTableCellSettings );
		}
		
		private bool ExportFormattedTextToCell( HeaderBase header, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is FormattedLinkEditor ) )
				return false;

			Size cellSizeInPixels = Utilities.GetHeaderSize( header );
			return this.ExportFormattedTextToCell( cellSizeInPixels , editor, exportValue, wordTableCellSettings );
		}

		/// <summary>
		/// The value's string form is handed to the formatted-text writer, and a null value passes
		/// null.
		/// </summary>
		private bool ExportFormattedTextToCell( Size cellSizeInPixels, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is FormattedLinkEditor ) )
				return false;

			FormattedLinkEditor formattedLinkEditor = ( FormattedLinkEditor )editor;

			string formattedText = exportValue != null ? exportValue.ToString() : null;
	
			AppearanceData appData = wordTableCellSettings.AppData;

			TableCellVerticalMerge tableCellVerticalMerge = wordTableCellSettings.TableCellProperties.VerticalMerge;
			int cellColumnSpan = wordTableCellSettings.TableCellProperties.ColumnSpan;
			TableBorderStyle? tableBorderStyle = wordTableCellSettings.TableCellProperties.BorderProperties.Style;

			this.ExportFormattedTextTableCell( formattedText, wordTableCellSettings );
			
			return true;
		}

		/// <summary>
		/// Writes a group-by row as one table row: indentation cells from StartTableRow, then one
		/// cell with the description and summaries spanning the rest. The span is the band's
		/// columns including group-by columns minus the current depth; with 5 data columns, 2
		/// group-by columns and depth 1 it is 7 - 1 = 6, so the row fills all 7 columns.
		/// </summary>
		private void ExportGroupByRow( UltraGridGroupByRow row )
		{
			RowExportingEventArgs e = new RowExportingEventArgs( row );
			this.OnRowExporting( e );

			// A cancelled RowExporting writes nothing for the group-by row, including its summary
			// row.
			if ( e.Cancel )
				return;

			UltraGridBand band = row.Band;
			UltraGrid associatedGrid = band.Layout.Grid as UltraGrid;
			
			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, GridExportCache.PlaceholderType.Values );

			AppearanceData appDataForLayout = new AppearanceData();
			AppearancePropFlags flags = UltraGridWordWriter.ReportRelevantPropFlags;
			row.ResolveAppearance( ref appDataForLayout, flags );

			// Group-by rows always get a solid border, whatever the band's cell border style.
			TableBorderStyle borderStyleHeaderTable = Utilities.GetTableBorderStyle ( UIElementBorderStyle.Solid );
			bool isActivitionAllowed = ( Activation.NoEdit !=  row.Activation );
			UltraGridSummaryRow summaryRow = UltraGridSummaryRow.GetInGroupByRowSummaryContext( row );

			// We no longer need to exclude the descendant grid by rows from the export since we no longer
			// export each level of the hierarchy separately.
			//
			bool enterTableCellBlock = true;

			if ( enterTableCellBlock )
			{
				int rowHeightPixels = row.Height;
				float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );

				this.StartTableRow( false, rowHeightPoints, band );

				int logicalColumnCount = this.GetLogicalColumnCount( band, true );
				int cellColumnSpan = logicalColumnCount - this.currentDepth;
				
				WordTableCellSettings wordTableCellSettings = CreateWordTableCellSettings( cellColumnSpan, ref appDataForLayout, TableCellVerticalMerge.None, borderStyleHeaderTable );
				this.ExportTableCell( row.DescriptionWithSummaries, wordTableCellSettings );

				this.EndTableRow();

				// Check the display style so that the group by summaries are only exported as a separate
				// summary row when they are not displayed as text in the group by row.
				//
				if ( GroupBySummaryDisplayStyle.Text != band.GroupBySummaryDisplayStyleResolved && summaryRow != null )
				{
					this.ExportSummaryRow( summaryRow, row );
				}
			}
		}

		private void ExportHeaderRow( UltraGridExporterHelper ultraGridExporterHelper, UltraGridBand band )
		{
			HeaderRowExportingEventArgs e = new HeaderRowExportingEventArgs( band );
			this.OnHeaderRowExporting( e );

			if ( e.Cancel )
				return;

			this.ExportHeadersHelper( band );
		}

		/// <summary>
		/// Writes up to three kinds of header rows, each marked as a Word header row: a band
		/// caption spanning all of the band's columns, a group header row when groups are shown
		/// outside row layout, then one table row per logical row of column headers. Column headers
		/// that span several logical rows are vertically merged through
		/// CalculateTableCellVerticalMerge.
		/// </summary>
		private void ExportHeadersHelper( UltraGridBand band )
		{
			UltraGridLayout layout = band.Layout;
			
			// Get the BandInfo from the BandInfoCache for this band
			UIElementBorderStyle borderStyleHeader = band.BorderStyleHeaderResolved;
			TableBorderStyle borderStyleHeaderTable = Utilities.GetTableBorderStyle( borderStyleHeader ); 

			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, GridExportCache.PlaceholderType.ColumnHeaders );

			UltraGrid associatedGrid = band.Layout.Grid as UltraGrid;

			if ( band.HeaderVisible )
			{
				int rowHeightPixels = band.Header.Height;
				float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );

				this.StartTableRow( true, rowHeightPoints, band );
				
				string text = band.Header.Caption;
				// ColDims are boundaries, so Length - 1 is the band's column count and the caption
				// spans all of them.
				int columnSpanWordUnits = documentBandInfo.ColDims.Length - 1;
				this.ExportHeaderCell( band.Header, columnSpanWordUnits, HeaderTypes.BandHeader, TableCellVerticalMerge.None, borderStyleHeaderTable );
				
				this.EndTableRow();
			}
			
			// Group headers can be turned off even if there are groups.
			if ( band.GroupHeadersVisible && documentBandInfo.HasGroups && !band.UseRowLayout )
			{
				// The group header row takes its height from the first group's header.
				int rowHeightPixels = band.Groups[0].Header.Height;
				float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );

				this.StartTableRow( true, rowHeightPoints, band );
				
				foreach( UltraGridGroup group in documentBandInfo.GroupList )
				{
					string text = band.Header.Caption;
					int columnSpanWordUnits = documentBandInfo.GetGroupSpanX( group );
					this.ExportHeaderCell( group.Header, columnSpanWordUnits, HeaderTypes.GroupHeader, TableCellVerticalMerge.None, borderStyleHeaderTable );
				}
				
				this.EndTableRow();
			}

			// Column Headers
			int[] rowDimsForHeaderInterop = this.GridExportCache.GetRowDimsForHeader( documentBandInfo.Band );
			
			// Header row dims are boundaries too: entries 0, 20 and 45 give two logical rows of 20
			// and 25 pixels, converted to points.
			int upperLimit = rowDimsForHeaderInterop.Length - 1;
			for ( int logicalRowDimsIndex = 0; logicalRowDimsIndex < upperLimit; logicalRowDimsIndex++ )
			{
				// There is only one HeaderInterop object per logical row in a header
				int rowHeightPixels = rowDimsForHeaderInterop[logicalRowDimsIndex + 1] - rowDimsForHeaderInterop[logicalRowDimsIndex];
				float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );


				this.StartTableRow( true, rowHeightPoints, band );

				List<GridExportCache.DocumentHeaderInfo> headerInteropsInLogicalRow = documentBandInfo.GetItemsInLogicalRow( logicalRowDimsIndex );
				foreach( GridExportCache.DocumentHeaderInfo documentHeaderInfo in headerInteropsInLogicalRow ) 
				{
					GridExportCache.DocumentHeaderInfoType docmentSectionCellType = documentHeaderInfo.DocumentHeaderInfoType;

					// Determine verticalSpan
					TableCellVerticalMerge? tableCellVerticalMerge = this.CalculateTableCellVerticalMerge( documentHeaderInfo, logicalRowDimsIndex, ref docmentSectionCellType );
					if ( null == tableCellVerticalMerge )
						continue;

					HeaderBase header = documentHeaderInfo.Header;

					bool horizontalMerge = ( docmentSectionCellType != GridExportCache.DocumentHeaderInfoType.Blank );

					// Cell and Summary items belong to data and summary rows, so header rows skip
					// them; continuation rows of a merged header were turned into Blank and get an
					// empty cell with the band's header appearance.
					switch( docmentSectionCellType )
					{
						case GridExportCache.DocumentHeaderInfoType.Cell:
						case GridExportCache.DocumentHeaderInfoType.Summary:
							continue;
						case GridExportCache.DocumentHeaderInfoType.Header:
							this.ExportHeaderCell( header, documentHeaderInfo.SpanX, HeaderTypes.ColumnHeader, tableCellVerticalMerge.Value, borderStyleHeaderTable );
							continue;
						case GridExportCache.DocumentHeaderInfoType.Blank:
							{							
								AppearanceData appData = UltraGridWordWriter.ResolveHeaderAppearance( band );
								this.ExportBlankTableCell( documentHeaderInfo.SpanX, tableCellVerticalMerge.Value, appData );
							}
							continue;
						default:
							continue;
					}

				}

				// Ends the 'header' row
				this.EndTableRow();
			}
		}

		/// <summary>
		/// Takes the header and span from the cached layout item and defers to the main overload.
		/// </summary>
		private bool ExportHeaderCell( GridExportCache.DocumentHeaderInfo documentHeaderInfo, HeaderTypes headerType,
			TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle )
		{
			return this.ExportHeaderCell( documentHeaderInfo.Header, documentHeaderInfo.SpanX, headerType, tableCellVerticalMerge, tableBorderStyle );
		}

		/// <summary>
		/// Builds cell settings from the header's resolved appearance and raises
		/// HeaderCellExporting with them; the value to write is read back from the event arguments.
		/// With a header editor, specialised exporters are tried in order and the first that
		/// accepts the editor writes the cell; otherwise the value's text is written. It always
		/// returns true.
		/// </summary>
		private bool ExportHeaderCell( HeaderBase header, int columnSpan, HeaderTypes headerType, TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle )
		{
			AppearanceData appDataHeader = new AppearanceData();
			AppearancePropFlags headerFlags = UltraGridWordWriter.ReportRelevantPropFlags;
			header.ResolveAppearance( ref appDataHeader, headerFlags );
			WordTableCellSettings wordTableCellSettings = this.CreateWordTableCellSettings( columnSpan, ref appDataHeader, tableCellVerticalMerge, tableBorderStyle );

			HeaderCellExportingEventArgs e = new HeaderCellExportingEventArgs( header, headerType, wordTableCellSettings );
			this.OnHeaderCellExporting( e );
			object exportValue = e.ExportValue;

			if ( header.ShouldUseEditor )
			{
				EmbeddableEditorBase editor = header.EditorResolved;

				bool exported = false;
				// Checkbox-as-image is tried only for that style; otherwise toggle editors fall
				// through to the other exporters and finally to text.
				if ( this.CheckBoxExportStyle == CheckBoxExportStyle.Image )
				{
					exported = this.ExportToggleEditorToCell( header, editor, exportValue, wordTableCellSettings );
					if ( exported )
						return true;
				}

				exported = this.ExportImageRendererToCell( header, editor, exportValue, wordTableCellSettings );
				if ( exported )
					return true;

				exported = this.ExportFormattedTextToCell( header, editor, exportValue, wordTableCellSettings );
				if ( exported )
					return true;
				
				exported = this.ExportControlContainerEditorToCell( header, editor, exportValue, wordTableCellSettings );
				if ( exported )
					return true;
			}
			
			string text = exportValue != null ? exportValue.ToString() : string.Empty;
			this.ExportTableCell( text, wordTableCellSettings );

			return true;
		}

		/// <summary>
		/// Scales the image to the cell unless ScaleImage is Never or the cell has a zero
		/// dimension, and allows growing it only for ScaleImage.Always. A null image still yields a
		/// cell with an empty paragraph, and the method returns true for any image renderer.
		/// </summary>
		private bool ExportImageRendererToCell( UltraGridRow gridRow, UltraGridColumn gridColumn, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is EmbeddableImageRenderer ) )
				return false;

			EmbeddableImageRenderer imageRenderer = ( EmbeddableImageRenderer )editor;
			Image image = GridExportCache.GetImageRendererImage( gridRow, gridColumn, exportValue );
			if ( image != null && imageRenderer.ScaleImage != ScaleImage.Never )
			{
				Size sizePixels = gridRow.GetCellSizeResolved( gridColumn );
				if ( sizePixels.Width != 0 && sizePixels.Height != 0 )
				{
					bool maintainAspect = imageRenderer.MaintainAspectRatio;
					bool scaleBigger = imageRenderer.ScaleImage == ScaleImage.Always;
					image = Utilities.GetScaledImage( image, sizePixels, maintainAspect, scaleBigger );
				}
			}
			
			this.ExportTableCell( image, wordTableCellSettings );
			return true;
		}

		/// <summary>
		/// Same as the row overload, but the image and the target size come from the header.
		/// </summary>
		private bool ExportImageRendererToCell( HeaderBase header, EmbeddableEditorBase editor, object exportValue, WordTableCellSettings wordTableCellSettings )
		{
			if ( ! ( editor is EmbeddableImageRenderer ) )
				return false;

			EmbeddableImageRenderer imageRenderer = ( EmbeddableImageRenderer )editor;
			Image image = GridExportCache.GetImageRendererImage( header, exportValue );
			if ( image != null && imageRenderer.ScaleImage != ScaleImage.Never )
			{
				Size sizePixels = Utilities.GetHeaderSize( header );
				if ( sizePixels.Width != 0 && sizePixels.Height != 0 )
				{
					bool maintainAspect = imageRenderer.MaintainAspectRatio;
					bool scaleBigger = imageRenderer.ScaleImage == ScaleImage.Always;
					image = Utilities.GetScaledImage( image, sizePixels, maintainAspect, scaleBigger );
				}
			}
			
			this.ExportTableCell( image, wordTableCellSettings );
			return true;
		}

		/// <summary>
		/// Writes one data cell. Appearance is resolved for the row and column, alignments come
		/// from the editor kind through GetAlignments, and margins from the band;
		/// CellExportingEventArgs carry the settings, and GetCellExportValue prefers a value a
		/// handler set. The editor exporters are then tried in the same order as for headers before
		/// falling back to text.
		/// </summary>
		private bool ExportNormalCell( UltraGridRow gridRow, 
			GridExportCache.DocumentHeaderInfo documentHeaderInfo, 
			TableCellVerticalMerge tableCellVerticalMerge,
			TableBorderStyle tableBorderStyle )
		{
			UltraGridColumn gridColumn = documentHeaderInfo.Column;
			int columnSpan = documentHeaderInfo.SpanX;

			AppearanceData appData = new AppearanceData();
			AppearancePropFlags flags = UltraGridWordWriter.ReportRelevantPropFlags;
			gridRow.ResolveCellAppearance( gridColumn, ref appData, flags );

			// Summary rows get no editor, which sends them past every editor-specific exporter to
			// plain text.
			EmbeddableEditorBase editor = gridRow != null && gridColumn != null && !gridRow.IsSummaryRow 
				? gridRow.GetEditorResolved( gridColumn ) : null;

			UltraGridBand band = gridRow.Band;
			
			Padding? margins = Utilities.GetCellMargins( band );

			TableCellVerticalAlignment verticalAlignment;
			ParagraphAlignment paragraphAlignment;
			this.GetAlignments( editor, ref appData, out verticalAlignment, out paragraphAlignment );

			WordTableCellSettings wordTableCellSettings = this.CreateWordTableCellSettings( columnSpan, ref appData,
				tableCellVerticalMerge, tableBorderStyle, verticalAlignment, paragraphAlignment, margins );

			CellExportingEventArgs e = new CellExportingEventArgs( gridRow, gridColumn, wordTableCellSettings );
			this.OnCellExporting( e );
			object exportValue = GetCellExportValue( gridRow, gridColumn, e );

			bool exported = false;
			if ( this.CheckBoxExportStyle == CheckBoxExportStyle.Image )
			{
				exported = this.ExportToggleEditorToCell( gridRow, gridColumn, editor, exportValue, wordTableCellSettings );
				if ( exported )
					return true;
			}

			exported = this.ExportImageRendererToCell( gridRow, gridColumn, editor, exportValue, wordTableCellSettings );
			if ( exported )
				return true;

			exported = this.ExportFormattedTextToCell( gridRow, gridColumn, editor, exportValue, wordTableCellSettings );
			if ( exported )
				return true;

			exported = this.ExportControlContainerEditorToCell( gridRow, documentHeaderInfo, editor, exportValue, wordTableCellSettings );
			if ( exported )
				return true;

			string text = exportValue != null ? exportValue.ToString() : string.Empty;
	
			// If our editor is valid (is not nullified by the check) we need to use the
			// UltraGridColumn.GetCellText to get the proper text for the cell
			if ( editor != null )
			{
				// With an editor, the column's GetCellText builds the text from the value instead
				// of a raw ToString.
				text = gridColumn.GetCellText( gridRow, exportValue );
			}
			else
			{
				text = exportValue != null ? exportValue.ToString() : string.Empty;
			}

			this.ExportTableCell( text, wordTableCellSettings );
			return true;
		}

		/// <summary>
		/// Writes a data or summary row as one or more table rows, one per logical row of the
		/// band's layout, with heights from the row's own boundary positions. Items come from the
		/// cached per-logical-row lists and are merged vertically where they span rows; Summary
		/// items are skipped here, and header items inside the row layout use the cell border
		/// style.
		/// </summary>
		private void ExportNormalRow( UltraGridRow gridRow )
		{
			UltraGridBand band;
			
			RowExportingEventArgs e = new RowExportingEventArgs( gridRow );
			this.OnRowExporting( e );

			if ( e.Cancel )
				return;

			// Summary rows read the summaries placeholder layout; other rows read the values
			// layout.
			GridExportCache.PlaceholderType placeholderType = ( gridRow.IsSummaryRow ) ? GridExportCache.PlaceholderType.Summaries : GridExportCache.PlaceholderType.Values;

			band = gridRow.Band;
			UltraGridLayout layout = band.Layout;
			UltraGrid associatedGrid = band.Layout.Grid as UltraGrid;

			// Calculate the rows
			UIElementBorderStyle borderStyleCell = gridRow.BorderStyleCellResolved; 
			TableBorderStyle borderStyleCellTable = Utilities.GetTableBorderStyle ( borderStyleCell );

			// Calculate the rows
			UIElementBorderStyle borderStyleHeader = band.BorderStyleHeaderResolved; 
			TableBorderStyle borderStyleHeaderTable = Utilities.GetTableBorderStyle ( borderStyleHeader );

			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, placeholderType );

			int[] localRowDims = this.GridExportCache.GetRowDimsForRow( gridRow );

			int upperLimit = localRowDims.Length - 1;
			
			for ( int logicalRowDimsIndex = 0; logicalRowDimsIndex < upperLimit; logicalRowDimsIndex++ )
			{
				// Heights are differences of neighbouring boundaries, so entries 0, 18 and 40 give
				// rows of 18 and 22 pixels.
				int rowHeightPixels = localRowDims[logicalRowDimsIndex + 1] - localRowDims[logicalRowDimsIndex];
				float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );

				this.StartTableRow( false, rowHeightPoints, band );

				List<GridExportCache.DocumentHeaderInfo> headerInteropsInLogicalRow = documentBandInfo.GetItemsInLogicalRow( logicalRowDimsIndex );
				foreach( GridExportCache.DocumentHeaderInfo documentHeaderInfo in headerInteropsInLogicalRow ) 
				{
					GridExportCache.DocumentHeaderInfoType docmentSectionCellType = documentHeaderInfo.DocumentHeaderInfoType;

					// Determine verticalSpan
					TableCellVerticalMerge? tableCellVerticalMerge = this.CalculateTableCellVerticalMerge( documentHeaderInfo, logicalRowDimsIndex, ref docmentSectionCellType );
					if ( null == tableCellVerticalMerge )
						continue;

					UltraGridColumn gridColumn = documentHeaderInfo.Column;

					switch ( docmentSectionCellType )
					{
						case GridExportCache.DocumentHeaderInfoType.Summary:
							continue;
						case GridExportCache.DocumentHeaderInfoType.Cell:
							this.ExportNormalCell( gridRow, documentHeaderInfo, tableCellVerticalMerge.Value, borderStyleCellTable );
							continue;
						case GridExportCache.DocumentHeaderInfoType.Header:
							this.ExportHeaderCell( documentHeaderInfo, HeaderTypes.ColumnHeader, tableCellVerticalMerge.Value, borderStyleCellTable );
							continue;
						case GridExportCache.DocumentHeaderInfoType.Blank:
							this.ExportBlankTableCell( documentHeaderInfo.SpanX, tableCellVerticalMerge.Value );
							continue;
						default:
							continue;
					}
				}

				this.EndTableRow();
			}
		}

		/// <summary>
		/// Writes one blank one-column cell per level of currentDepth at the start of a table row.
		/// Positions below the previous row's depth continue the merge from above and new positions
		/// start one, so indentation under a group-by row forms one tall merged cell. Example:
		/// previous depth 1 and current depth 3 give Continue, Start, Start, and the stored depth
		/// becomes 3.
		/// </summary>
		private void ExportPreCellArea( UltraGridBand band, AppearanceData? appData )
		{
			for ( int j = 0; j < this.currentDepth; j++ )
			{
				TableCellVerticalMerge tableCellVerticalMerge;
				if ( j >= this.lastPreCellAreaDepth )
				{

					tableCellVerticalMerge = TableCellVerticalMerge.Start;
				}
				else
					tableCellVerticalMerge = TableCellVerticalMerge.Continue;

				this.ExportBlankTableCell(  1, tableCellVerticalMerge, appData );
			}
			lastPreCellAreaDepth = this.currentDepth;
		}

		/// <summary>
		/// Dispatches by row kind; summary rows reached here are passed no group-by row.
		/// </summary>
		private void ExportRow( UltraGridRow row )
		{
			if ( row.IsSummaryRow )
			{
				this.ExportSummaryRow( ( UltraGridSummaryRow )row, null );
			}
			else if ( row.IsGroupByRow )
			{
				this.ExportGroupByRow( ( UltraGridGroupByRow )row );
			}
			else
				this.ExportNormalRow( row );
		}

		/// <summary>
		/// Writes the summaries for one column position. No summaries give a blank cell with
		/// summary appearance, one gives a plain summary cell, and several are stacked in a
		/// one-column nested table inside a borderless cell. Each nested row gets an equal share of
		/// the summary row height by integer division, so 50 with 3 values gives 16 each.
		/// </summary>
		private void ExportSummaryCellHelper( UltraGridSummaryRow summaryRow, GridExportCache.DocumentHeaderInfo documentHeaderInfo,
			UltraGrid grid, TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle, UltraGridGroupByRow groupByRow )
		{
			UltraGridColumn gridColumn = documentHeaderInfo.Column;
			List<SummaryValue> summaryValues = this.GetSummaryValuesForColumn( summaryRow, gridColumn );
	
			int columnSpan = documentHeaderInfo.SpanX;

			int count = summaryValues.Count;
			if ( 0 == count )
			{
				AppearanceData resolvedSummaryCellAppearance = this.GetResolvedSummaryCellAppearance( summaryRow, null, groupByRow );
				this.ExportBlankTableCell( columnSpan, tableCellVerticalMerge, resolvedSummaryCellAppearance, tableBorderStyle, null );
			}
			else if ( 1 == count )
			{
				this.ExportSummaryCell( summaryRow, summaryValues[0], 0,
					columnSpan, tableCellVerticalMerge, tableBorderStyle, groupByRow );
			}
			else if ( count > 1 )
			{
				UltraGridBand band = summaryRow.Band;

				// Start a table cell where we can then print nested tables
				this.StartTableCell( columnSpan, tableCellVerticalMerge, null, 
					TableBorderStyle.None, TableBorderSides.None, Infragistics.Documents.Word.Padding.Empty );
				
				// Borderless, auto layout and full width of the host cell; the stacked summary
				// cells draw their own borders through forceBorderSides.
				TableProperties tableProperties = this.CreateTableProperties( TableBorderStyle.None, TableBorderSides.None );
				tableProperties.Layout = TableLayout.Auto;
				tableProperties.PreferredWidthAsPercentage = 100;

				this.wordDocumentWriter.StartTable( 1, tableProperties );

				int oldCurrentDepth = this.currentDepth;
				// Depth is zeroed so StartTableRow adds no indentation cells inside the nested
				// table, and the finally block restores it. Each nested row also records zero as
				// the last indentation depth, so the next outer row starts new vertical merges for
				// its indentation cells.
				this.currentDepth = 0;

				try
				{
					AppearanceData resolvedSummaryCellAppearance = this.GetResolvedSummaryCellAppearance( summaryRow, null, groupByRow );

					for ( int i = 0; i < count; i++ )
					{
						SummaryValue summaryValue = summaryValues[i];

						this.StartTableRow( false, summaryRow.Height / count, band, 
							resolvedSummaryCellAppearance );

						this.ExportSummaryCell( summaryRow, summaryValue, i,
							columnSpan, TableCellVerticalMerge.None, tableBorderStyle,
							groupByRow, true);

						this.EndTableRow();
					}
				}
				finally
				{
					this.currentDepth = oldCurrentDepth;
				}

				this.wordDocumentWriter.EndTable();
				this.EndTableCell();
			}
		}

		private void ExportSummaryCell( UltraGridSummaryRow summaryRow, SummaryValue summaryValue, int level,
			int columnSpan, TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle, UltraGridGroupByRow groupByRow )
		{
			this.ExportSummaryCell( summaryRow, summaryValue, level, columnSpan, tableCellVerticalMerge, tableBorderStyle, groupByRow, false );
		}

		/// <summary>
		/// Resolves the summary value's appearance and, inside a group-by row, fills the remaining
		/// flags from that row. forceBorderSides gives the cell borders on all sides, which the
		/// nested tables need because their own borders are off. The text comes from the
		/// SummaryCellExporting arguments.
		/// </summary>
		private void ExportSummaryCell( UltraGridSummaryRow summaryRow, SummaryValue summaryValue, int level,
			int columnSpan, TableCellVerticalMerge tableCellVerticalMerge, TableBorderStyle tableBorderStyle, UltraGridGroupByRow groupByRow,
			bool forceBorderSides)
		{
			AppearanceData appData = new AppearanceData();
			AppearancePropFlags flags = UltraGridWordWriter.ReportRelevantPropFlags;
			summaryValue.ResolveAppearance( summaryRow, ref appData, ref flags );

			if ( groupByRow != null && flags != 0 )
				groupByRow.ResolveAppearance( ref appData, flags );

			WordTableCellSettings wordTableCellSettings = this.CreateWordTableCellSettings( columnSpan, ref appData, tableCellVerticalMerge, tableBorderStyle );
			if ( forceBorderSides )
				wordTableCellSettings.TableCellProperties.BorderProperties.Sides = TableBorderSides.All;

			SummaryCellExportingEventArgs e = new SummaryCellExportingEventArgs( summaryValue, level, wordTableCellSettings );
			this.OnSummaryCellExporting( e );
			object exportValue = e.ExportValue;

			string text = exportValue != null ? exportValue.ToString() : string.Empty;
			this.ExportTableCell( text, wordTableCellSettings );
		}

		/// <summary>
		/// Writes up to three footer parts, each only when the collection reports a positive height
		/// for it: a caption row across the data columns, fixed summary rows laid out like data
		/// rows, and a free-form area as a three-column nested table. For summaries of a group-by
		/// row, the group-by row supplies the appearance of the indentation cells.
		/// </summary>
		private void ExportSummaryRow( UltraGridSummaryRow summaryRow, UltraGridGroupByRow groupByRow )
		{
			SummaryRowExportingEventArgs e = new SummaryRowExportingEventArgs( summaryRow );
			this.OnSummaryRowExporting( e );

			if ( e.Cancel )
				return;

			UltraGridBand band = summaryRow.Band;
			UltraGrid associatedGrid = band.Layout.Grid as UltraGrid;

			UIElementBorderStyle borderStyleCell = band.BorderStyleSummaryValueResolved;
			TableBorderStyle borderStyleCellTable = Utilities.GetTableBorderStyle( borderStyleCell );

			UIElementBorderStyle borderStyleSummary = band.BorderStyleSummaryFooterCaptionResolved;
			TableBorderStyle borderStyleSummaryTable = Utilities.GetTableBorderStyle( borderStyleSummary ); 

			UIElementBorderStyle borderStyleHeader = band.BorderStyleHeaderResolved;
			TableBorderStyle borderStyleHeaderTable = Utilities.GetTableBorderStyle( borderStyleHeader ); 

			// Calculate what footers we are displaying
			RowsCollection rows = summaryRow.ParentCollection;
			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( summaryRow );

			SummaryValuesCollection summaryValuesCollection = rows.SummaryValues;

			int captionHeight = summaryValuesCollection.GetCaptionAreaHeight( summaryRow );
			bool showCaptionArea = captionHeight > 0;
			
			int summaryV1Height = summaryValuesCollection.GetFixedFooterAreaHeight( summaryRow );
			bool showFixedFooterArea = summaryV1Height > 0;
			
			int summaryFreeFormHeight = summaryValuesCollection.GetFreeFormFooterAreaHeight( summaryRow );
			bool showFreeFormFooterArea = summaryFreeFormHeight > 0;

			AppearanceData? resolvedSummaryCellAppearance = null;
			if ( null != groupByRow )
			{
				// Raised before any footer row starts, so each footer row gets one more
				// indentation cell than the group-by row itself.
				this.currentDepth++;
				resolvedSummaryCellAppearance = this.GetResolvedSummaryCellAppearance( summaryRow, null, groupByRow );
			}

			if ( showCaptionArea )
			{
				// Caption footer row(s)
				float rowHeightPoints = Utilities.PixelsToPoints( captionHeight, false );

				this.StartTableRow( false, rowHeightPoints, band, resolvedSummaryCellAppearance );

				AppearanceData appDataCaption = new AppearanceData();
				AppearancePropFlags captionFlags = UltraGridWordWriter.ReportRelevantPropFlags;
				summaryValuesCollection.ResolveSummaryFooterCaptionAppearance( ref appDataCaption, ref captionFlags );
				string captionText = summaryValuesCollection.SummaryFooterCaptionResolved;

				// The caption spans the data columns only, the total minus the group-by columns,
				// so 9 total with 2 group-by columns gives 7.
				int gridLogicalColumnCount = this.GetGridLogicalColumnCount();
				
				WordTableCellSettings wordTableCellSettings = this.CreateWordTableCellSettings( gridLogicalColumnCount, ref appDataCaption,
					TableCellVerticalMerge.None, borderStyleSummaryTable );

				this.ExportTableCell( captionText, wordTableCellSettings );

				// Ends the 'footer caption' row
				this.EndTableRow();
			}

			if ( showFixedFooterArea )
			{
				// Fixed segment
				int[] rowDims = this.GridExportCache.GetRowDimsForRow( summaryRow );
				int[] groupByLogicalWordColDims = documentBandInfo.ColDims;

				int groupByLogicalWordColDimsCount = groupByLogicalWordColDims != null ? groupByLogicalWordColDims.Length - 1 : 0;
				int upperLimit = rowDims.Length - 1;
				for ( int logicalRowDimsIndex = 0; logicalRowDimsIndex < upperLimit; logicalRowDimsIndex++ )
				{
					int rowHeightPixels = rowDims[logicalRowDimsIndex + 1] - rowDims[logicalRowDimsIndex];
					float rowHeightPoints = Utilities.PixelsToPoints( rowHeightPixels, false );

					this.StartTableRow( false, rowHeightPoints, band, resolvedSummaryCellAppearance );


					List<GridExportCache.DocumentHeaderInfo> headerInteropsInLogicalRow = documentBandInfo.GetItemsInLogicalRow( logicalRowDimsIndex );
					foreach( GridExportCache.DocumentHeaderInfo documentHeaderInfo in headerInteropsInLogicalRow ) 
					{
						GridExportCache.DocumentHeaderInfoType docmentSectionCellType = documentHeaderInfo.DocumentHeaderInfoType;

						// Determine verticalSpan
						TableCellVerticalMerge? tableCellVerticalMerge = this.CalculateTableCellVerticalMerge( documentHeaderInfo, logicalRowDimsIndex, ref docmentSectionCellType );
						int columnSpan = documentHeaderInfo.SpanX;

						if ( null == tableCellVerticalMerge )
							continue;

						switch( docmentSectionCellType )
						{
							case GridExportCache.DocumentHeaderInfoType.Cell:
								continue;
							case GridExportCache.DocumentHeaderInfoType.Header:
							{
								HeaderBase header = documentHeaderInfo.Header;
								this.ExportHeaderCell( documentHeaderInfo, HeaderTypes.ColumnHeader, tableCellVerticalMerge.Value, borderStyleHeaderTable );
								continue;
							}
							case GridExportCache.DocumentHeaderInfoType.Blank:
							{							
								// Blank positions in the fixed footer take the resolved
								// summary-cell appearance rather than the header appearance used
								// in header rows.
								AppearanceData blankAppDataSummaryCell = this.GetResolvedSummaryCellAppearance( summaryRow, null, groupByRow );
								this.ExportBlankTableCell( columnSpan, tableCellVerticalMerge.Value, blankAppDataSummaryCell );
								continue;
							}
							case GridExportCache.DocumentHeaderInfoType.Summary:
							{
								UltraGridColumn gridColumn = documentHeaderInfo.Column;
								this.ExportSummaryCellHelper( summaryRow, documentHeaderInfo, associatedGrid, tableCellVerticalMerge.Value, borderStyleCellTable, groupByRow );
								continue;
							}
							default:
								continue;
						}
					}

					// Ends the 'fixed footer' row
					this.EndTableRow();
				}
			}

			if ( showFreeFormFooterArea )
			{
				// Free-form footer row(s)
				int gridLogicalColumnCount = this.GetLogicalColumnCount( band, true );
				// The span is all columns including group-by ones minus the indentation cells
				// already written, so the row covers the full table width.
				int columnSpan = gridLogicalColumnCount - this.currentDepth;

				this.StartTableRow( false, null, band, resolvedSummaryCellAppearance );
				
				this.StartTableCell( columnSpan, TableCellVerticalMerge.None, null, borderStyleCellTable, null, 
					Infragistics.Documents.Word.Padding.Empty );
				// The nested table has three columns for the left, center and right positions,
				// takes the full width of the host cell and has no borders of its own.
				TableProperties tableProperties = this.CreateTableProperties( TableBorderStyle.None, TableBorderSides.None );
				tableProperties.PreferredWidthAsPercentage = 100;
				tableProperties.Layout = TableLayout.Auto;

				this.wordDocumentWriter.StartTable( 3, tableProperties );
		
				int oldCurrentDepth = this.currentDepth;
				this.currentDepth = 0;
				try
				{
					int index = 0;
					SummaryValue summaryValueLeft = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Left, null, index, summaryRow );
					SummaryValue summaryValueCenter = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Center, null, index, summaryRow );
					SummaryValue summaryValueRight = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Right, null, index, summaryRow );

					// Pulls the Left, Center and Right summaries at each line index and stops at
					// the first index where all three are absent; an absent one becomes a blank
					// cell so each nested row still has three cells.
					while ( summaryValueLeft != null || summaryValueCenter != null || summaryValueRight != null )
					{
						int rowHeight = summaryValuesCollection.GetFreeFormSummaryLineHeight( index, summaryRow );
						this.StartTableRow( false, ( float ) rowHeight, band );

						// left
						this.ExportFreeFormSummaryCell( summaryValueLeft, summaryRow, index, borderStyleCellTable, groupByRow );
						
						// center
						this.ExportFreeFormSummaryCell( summaryValueCenter, summaryRow, index, borderStyleCellTable, groupByRow );

						// right
						this.ExportFreeFormSummaryCell( summaryValueRight, summaryRow, index, borderStyleCellTable, groupByRow );

						this.EndTableRow();

						index++;

						summaryValueLeft = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Left, null, index, summaryRow );
						summaryValueCenter = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Center, null, index, summaryRow );
						summaryValueRight = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.Right, null, index, summaryRow );
					}
				}
				finally
				{
					this.currentDepth = oldCurrentDepth;
				}

				this.wordDocumentWriter.EndTable();
				this.EndTableCell();
				
				this.EndTableRow();
			}

			// Undoes the increment made above for group-by summaries.
			if ( null != groupByRow )
			{
				this.currentDepth--;
			}
		}

		private void ExportFreeFormSummaryCell( SummaryValue summaryValue, UltraGridSummaryRow summaryRow, int level, TableBorderStyle tableBorderStyle, UltraGridGroupByRow groupByRow )
		{
			if ( null != summaryValue )
			{
				this.ExportSummaryCell( summaryRow, summaryValue, level,
					1, TableCellVerticalMerge.None,
					tableBorderStyle, groupByRow, true );
			}
			else
			{
				AppearanceData resolvedSummaryCellAppearance = this.GetResolvedSummaryCellAppearance( summaryRow, null, groupByRow );
				this.ExportBlankTableCell( 1, TableCellVerticalMerge.None, resolvedSummaryCellAppearance );
			}
		}

		/// <summary>
		/// Writes a text cell and, when the appearance carries an image, an anchored picture in the
		/// same paragraph with text wrapping around it. GetTextPlacement sets the anchor's main
		/// alignment and a padding of 2.0 on one side, and the image's own alignment then sets the
		/// other axis. Null or empty text writes only the picture, if there is one.
		/// </summary>
		private void ExportTableCell( string text, WordTableCellSettings wordTableCellSettings )
		{
			this.StartTableCell( wordTableCellSettings.TableCellProperties );

			bool hasText = !string.IsNullOrEmpty( text );

			AppearanceData appData = wordTableCellSettings.AppData;
			Image image = this.GraphicsCache.GetImage( ref appData );
			bool hasImage = image != null;

			this.wordDocumentWriter.StartParagraph( wordTableCellSettings.ParagraphProperties );

			HAlign imageHAlign = appData.ImageHAlign == HAlign.Default ? HAlign.Left : appData.ImageHAlign;
			VAlign imageVAlign = appData.ImageVAlign == VAlign.Default ? VAlign.Middle : appData.ImageVAlign;
			HAlign textHAlign = appData.TextHAlign == HAlign.Default ? HAlign.Left : appData.TextHAlign;
			VAlign textVAlign = appData.TextVAlign == VAlign.Default ? VAlign.Top : appData.TextVAlign;
			
			TextPlacement textPlacement = this.GetTextPlacement( ref appData );

			if ( hasImage )
			{
				AnchorHorizontalAlignment horizontalAlignment = AnchorHorizontalAlignment.Left;
				AnchorVerticalAlignment verticalAlignment = AnchorVerticalAlignment.Middle;
				Padding? padding = null;
				switch( textPlacement )
				{
					case TextPlacement.Above:
						verticalAlignment = AnchorVerticalAlignment.Bottom;
						padding = new Padding( 0, 2.0F, 0, 0 );
						break;
					case TextPlacement.Right:
						horizontalAlignment = AnchorHorizontalAlignment.Right;
						padding = new Padding( 2.0F, 0, 0, 0 );
						break;
					case TextPlacement.Below:
						verticalAlignment = AnchorVerticalAlignment.Top;
						padding = new Padding( 0, 0, 0, 2.0F );
						break;
					case TextPlacement.Left:
						horizontalAlignment = AnchorHorizontalAlignment.Left;
						padding = new Padding( 0, 0, 2.0F, 0 );
						break;
				}

				// For text above or below, the image's horizontal alignment picks the anchor's
				// horizontal position, Left and Right mapping directly and anything else
				// centering; for text left or right, its vertical alignment picks top, bottom or
				// middle.
				switch( textPlacement )
				{
					case TextPlacement.Above:
					case TextPlacement.Below:
						switch( imageHAlign )
						{
							case HAlign.Left:
								horizontalAlignment = AnchorHorizontalAlignment.Left;
								break;
							case HAlign.Right:
								horizontalAlignment = AnchorHorizontalAlignment.Right;
								break;
							case HAlign.Center:
							default:
								horizontalAlignment = AnchorHorizontalAlignment.Center;
								break;
						}
						break;
					case TextPlacement.Right:
					case TextPlacement.Left:
						switch ( imageVAlign )
						{
							case VAlign.Bottom:
								verticalAlignment = AnchorVerticalAlignment.Bottom;
								break;
							case VAlign.Top:
								verticalAlignment = AnchorVerticalAlignment.Top;
								break;
							default:
								verticalAlignment = AnchorVerticalAlignment.Middle;
								break;
						}
						break;
				}

				AnchoredPicture anchoredPicture = this.wordDocumentWriter.CreateAnchoredPicture( image );
				if ( padding.HasValue )
					anchoredPicture.TextPadding = padding.Value;

				anchoredPicture.TextWrapping = AnchorTextWrapping.Around;
				anchoredPicture.HorizontalAlignment = horizontalAlignment;
				anchoredPicture.VerticalAlignment = verticalAlignment;

				this.wordDocumentWriter.AddAnchoredPicture( anchoredPicture );
			}
			
			if ( hasText )
				this.wordDocumentWriter.AddTextRun( text, wordTableCellSettings.Font );

			this.wordDocumentWriter.EndParagraph();

			this.EndTableCell();
		}

		/// <summary>
		/// A null image still writes a cell with an empty paragraph, so the table keeps its shape.
		/// </summary>
		private void ExportTableCell( Image image, WordTableCellSettings wordTableCellSettings )
		{
			AppearanceData appData = wordTableCellSettings.AppData;

			// These defaults were pulled out of UltraGridExcelExport
			HAlign hAlign = appData.ImageHAlign == HAlign.Default ? HAlign.Left : appData.ImageHAlign;
			VAlign vAlign = appData.ImageVAlign == VAlign.Default ? VAlign.Middle : appData.ImageVAlign;

			this.StartTableCell( wordTableCellSettings.TableCellProperties );

			this.wordDocumentWriter.StartParagraph( wordTableCellSettings.ParagraphProperties );

			if ( null != image )
			{
				InlinePicture inlinePicture = this.wordDocumentWriter.CreateInlinePicture( image );
				this.wordDocumentWriter.AddInlinePicture( inlinePicture );
			}

			this.wordDocumentWriter.EndParagraph();

			this.EndTableCell();
		}

		/// <summary>
		/// Picks the alignment source by editor kind: a checkbox exported as an image uses its
		/// CheckAlign, an image renderer the image alignment, a control container with a rendering
		/// control is centered both ways, and anything else uses the text alignment.
		/// </summary>
		private void GetAlignments( EmbeddableEditorBase editor,
			ref AppearanceData appData,
			out TableCellVerticalAlignment verticalAlignment,
			out ParagraphAlignment paragraphAlignment
			)
		{
			HAlign hAlign;
			VAlign vAlign;
			if ( editor is CheckEditor && this.CheckBoxExportStyle == CheckBoxExportStyle.Image )
			{
				// We need to handle the checkbox alignment special
				CheckEditor checkEditor = ( CheckEditor )editor;
				hAlign = Utilities.GetHAlign( checkEditor.CheckAlign );
				vAlign = Utilities.GetVAlign( checkEditor.CheckAlign );
			}
			else if ( editor is EmbeddableImageRenderer )
			{
				hAlign = appData.ImageHAlign;
				vAlign = appData.ImageVAlign;
			}
			else if ( editor is ControlContainerEditor && ( ( ControlContainerEditor )editor ).RenderingControl != null ) 
			{
				hAlign = HAlign.Center;
				vAlign = VAlign.Middle;
			}
			else
			{
				hAlign = appData.TextHAlign;
				vAlign = appData.TextVAlign;
			}

			paragraphAlignment = Utilities.GetParagraphAlignment( hAlign );
			verticalAlignment = Utilities.GetTableCellVerticalAlignment( vAlign );
		}

		private int GetBandIndentInPixels( UltraGridBand band )
		{
			return band.GetExtent( BandOrigin.PreRowArea ) - band.GetExtent( BandOrigin.RowSelector );
		}

		private float GetBandIndentInPoints( UltraGridBand band )
		{
			int bandIndent = this.GetBandIndentInPixels( band );
			return Utilities.PixelsToPoints( bandIndent, true );
		}

		/// <summary>
		/// A value set by a CellExporting handler wins. Otherwise a normal row yields its cell
		/// value, and a summary row yields the text of the first summary positioned at this column,
		/// or null when there is none.
		/// </summary>
		private object GetCellExportValue( UltraGridRow gridRow, UltraGridColumn gridColumn, CellExportingEventArgs args)
		{
			object exportValue;
			if (args == null || !args.IsExportValueSet)
			{
				if ( !gridRow.IsSummaryRow )
				{
					exportValue = gridRow.GetCellValue(gridColumn);
				}
				else
				{
					// The gridColumn is required to find the corresponding summaryValue else it would be null
					SummaryValue summaryValue = gridRow.ParentCollection.SummaryValues.GetSummaryValueFromPosition(SummaryPosition.UseSummaryPositionColumn, gridColumn, 0 );
					if (summaryValue != null)
						exportValue = summaryValue.SummaryText;
					else
						exportValue = null;
				}
			}
			else
			{
				exportValue = args.ExportValue;
			}

			return exportValue;
		}

		/// <summary>
		/// Without a toggle editor the state is Indeterminate; otherwise the editor maps the value
		/// to a state in the context of the row and column owner.
		/// </summary>
		private System.Windows.Forms.CheckState GetCheckState( UltraGridRow gridRow, UltraGridColumn gridColumn, object exportValue )
		{
			ToggleEditorBase toggleEditor = gridRow.GetEditorResolved( gridColumn ) as ToggleEditorBase;
			if ( null == toggleEditor )
				return System.Windows.Forms.CheckState.Indeterminate;

			EmbeddableEditorOwnerBase ownerBase;
			object ownerContext;
			Infragistics.Win.UltraWinGrid.GridExportCache.GetOwnerInfo( gridRow, gridColumn, out ownerBase, out ownerContext );
			return toggleEditor.GetOwnerCheckState( exportValue, ownerBase, ownerContext );
		}
		
		private System.Windows.Forms.CheckState GetCheckState( HeaderBase header, object exportValue )
		{
			ToggleEditorBase toggleEditor = header.EditorResolved as ToggleEditorBase;
			if ( null == toggleEditor )
				return System.Windows.Forms.CheckState.Indeterminate;

			EmbeddableEditorOwnerBase ownerBase;
			object ownerContext;
			Infragistics.Win.UltraWinGrid.GridExportCache.GetOwnerInfo( header, out ownerBase, out ownerContext );
			return toggleEditor.GetOwnerCheckState( exportValue, ownerBase, ownerContext );
		}

		/// <summary>
		/// Counts columns from the band's header boundaries and can add the group-by indentation
		/// columns, so 6 boundaries and 2 group-by columns give 5 + 2 = 7.
		/// </summary>
		private int GetLogicalColumnCount( UltraGridBand band, bool includeGroupByIndentationColumns )
		{
			GridExportCache.DocumentBandInfo documentBandInfo = this.GridExportCache.GetDocumentBandInfo( band, GridExportCache.PlaceholderType.ColumnHeaders );
			int logicalColumnCount = documentBandInfo.ColDims.Length - 1;
			if ( includeGroupByIndentationColumns )
				logicalColumnCount += documentBandInfo.GroupByColumnCount; // For the group by indentation columns
			return logicalColumnCount;
		}

		private int GetMaxHierarchyLevel( UltraGridLayout layout )
		{
			int maxHierarchyLevel = 0;
			using ( BandEnumerator bands = layout.Bands.GetEnumerator() )
			{
				while ( bands.MoveNext() )
				{
					UltraGridBand band = bands.Current;
					maxHierarchyLevel = maxHierarchyLevel + 1 + band.Columns.Count;
				}
			}
			return maxHierarchyLevel;
		}

		/// <summary>
		/// Queries positions 0, 1, 2 and so on until the first null, so the result stops at the
		/// first gap and is empty when position 0 holds no summary.
		/// </summary>
		private List<SummaryValue> GetSummaryValuesForColumn( UltraGridSummaryRow summaryRow, UltraGridColumn gridColumn )
		{
			List<SummaryValue> summaryValues = new List<SummaryValue>();

			// We need to get all the SummaryValues for the current column.
			// Here's a slightly sloppy, but working way to do it. (the easy way -- not the "right" way (which would involve 
			// cloning the internal methods for summary positioning) )
			SummaryValue summaryValue;
			SummaryValuesCollection summaryValuesCollection = summaryRow.ParentCollection.SummaryValues;
			int i = 0;
			do
			{
				summaryValue = summaryValuesCollection.GetSummaryValueFromPosition( SummaryPosition.UseSummaryPositionColumn, gridColumn, i, summaryRow );
				if ( summaryValue != null )
					summaryValues.Add( summaryValue );

				i++;
			}
			while ( summaryValue != null );

			return summaryValues;
		}

		private AppearanceData GetResolvedLayoutAppearance( UltraGridLayout exportLayout )
		{
			AppearanceData appDataLayout = new AppearanceData();
			AppearancePropFlags layoutFlags = UltraGridWordWriter.ReportRelevantPropFlags;
			exportLayout.ResolveLayoutAppearance( ref appDataLayout, ref layoutFlags, false );

			return appDataLayout;
		}

		/// <summary>
		/// Starts from the summary value, if any; a fully transparent back color is replaced by
		/// Color.Empty and its flag put back so the fallback can supply it. The flags still set are
		/// then resolved from the group-by row when there is one, otherwise from the footer
		/// appearance of the owning summary collection.
		/// </summary>
		private AppearanceData GetResolvedSummaryCellAppearance( UltraGridSummaryRow summaryRow, SummaryValue summaryValue, UltraGridGroupByRow groupByRow )
		{
			AppearanceData appData = new AppearanceData();
			AppearancePropFlags flags = UltraGridWordWriter.ReportRelevantPropFlags;

			if ( summaryValue != null )
			{
				summaryValue.ResolveAppearance( summaryRow, ref appData, ref flags );
				if ( appData.BackColor.A == 0 )
				{
					appData.BackColor = Color.Empty;
					flags |= AppearancePropFlags.BackColor;
				}
			}

			if ( flags != 0 )
			{
				if ( null != groupByRow )
					groupByRow.ResolveAppearance( ref appData, flags );
				else
				{
					SummaryValuesCollection summaryValuesCollection;
					if ( null != summaryValue )
						summaryValuesCollection = summaryValue.ParentCollection;
					else
					{
						RowsCollection rows = summaryRow.ParentCollection;
						summaryValuesCollection = rows.SummaryValues;
					}

					summaryValuesCollection.ResolveSummaryFooterAppearance( summaryRow, ref appData, ref flags );
				}
			}

			return appData;
		}

		/// <summary>
		/// Maps Default alignments to Left and Middle for the image and to Left and Top for the
		/// text, then picks a placement. If either is centered horizontally, the order of the two
		/// vertical values picks Above or Below; if both share a horizontal side, Right only when
		/// both are Right, else Left; otherwise the order of the horizontal values decides.
		/// Defaults give image Left and text Left, hence Left.
		/// </summary>
		private TextPlacement GetTextPlacement( ref AppearanceData appData )
		{
			HAlign imageHAlign = appData.ImageHAlign == HAlign.Default ? HAlign.Left : appData.ImageHAlign;
			VAlign imageVAlign = appData.ImageVAlign == VAlign.Default ? VAlign.Middle : appData.ImageVAlign;
			HAlign textHAlign = appData.TextHAlign == HAlign.Default ? HAlign.Left : appData.TextHAlign;
			VAlign textVAlign = appData.TextVAlign == VAlign.Default ? VAlign.Top : appData.TextVAlign;

			
			if ( imageHAlign == HAlign.Center || textHAlign == HAlign.Center )
			{
				if ( textVAlign < imageVAlign )
					return TextPlacement.Above;
				else
					return TextPlacement.Below;
			}
			else
			{
				if ( textHAlign == imageHAlign )
				{
					if ( textHAlign == HAlign.Right )
						return TextPlacement.Right;
					else
						return TextPlacement.Left;
				}
				else if ( textHAlign < imageHAlign )
				{
					return TextPlacement.Right;
				}
				else
					return TextPlacement.Left;
			}
		}

		internal void InitializeExportLayoutInternal(UltraGridLayout exportLayout)
		{
			// The grid resets these properties during printing/exporting and then reapplies them after
			// the process is complete. However, It has been discovered that this causes the properties
			// to be reset on the layout/band after a printing/exporting is completed - which is not the 
			// desired behavior.
			// The best solution so far is to simply reset these properties when printing/exporting to avoid 
			// any unexpected behavior.
			
			// Just reset them since we don't really use them anyway...
			exportLayout.Override.ResetBorderStyleCell();
			exportLayout.Override.ResetBorderStyleRow();			
		}


		/// <summary>
		/// The table geometry comes from the first band only; if no table could be started, nothing
		/// more is written here. With an empty row collection the row callbacks cannot trigger a
		/// header row, so the first band's header row is written directly.
		/// </summary>
		private void InitializeWordDocument( UltraGridExporterHelper ultraGridExporterHelper, UltraGridLayout exportLayout )
		{
			bool exported = CreateReportTable( ultraGridExporterHelper, exportLayout.Bands[0] );
			if ( !exported )
				return;

			// Repeat the headers on top. This is only applicable for top level.
			this.ExportFixedHeadersOnTop( ultraGridExporterHelper, exportLayout );

			if ( exportLayout.Rows.Count == 0 )
				this.ExportHeaderRow( ultraGridExporterHelper, exportLayout.Bands[0] );
		}

		/// <summary>
		/// Auto-resizing uses visible rows, and chaptered and multi-line columns keep their width.
		/// </summary>
		private void PrepareLayoutBeforeExportStarted( UltraGridLayout exportLayout )
		{
			// Make necessary alterations to the export layout
			this.InitializeExportLayoutInternal( exportLayout );

			if ( this.AutoSizeColumns )
			{
				using( BandEnumerator bands = exportLayout.Bands.GetEnumerator() )
				{
					while ( bands.MoveNext() )
					{
						UltraGridBand band = bands.Current;
						if ( band.Hidden )
							continue;

						using ( ColumnEnumerator columns = band.Columns.GetEnumerator() )
						{
							while ( columns.MoveNext() )
							{
								UltraGridColumn column = columns.Current;
								if ( column.IsChaptered || column.CellMultiLineResolved == DefaultableBoolean.True)
									continue;

								column.PerformAutoResize( PerformAutoSizeType.VisibleRows );
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Simplifies the export layout into one flat table: vertical band layout, no auto fit,
		/// filter rows, expansion indicators or row selectors, and a maximum band depth of one.
		/// Child bands are hidden and the top band loses card view and column scroll regions. This
		/// runs after ExportStarted, so these settings replace any values handlers gave them.
		/// </summary>
		private void PrepareLayoutAfterExportStarted( UltraGridLayout exportLayout )
		{
			// Export does not support the horizontal band view style
			if ( ViewStyleBand.Horizontal == exportLayout.ViewStyleBand )
				exportLayout.ViewStyleBand = ViewStyleBand.Vertical;

			// auto fit doesn't work when using the ExportHelper since ExportHelper fakes out the drop-in element,
			// which the autofit uses to calculate the extents.
			exportLayout.AutoFitStyle = AutoFitStyle.None;

			// set allow row filtering of the export layout to default so that the
			// filter row does not appear.
			// also set ExpansionIndicator to none.
			exportLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False;
			exportLayout.Override.ExpansionIndicator = ShowExpansionIndicator.Never;

			exportLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;


			// only the top level band is exported
			exportLayout.MaxBandDepth = 1;

			// Hide all the bands except the top level band
			//
			int i;
			// Runs only when the top band has child bands; every band after index 0 is then hidden
			// so its rows are not exported.
			if ( exportLayout.Bands[0].HasChildBands( true ) )
			{
				for ( i = 1; i < exportLayout.Bands.Count; i++ )
				{
					exportLayout.Bands[i].Hidden = true;
				}
			}


			// Adjust the top level band for exporting
			using ( BandEnumerator bands = exportLayout.Bands.GetEnumerator() )
			{
				while ( bands.MoveNext() )
				{
					UltraGridBand band = bands.Current;

					if ( band.Index == 0 )
					{
						// We don't some of the fancier abilities of the top level band that we
						// export.
						//
						band.CardView = false;
						band.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False;

						band.Override.ExpansionIndicator = ShowExpansionIndicator.Never;

						bool bandContainsLayoutRows = band.UseRowLayout;
						foreach( UltraGridColumn column in band.Columns )
						{
							column.Header.ExclusiveColScrollRegion = null;
							 
							// Insets are being applied twice to cell and label text in the printed/exported report.
							// To fix this, we need to reset the LabelInsets and CellInsets of the band's RowLayoutColumnInfo objects.
							if ( bandContainsLayoutRows )
							{
								column.RowLayoutColumnInfo.LabelInsets.Reset();
								column.RowLayoutColumnInfo.CellInsets.Reset();
							}
						}

						// Ensure that the export layout will size its rows based on the contents of their cells, which
						// is necessary for export to work properly.
						if ( AutoSizeRows )
						{
							band.Override.RowSizing = RowSizing.AutoFree;
						}

						band.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False;
					}
				}
			}

			// Position and size information can lose validity during printing, so make sure
			// the elements of the export layout are up to date.
			//
			exportLayout.UIElement.VerifyChildElements( true );
		}

		/// <summary>
		/// Converts pixels to points, then to the current writer's unit, so it only works while an
		/// export has set the writer field.
		/// </summary>
		private float PixelsToWordUnits( int sizeInPixels, bool horizontal )
		{
			float sizeInPoints = Utilities.PixelsToPoints( sizeInPixels, horizontal );
			return WordDocumentWriter.ConvertUnits( sizeInPoints, UnitOfMeasurement.Point, this.wordDocumentWriter.Unit );
		}

		private SizeF PixelsToWordUnits( Size sizeInPixels )
		{
			SizeF sizeInPoints = Utilities.PixelsToPoints( sizeInPixels );
			sizeInPoints.Width = WordDocumentWriter.ConvertUnits( sizeInPoints.Width, UnitOfMeasurement.Point, this.wordDocumentWriter.Unit );
			sizeInPoints.Height = WordDocumentWriter.ConvertUnits( sizeInPoints.Height, UnitOfMeasurement.Point, this.wordDocumentWriter.Unit );
			return sizeInPoints;
		}

		/// <summary>
		/// Resolves header-context appearance at band level, for blank header continuation cells
		/// that have no header object of their own.
		/// </summary>
		private static AppearanceData ResolveHeaderAppearance( UltraGridBand band )
		{
			AppearanceData appData = new AppearanceData();
			AppearancePropFlags propFlags = UltraGridWordWriter.ReportRelevantPropFlags;

			ResolveAppearanceContext context = new ResolveAppearanceContext( typeof( HeaderBase ), propFlags );
			band.ResolveAppearance( ref appData, ref context );

			return appData;
		}

		/// <summary>
		/// Column headers are written inline for an island only if its rows are not group-by rows,
		/// the band has visible groups or headers on top, headers are not fixed on top
		/// (ExportFixedHeadersOnTop writes those), labels are not combined with cell data, and,
		/// under OncePerGroupedRowIsland placement, the island has no header yet.
		/// </summary>
		private bool ShouldIslandShowColumnHeaders( RowsCollection rows )
		{
			// We should not export the column headers inlined if we are exporting a GroupByRow collection.
			if (rows.IsGroupByRows)
				return false;
			
			UltraGridBand band = rows.Band;
			if ( !this.GridExportCache.HasVisibleGroupsOrColumnHeadersOnTop( band ) )
				return false;

			UltraGridLayout exportLayout = band.Layout;

			if ( band.HeaderPlacementResolved == HeaderPlacement.FixedOnTop )
				return false;

			if ( band.UseRowLayout && band.RowLayoutLabelStyle == RowLayoutLabelStyle.WithCellData )
				return false;

			bool islandAlreadyHasHeader = (
				( band.HeaderPlacementResolved == HeaderPlacement.OncePerGroupedRowIsland ) &&
				( this.GridExportCache.DoesIslandHaveHeader ( rows ) == true ) );
			
			if ( islandAlreadyHasHeader )
				return false;

			return true;
		}

		private void StartTableCell( int columnSpan, TableCellVerticalMerge tableCellVerticalMerge, 
			AppearanceData? appData, TableBorderStyle? tableBorderStyle, TableBorderSides? tableBorderSides, Padding? margins )
		{
			TableCellProperties tableCellProperties = this.CreateTableCellProperties( columnSpan, tableCellVerticalMerge, appData, tableBorderStyle, tableBorderSides, margins );
			this.wordDocumentWriter.StartTableCell( tableCellProperties );
		}

		private void StartTableCell( TableCellProperties tableCellProperties )
		{
			this.wordDocumentWriter.StartTableCell( tableCellProperties );
		}

		private void StartTableRow( bool isHeaderRow, float? rowHeight, UltraGridBand band )
		{
			this.StartTableRow( isHeaderRow, rowHeight, band, null );
		}

		/// <summary>
		/// Rows may not break across pages and are marked as header rows when asked; the
		/// indentation cells for currentDepth are written right after the row starts, so each
		/// caller's first cell follows them.
		/// </summary>
		private void StartTableRow( bool isHeaderRow, float? rowHeight, UltraGridBand band, AppearanceData? preCellAreaAppData )
		{
			TableRowProperties tableRowProperties = this.wordDocumentWriter.CreateTableRowProperties();

			RowHeightRule rowHeightRule = RowHeightRule.Auto;
			if ( rowHeightRule != RowHeightRule.Auto )
				tableRowProperties.Height = rowHeight;

			if ( isHeaderRow )
				tableRowProperties.IsHeaderRow = isHeaderRow;

			tableRowProperties.AllowPageBreak = false;

			this.wordDocumentWriter.StartTableRow( tableRowProperties );

			this.ExportPreCellArea( band, preCellAreaAppData );
		}

		/// <summary>
		/// Caps the table at MaxPageWidthInches by scaling every width by the same factor when the
		/// total is wider, so a total of 44 inches gives a factor of 0.5; narrower tables are
		/// unchanged.
		/// </summary>
		private void VerifyColumnWidthSizes( List<float> columnWidthsInWordUnits )
		{
			// Get summation of the widths of the columns
			float totalWidthInWordUnits = 0;
			for ( int i = 0, count = columnWidthsInWordUnits.Count; i < count; i++ )
			{
				totalWidthInWordUnits += columnWidthsInWordUnits[i];
			}
			
			// The total width in whatever word units we are currently using
			// is converted to inches
			UnitOfMeasurement originalUnit = this.wordDocumentWriter.Unit;
			float totalWidthInInches = WordDocumentWriter.ConvertUnits( totalWidthInWordUnits,
				originalUnit, UnitOfMeasurement.Inch );
				
			
			if ( totalWidthInInches > MaxPageWidthInches )
			{
				float scaleFactor = MaxPageWidthInches / totalWidthInInches;
				for (int i = 0, count = columnWidthsInWordUnits.Count; i < count; i++)
				{
					columnWidthsInWordUnits[i] *= scaleFactor;
				}
			}
		}

		/// <summary>
		/// The document is started when this class created the writer, or when a caller's writer is
		/// not yet open; an already open caller's writer is written into as it is.
		/// </summary>
		private void VerifyDocumentOpen( UltraGridExporterHelper ultraGridExporterHelper )
		{
			if ( ultraGridExporterHelper.WordDocumentWriterWasCreatedByExporter ||
			     ( this.wordDocumentWriter.WriterState & WordWriterState.Open ) != WordWriterState.Open )
				this.wordDocumentWriter.StartDocument();
		}

		#region Export

		/// <summary>
		/// The file and stream overloads create the writer, so the exporter owns it and ends,
		/// closes and disposes it when the export finishes.
		/// </summary>
		public void Export(UltraGrid grid, string fileName)
		{
			// Create a new document
			this.Export( grid, WordDocumentWriter.Create( fileName ) , true);
		}

		public void Export(UltraGrid grid, System.IO.Stream stream )
		{
			// Create a new document
			this.Export( grid, WordDocumentWriter.Create( stream ), true );
		}

		/// <summary>
		/// A caller-supplied writer is only written to; ending, closing and disposing it stays with
		/// the caller.
		/// </summary>
		public void Export(UltraGrid grid, Infragistics.Documents.Word.WordDocumentWriter wordDocumentWriter )
		{
			this.Export( grid, wordDocumentWriter, false);
		}

		private void Export( UltraGrid grid, Infragistics.Documents.Word.WordDocumentWriter wordDocumentWriter,
			bool wordDocumentWriterWasCreatedByExporter)
		{
			this.ExportHelper( grid, wordDocumentWriter, wordDocumentWriterWasCreatedByExporter, false );
		}
		#endregion // Export
		#region ExportAsync

		/// <summary>
		/// Same ownership rules as Export, but the grid runs its export asynchronously, and
		/// BeginExportInternal then skips the before-export layout preparation.
		/// </summary>
		public void ExportAsync( UltraGrid grid, string fileName)
		{
			// Create a new document
			this.ExportHelper( grid, WordDocumentWriter.Create( fileName ), true, true );
		}

		public void ExportAsync( UltraGrid grid, System.IO.Stream stream )
		{
			// Create a new document
			this.ExportHelper( grid, WordDocumentWriter.Create( stream ), true, true );
		}

		public void ExportAsync( UltraGrid grid, Infragistics.Documents.Word.WordDocumentWriter wordDocumentWriter )
		{
			this.ExportHelper( grid, wordDocumentWriter, false, true );
		}
		#endregion // ExportAsync

		private int GetPreCellAreaLogicalColumnCount()
		{
			return this.groupByColumnCount;
		}

		private int GetTotalLogicalColumnCount()
		{
			return this.totalLogicalColumnCount;
		}

		/// <summary>
		/// Data columns only: the total set in CreateReportTable minus the group-by indentation
		/// columns.
		/// </summary>
		private int GetGridLogicalColumnCount()
		{
			return this.totalLogicalColumnCount - this.groupByColumnCount;
		}

		/// <summary>
		/// Forwards a change only when it comes from this component's own settings object.
		/// </summary>
		private void OnSubObjectPropChanged( PropChangeInfo propChange )
		{
			if ( this.wordTableSettings != null && propChange.Source == this.wordTableSettings )
				this.NotifyPropChange( PropertyIds.WordTableSettings, propChange );
		}


		#region Events

		/// <summary>
		/// Causes this event to be fired when the export process is about to begin.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_ExportStarted")]
		public event EventHandler<ExportStartedEventArgs> ExportStarted;

		/// <summary>
		/// Causes this event to be fired when a row is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_InitializeRow")]
		public event EventHandler<WordWriterInitializeRowEventArgs> InitializeRow;

		/// <summary>
		/// Causes this event to be fired when the export operation is about to end, either normally or under cancellation.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_ExportEnding")]
		public event EventHandler<ExportEndingEventArgs> ExportEnding;

		/// <summary>
		/// Causes this event to be fired when the export operation has ended, either normally or under cancellation.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_ExportEnded")]
		public event EventHandler<ExportEndedEventArgs> ExportEnded;

		/// <summary>
		/// Causes this event to be fired when a header row is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_HeaderRowExporting")]
		public event EventHandler<HeaderRowExportingEventArgs> HeaderRowExporting;

		/// <summary>
		/// Causes this event to be fired when a row is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_RowExporting")]
		public event EventHandler<RowExportingEventArgs> RowExporting;

		/// <summary>
		/// Causes this event to be fired when a summary row is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_SummaryRowExporting")]
		public event EventHandler<SummaryRowExportingEventArgs> SummaryRowExporting;

		/// <summary>
		/// Causes this event to be fired when a cell is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_CellExporting")]
		public event EventHandler<CellExportingEventArgs> CellExporting;

		/// <summary>
		/// Causes this event to be fired when a header cell is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_HeaderCellExporting")]
		public event EventHandler<HeaderCellExportingEventArgs> HeaderCellExporting;

		/// <summary>
		/// Causes this event to be fired when a summary cell is about to be exported.
		/// </summary>
		[LocalizedDescription("LDR_UltraGridWordWriter_E_SummaryCellExporting")]
		public event EventHandler<SummaryCellExportingEventArgs> SummaryCellExporting;

		protected virtual void OnExportStarted(ExportStartedEventArgs e)
		{
			if (this.ExportStarted != null)
				this.ExportStarted(this, e);
		}

		protected virtual void OnInitializeRow(WordWriterInitializeRowEventArgs e)
		{
			if (this.InitializeRow != null)
				this.InitializeRow(this, e);
		}

		protected virtual void OnExportEnding(ExportEndingEventArgs e)
		{
			if (this.ExportEnding != null)
				this.ExportEnding(this, e);
		}

		protected virtual void OnExportEnded(ExportEndedEventArgs e)
		{
			if (this.ExportEnded != null)
				this.ExportEnded(this, e);
		}
		
		protected virtual void OnHeaderRowExporting(HeaderRowExportingEventArgs e)
		{
			if (this.HeaderRowExporting != null)
				HeaderRowExporting(this, e);
		}
		
		protected virtual void OnRowExporting(RowExportingEventArgs e)
		{
			if (this.RowExporting != null)
				this.RowExporting(this, e);
		}

		protected virtual void OnSummaryRowExporting(SummaryRowExportingEventArgs e)
		{
			if (this.SummaryRowExporting != null)
				this.SummaryRowExporting(this, e);
		}

		protected virtual void OnCellExporting(CellExportingEventArgs e)
		{
			if (this.CellExporting != null)
				this.CellExporting(this, e);
		}

		protected virtual void OnHeaderCellExporting(HeaderCellExportingEventArgs e)
		{
			if (this.HeaderCellExporting != null)
				this.HeaderCellExporting(this, e);
		}


		protected virtual void OnSummaryCellExporting(SummaryCellExportingEventArgs e)
		{
			if (this.SummaryCellExporting != null)
				this.SummaryCellExporting(this, e);
		}
		#endregion // Events

		#region About

		// Named About rather than License because we have a property
		// by the same name.
		//
		[DesignOnly( true )]
		[LocalizedDescription("LD_MenuItemInfo_P_About")]
		[LocalizedCategory("LC_Design")]
		[EditorBrowsableAttribute ( EditorBrowsableState.Never )]
		[DesignerSerializationVisibility ( DesignerSerializationVisibility.Hidden )]
		[ParenthesizePropertyName(true)]  
		[Editor(typeof(Infragistics.Shared.AboutDialogEditor),typeof(UITypeEditor))]
		[MergableProperty(false)]
		public object About { get { return null; } }
		#endregion //About

		/// <summary>
		/// Returns the license captured in the constructor, null when validation threw
		/// FileNotFoundException.
		/// </summary>
		Infragistics.Shared.UltraLicense Infragistics.Shared.IUltraLicensedComponent.License { get { return this.license; } }
	}
}
