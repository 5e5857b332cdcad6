/*
 * Computes and caches the pixel layout of a grid color palette: where each row and column starts,
 * how tall or wide its content is, how much room each row label takes, and the overall ideal size.
 * Row and column definitions come from the palette's UltraPaletteInfo. Row height comes from the
 * palette itself, and label and single-button row heights are measured with the palette's resolved
 * font. Verify builds the results on the first read of a resolved property after Dirty, and they
 * stay cached until Dirty is called again, so Dirty must be called whenever rows, columns,
 * spacing, fonts or row height change.
 */
using System;
using System.Drawing;
using Infragistics.Win;
using Infragistics.Shared;



namespace Infragistics.Win.UltraColorPalette
{
	#region GridPaletteMetrics



internal class GridPaletteMetrics
	{
		private const int colorBoxBorderThickness = 1;
		internal const int ROW_LABEL_PADDING = 2;
		internal const int ROW_SEPARATOR_PADDING = 6;
		internal const int ROW_SINGLEROWBUTTON_PADDING = 4;

		/// <summary>
		/// Tracks whether the cached layout arrays are stale: Dirty sets it, and Verify reads it
		/// and clears it once the arrays are rebuilt.
		/// </summary>
		VersionTracker versionTracker = new VersionTracker();
		/// <summary>
		/// Fixed 8-pixel padding on all four sides: Verify starts the first row and column at Left
		/// and Top and adds Right and Bottom to the ideal size.
		/// </summary>
		private Margins margins = new Margins(8, 8, 8, 8, false);

		// Resolved Area origins.
		//
		private int[] resolvedRowOrigins;
		private int[] resolvedRowHeights;
		private int[] resolvedColumnOrigins;
		private int[] resolvedColumnWidths;
		private Size resolvedIdealSize;
		/// <summary>
		/// Label or separator band height for each row, filled with the other row arrays in Verify;
		/// the row's content origin already includes it.
		/// </summary>
		private int[] resolvedRowLabelHeights;

		private UltraColorPalette ultraColorPalette;

		#region Constructor

		public GridPaletteMetrics( UltraColorPalette ultraColorPalette )
		{
			this.Initialize( ultraColorPalette );
		}

		/// <summary>
		/// Also used to rebind to another palette, and it marks the layout dirty so nothing
		/// computed for the previous palette is reused.
		/// </summary>
		internal void Initialize( UltraColorPalette ultraColorPalette )
		{
			this.ultraColorPalette = ultraColorPalette;

			this.Dirty();
		}

		#endregion

		#region Public Methods

		internal void Dirty()
		{
			this.versionTracker.Dirty();
		}

		#endregion

		#region Properties

		public int ColumnCount
		{
			get
			{
				return this.UltraPaletteInfo.ColumnCount;
			}
		}

		/// <summary>
		/// Sums only the parts of a row selected by the flags. The content part depends on style:
		/// color-well rows use the resolved row height, single-button rows use a font-based height,
		/// and any other style adds nothing. The label part adds the label or separator band. With
		/// all four flags, spacing of 2 and 3, content of 16 and a label of 23 give 44.
		/// </summary>
		internal int GetExtent( GridPaletteRow row, ItemExtentOptions itemExtentOptions )
		{
			var extent = 0;

			if ( 0 != ( itemExtentOptions & ItemExtentOptions.SpacingBefore ) )
			{
				extent += row.SpacingBefore;
			}
			if ( 0 != ( itemExtentOptions & ItemExtentOptions.SpacingAfter ) )
			{
				extent += row.SpacingAfter;
			}
			if ( 0 != ( itemExtentOptions & ItemExtentOptions.Content ) )
			{
				switch ( row.Style )
				{
					case GridPaletteRowStyle.ColorWells:
						extent += this.GetRowHeightResolved();
						break;
					case GridPaletteRowStyle.SingleColorButton:
						extent += this.GetResolvedSingleButtonRowHeight(row);
						break;
				}
			}
			if ( 0 != ( itemExtentOptions & ItemExtentOptions.Label ) )
			{
				extent += this.GetResolvedLabelHeight(row);
			}

			return extent;
		}

		/// <summary>
		/// Columns have no label part, so the Label flag adds nothing here; the content width is
		/// the same resolved row height used for color-well rows.
		/// </summary>
		internal int GetExtent( GridPaletteColumn column, ItemExtentOptions itemExtentOptions )
		{
			var extent = 0;

			if ( 0 != ( itemExtentOptions & ItemExtentOptions.SpacingBefore ) )
			{
				extent += column.SpacingBefore;
			}
			if ( 0 != ( itemExtentOptions & ItemExtentOptions.SpacingAfter ) )
			{
				extent += column.SpacingAfter;
			}
			if ( 0 != ( itemExtentOptions & ItemExtentOptions.Content ) )
			{
				extent += this.GetRowHeightResolved();
			}

			return extent;
		}

		internal int SingleRowButtonColorWellExtent
		{
			get
			{
				// The single color button's well is 3 pixels larger than a regular row height, for
				// example 19 for a row height of 16.
				return this.GetRowHeightResolved() + 3;
			}
		}

		public int RowCount
		{
			get
			{
				return this.UltraPaletteInfo.RowCount;
			}
		}

		public UltraPaletteInfo UltraPaletteInfo
		{
			get
			{
				return this.ultraColorPalette.PaletteInfo;
			}
		}


		public int[] ResolvedRowHeights
		{
			get
			{
				this.Verify();
				return this.resolvedRowHeights;
			}
		}

		public int[] ResolvedRowLabelHeights
		{
			get
			{
				return this.resolvedRowLabelHeights;
			}
		}

		public int[] ResolvedRowOrigins
		{
			get
			{
				this.Verify();
				return this.resolvedRowOrigins;
			}
		}

		public int[] ResolvedColumnWidths
		{
			get
			{
				this.Verify();
				return this.resolvedColumnWidths;
			}
		}

		public int[] ResolvedColumnOrigins
		{
			get
			{
				this.Verify();
				return this.resolvedColumnOrigins;
			}
		}

		public Size ResolvedIdealSize
		{
			get
			{
				this.Verify();
				return this.resolvedIdealSize;
			}
		}

		/// <summary>
		/// The order of checks matters: a separator row gets 7 even though HasLabel is false for
		/// it, a row with no label gets 0, and a missing or disposed palette falls back to 18.
		/// Otherwise the height is the measured height of the sample text plus 8, so 15 becomes 23.
		/// </summary>
		private int GetResolvedLabelHeight( GridPaletteRow row )
		{
			var hasLabel = row.HasLabel;
			var hasSeparator = row.HasSeparator;

			if ( row.HasSeparator )
			{
				return 7;
			}
			if ( !hasLabel )
			{
				return 0;
			}

			var ultraPalette = this.ultraColorPalette;

			if ( ultraPalette != null && !ultraPalette.IsDisposed )
			{
				// Asks the palette for any font override on row labels; if there is one, a font
				// derived from the palette font is created only for measuring.
				var appearanceData = new AppearanceData();
				var requestAppearanceProperties = AppearancePropFlags.FontData;

				ultraPalette.ResolveGridPaletteRowLabelAppearance( ref appearanceData, ref requestAppearanceProperties );

				Font tempFont = null;
				var resolvedFont = ultraPalette.Font;

				if ( appearanceData.HasFontData )
				{
					tempFont = appearanceData.CreateFont( resolvedFont );

					if ( tempFont != null )
						resolvedFont = tempFont;
				}

				var graphics = DrawUtility.GetCachedGraphics( ultraPalette );
				var size = Size.Ceiling( DrawUtility.MeasureString( graphics, "Wj", resolvedFont ) );

				// Only the font created here is disposed; the palette's own Font is left alone
				// when no override applied.
				if ( tempFont != null )
					tempFont.Dispose();

				DrawUtility.ReleaseCachedGraphics( graphics );

				var height = size.Height + 8;

				return height;
			}
			else
			{
				return 18;
			}

		}

		/// <summary>
		/// The row must fit both its text and the enlarged color well: it takes the larger of the
		/// measured text height and SingleRowButtonColorWellExtent, plus
		/// ROW_SINGLEROWBUTTON_PADDING above and below. With a row height of 16 (a well of 19) and
		/// a text height of 15, the result is 19 + 8 = 27. Without a live palette or palette info
		/// it returns 24.
		/// </summary>
		private int GetResolvedSingleButtonRowHeight( GridPaletteRow row )
		{
			var ultraPalette = this.ultraColorPalette;
			var paletteInfo = this.UltraPaletteInfo;


			if ( ultraPalette != null && !ultraPalette.IsDisposed && paletteInfo != null )
			{
				var appearanceData = new AppearanceData();
				var requestAppearanceProperties = AppearancePropFlags.FontData;

				// Appearance is resolved for the default button state, so a font that differs by
				// button state does not change the row height.
				ultraPalette.ResolveGridPaletteRowSingleButtonAppearance( ref appearanceData, ref requestAppearanceProperties, default( UIElementButtonState ) );

				Font tempFont = null;
				var resolvedFont = ultraPalette.Font;

				if ( appearanceData.HasFontData )
				{
					tempFont = appearanceData.CreateFont( resolvedFont );

					if ( tempFont != null )
						resolvedFont = tempFont;
				}

				var graphics = DrawUtility.GetCachedGraphics( ultraPalette );
				var size = Size.Ceiling( DrawUtility.MeasureString( graphics, "Wj", resolvedFont ) );

				if ( tempFont != null )
					tempFont.Dispose();

				DrawUtility.ReleaseCachedGraphics( graphics );



				var buttonExtent = this.SingleRowButtonColorWellExtent;
				var labelHeight = Math.Max( size.Height, buttonExtent );
				labelHeight += ROW_SINGLEROWBUTTON_PADDING * 2;

				return labelHeight;
			}
			else
			{
				return 24;
			}
		}

		private int GetRowHeightResolved()
		{
			var ultraColorPalette = this.ultraColorPalette;

			if ( ultraColorPalette != null )
			{
				return ultraColorPalette.GetRowHeightResolved();
			}
			else
			{
				return this.UltraPaletteInfo.RowHeight;
			}
		}

		/// <summary>
		/// Rebuilds every layout array in one pass when dirty. Rows stack downward from the top
		/// margin: each row's origin is placed after its spacing-before and label band, and y then
		/// advances by spacing before, content, label and spacing after. Columns advance x the same
		/// way but have no labels. With a top margin of 8, spacing of 2 and 3, a label of 23 and
		/// content of 16, the first row's origin is 33 and the next row starts at 52.
		/// </summary>
		private void Verify()
		{
			if ( !this.versionTracker.IsDirty )
				return;

			var rowCount = this.UltraPaletteInfo.RowCount;
			var columnCount = this.UltraPaletteInfo.ColumnCount;
			if ( rowCount == 0 || columnCount == 0 )
				this.resolvedIdealSize = Size.Empty;

			int x = this.margins.Left;
			int y = this.margins.Top;

			this.resolvedRowOrigins = new int[rowCount];
			this.resolvedRowHeights = new int[rowCount];
			this.resolvedRowLabelHeights = new int[rowCount];

			for ( var rowIndex = 0; rowIndex < rowCount; rowIndex++ )
			{
				var row = this.UltraPaletteInfo.Rows[rowIndex];

				int spacingBefore = this.GetExtent(row, ItemExtentOptions.SpacingBefore);
				int spacingAfter = this.GetExtent(row, ItemExtentOptions.SpacingAfter);

				int extent = this.GetExtent(row, ItemExtentOptions.Content);
				int extentLabel = this.GetExtent(row, ItemExtentOptions.Label);

				this.resolvedRowLabelHeights[rowIndex] = extentLabel;

				this.resolvedRowOrigins[rowIndex] = y + spacingBefore + extentLabel;
				this.resolvedRowHeights[rowIndex] = extent;

				y += spacingBefore + spacingAfter + extent + extentLabel;
			}

			this.resolvedColumnOrigins = new int[columnCount];
			this.resolvedColumnWidths = new int[columnCount];

			for ( var columnIndex = 0; columnIndex < columnCount; columnIndex++ )
			{
				var column = this.UltraPaletteInfo.Columns[columnIndex];

				int spacingBefore = this.GetExtent(column, ItemExtentOptions.SpacingBefore);
				int spacingAfter = this.GetExtent(column, ItemExtentOptions.SpacingAfter);

				int extent = this.GetExtent(column, ItemExtentOptions.Content);

				this.resolvedColumnOrigins[columnIndex] = x + spacingBefore;
				this.resolvedColumnWidths[columnIndex] = extent;

				x += spacingBefore + spacingAfter + extent;
			}

			x += this.margins.Right;
			y += this.margins.Bottom;

			// The ideal size is the final x and y, which cover all margins, spacing, labels and
			// content.
			this.resolvedIdealSize = new Size( x, y );


			// Cleared last, so an exception while measuring leaves the tracker dirty and the next
			// read tries again.
			this.versionTracker.Clean();
		}
		#endregion
	}

	#endregion
}
