/*
 * Converts grid appearance data into Word document resources for one export: Word fonts built from
 * System.Drawing fonts, plus check box and radio button bitmaps drawn once per CheckState. GetFont
 * first resolves a System.Drawing font through a short list of recently created fonts, then maps
 * it to a Word font through FontTable, and finally applies the appearance fore color. Each
 * collection is created on first use by its property. Dispose releases only the fonts in the
 * recent list, and the grid's own font is never placed there.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Documents.Word;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinFormattedText;
using Infragistics.Win.UltraWinFormattedText.WordWriter;
using Font = System.Drawing.Font;


namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	internal class GraphicsCache : IDisposable
	{
		#region Private fields

		private Font baseFont;
		private ImageList imageList;
		private WordDocumentWriter wordDocumentWriter;

		private List<Font> fontCache;
		/// <summary>
		/// Eviction is checked before each insert, so the list settles at six fonts: with five
		/// held, a sixth is inserted without eviction, and from then on each new font evicts the
		/// last one first.
		/// </summary>
		private const int MaxCachedFonts = 5;

		private Dictionary<Font, Infragistics.Documents.Word.Font> fontTable;
		private Dictionary<CheckState, Bitmap> checkBoxBitmaps;
		private Dictionary<CheckState, Bitmap> radioButtonBitmaps;

		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// The grid's font and image list are read once here, so later changes to the grid do not
		/// reach this cache.
		/// </summary>
		internal GraphicsCache(WordDocumentWriter wordDocumentWriter, UltraGrid grid)
		{
			this.baseFont = grid.Font;
			this.imageList = grid.ImageList;
			this.wordDocumentWriter = wordDocumentWriter;
		}

		#endregion // Constructor

		#region Private members

		private Dictionary<CheckState, Bitmap> CheckBoxBitmaps
		{
			get
			{
				if (this.checkBoxBitmaps == null)
				{
					// Sized to the number of CheckState values, three, because at most one bitmap
					// is stored per state.
					int capacity = Enum.GetValues(typeof(CheckState)).Length;
					this.checkBoxBitmaps = new Dictionary<CheckState, Bitmap>(capacity);
				}

				return this.checkBoxBitmaps;
			}
		}

		private Dictionary<CheckState, Bitmap> RadioButtonBitmaps
		{
			get
			{
				if (this.radioButtonBitmaps == null)
				{
					int capacity = Enum.GetValues(typeof(CheckState)).Length;
					this.radioButtonBitmaps = new Dictionary<CheckState, Bitmap>(capacity);
				}

				return this.radioButtonBitmaps;
			}
		}
			
		private List<Font> FontCache
		{
			get
			{
				if (this.fontCache == null)
				{
					this.fontCache = new List<Font>(4);
				}

				return this.fontCache;
			}
		}

		private Dictionary<Font, Infragistics.Documents.Word.Font> FontTable
		{
			get
			{
				if (this.fontTable == null)
				{
					this.fontTable = new Dictionary<Font, Infragistics.Documents.Word.Font>();
				}

				return this.fontTable;
			}
		}

		/// <summary>
		/// The rectangle is 12 wide in a 13-pixel bitmap because DrawRectangle covers width plus
		/// one pixel, so the border lands on pixels 0 and 12. Indeterminate swaps the pens, giving
		/// a black box with a gray mark, and Unchecked draws only the box.
		/// </summary>
		private static Bitmap CreateCheckboxBitmap(CheckState checkState)
		{
			const int selectableBoxSize = 13;

			Rectangle imageRect = new Rectangle(0, 0, selectableBoxSize - 1, selectableBoxSize - 1);
			Bitmap bitmap = new Bitmap(selectableBoxSize, selectableBoxSize);
			Pen checkPen;

			using (Graphics graphics = Graphics.FromImage(bitmap))
			{
				Pen boxPen;

				if (checkState == CheckState.Indeterminate)
				{
					boxPen = Pens.Black;
					checkPen = Pens.Gray;
				}
				else
				{
					boxPen = Pens.Gray;
					checkPen = Pens.Black;
				}

				graphics.DrawRectangle(boxPen, imageRect);

				if (checkState == CheckState.Checked || checkState == CheckState.Indeterminate)
				{
					// With size 13, left is 2, right is 10 and top is 6, so the curve runs through
					// (2,6), (6,10) twice and (10,2), with top reused as the x of the middle
					// point.
					const int interval = 2;
					int left = interval;
					int right = selectableBoxSize - (interval + 1);
					int top = (selectableBoxSize - 1) / 2;
					Point[] pointArray = new Point[4] { 
						new Point(left,top),new Point(top,right), new Point(top,right), new Point(right,left)
					};

					graphics.DrawCurve(checkPen, pointArray);
				}
			}

			return bitmap;
		}

		/// <summary>
		/// Uses the same 13-pixel layout as the check box but with an ellipse border; Checked and
		/// Indeterminate also fill an inner ellipse inset by 2 pixels, here at (2,2) sized 8 by 8,
		/// gray for Indeterminate and black for Checked.
		/// </summary>
		private static Bitmap CreateRadioButtonBitmap(CheckState checkState)
		{
			const int selectableBoxSize = 13;
			Rectangle imageRect = new Rectangle(0, 0, selectableBoxSize - 1, selectableBoxSize - 1);

			Bitmap bitmap = new Bitmap(selectableBoxSize, selectableBoxSize);
			Pen buttonBorderPen;
			Pen buttonBackPen;
			Brush buttonBack;

			using (Graphics graphics = Graphics.FromImage(bitmap))
			{
				if (checkState == CheckState.Indeterminate)
				{
					buttonBorderPen = Pens.Black;
					buttonBackPen = Pens.Gray;
					buttonBack = Brushes.Gray;
				}
				else
				{
					buttonBorderPen = Pens.Gray;
					buttonBackPen = Pens.Black;
					buttonBack = Brushes.Black;
				}

				// Border
				graphics.DrawEllipse(buttonBorderPen, imageRect);

				if (checkState == CheckState.Checked || checkState == CheckState.Indeterminate)
				{
					Rectangle backRect = new Rectangle(
						imageRect.X + 2,
						imageRect.Y + 2,
						imageRect.Width - 4,
						imageRect.Height - 4
						);

					graphics.FillEllipse(buttonBack, backRect);
				}
			}

			return bitmap;
		}

		/// <summary>
		/// Copies bold, italic and name, maps strikeout and underline to Single or None, and
		/// converts the point size into the writer's current unit, so a 9-point font stays 9 when
		/// the unit is Point.
		/// </summary>
		private Infragistics.Documents.Word.Font CreateFont(System.Drawing.Font font)
		{
			Infragistics.Documents.Word.Font wordFont = wordDocumentWriter.CreateFont();
			wordFont.Bold = font.Bold;
			wordFont.Effects.StrikeThrough = (
				font.Strikeout ? Infragistics.Documents.Word.StrikeThrough.Single : Infragistics.Documents.Word.StrikeThrough.None);
			wordFont.Italic = font.Italic;
			wordFont.Name = font.Name;
			float size = font.Size;
			float wordFontSize = WordDocumentWriter.ConvertUnits(size, UnitOfMeasurement.Point, wordDocumentWriter.Unit);
			wordFont.Size = wordFontSize;
			wordFont.Underline = (font.Underline ? Infragistics.Documents.Word.Underline.Single : Infragistics.Documents.Word.Underline.None);
			return wordFont;
		}
		/// <summary>
		/// Returns the base font when the appearance has no font data or no font can be created;
		/// otherwise it returns a font from the recent list that FontData judges equal relative to
		/// the base font, or a newly created font placed at the front.
		/// </summary>
		private Font GetCachedFont(ref Infragistics.Win.AppearanceData appData)
		{
			if (!appData.HasFontData)
			{
				return this.baseFont;
			}

			// Search the font cache for same font, and if found return it.
			if (fontCache != null)
			{
				for (int i = 0, size = fontCache.Count; i < size; i++)
				{
					Font cachedFont = fontCache[i];

					if (appData.FontData.IsSameFont(this.baseFont, cachedFont))
					{
						return cachedFont;
					}
				}
			}

			// If we didn't find it in the cache, try to create the font
			Font newFont = appData.CreateFont(baseFont);

			if (newFont == null)
			{
				// There's a chance that CreateFont will return null, in which case
				// just return the base font.
				return this.baseFont;
			}

			// The font is always added to the front of the list,
			// so if we are already holding the max number of fonts
			// release the last font.
			if (this.FontCache.Count > MaxCachedFonts)
			{
				// Fonts evicted here were created by appData.CreateFont in this method, so the
				// cache disposes them.
				fontCache[fontCache.Count - 1].Dispose();
				fontCache.RemoveAt(fontCache.Count - 1);
			}

			// Insert the new font at the beginning
			this.FontCache.Insert(0, newFont);

			// Return the new font
			return newFont;
		}
		#endregion // Private members

		#region Internal Methods and Properties

		#region GetCheckBoxBitmap

		/// <summary>
		/// Each state's bitmap is drawn once and the same Bitmap instance is returned on later
		/// calls, so all callers share it.
		/// </summary>
		internal Bitmap GetCheckBoxBitmap(CheckState checkState)
		{
			Bitmap bitmap;
			Boolean aboutToReturn = CheckBoxBitmaps.TryGetValue(checkState, out bitmap);

			if (aboutToReturn)
				return bitmap;

			bitmap = CreateCheckboxBitmap(checkState);

			CheckBoxBitmaps[checkState] = bitmap;

			return bitmap;
		}
		#endregion // GetCheckBoxBitmap

		#region GetRadioButtonBitmap

		/// <summary>
		/// Uses the same draw-once lookup as GetCheckBoxBitmap, kept in its own table.
		/// </summary>
		internal Bitmap GetRadioButtonBitmap(CheckState checkState)
		{
			Bitmap bitmap;
			Boolean aboutToReturn = RadioButtonBitmaps.TryGetValue(checkState, out bitmap);

			if (aboutToReturn)
				return bitmap;

			bitmap = CreateRadioButtonBitmap(checkState);

			RadioButtonBitmaps[checkState] = bitmap;

			return bitmap;
		}
		#endregion // GetRadioButtonBitmap

		internal Infragistics.Documents.Word.Font GetFont(ref Infragistics.Win.AppearanceData appData)
		{
			return this.GetFont(ref appData, false);
		}

		/// <summary>
		/// Without forceCreate, the Word font for a resolved System.Drawing font is built once and
		/// shared through FontTable; with forceCreate the table is neither read nor written and a
		/// fresh Word font is returned, which is how WordTableCellSettings.Font gets an instance of
		/// its own.
		/// </summary>
		internal Infragistics.Documents.Word.Font GetFont(ref Infragistics.Win.AppearanceData appData, bool forceCreate)
		{
			Font font = this.GetCachedFont(ref appData);

			Infragistics.Documents.Word.Font wordFont = null;
			bool aboutToReturn = !forceCreate && FontTable.TryGetValue(font, out wordFont);

			if (!aboutToReturn)
			{
				wordFont = this.CreateFont(font);
				
				if (!forceCreate)
				{
					this.FontTable[font] = wordFont;
				}
			}

			// Fore color is not part of the lookup, so it is assigned on every call; a shared Word
			// font carries the color from the most recent caller's appearance.
			wordFont.ForeColor = appData.ForeColor;

			return wordFont;
		}

		/// <summary>
		/// Resolves the appearance image against the image list captured in the constructor.
		/// </summary>
		internal Image GetImage(ref Infragistics.Win.AppearanceData appData)
		{
			return appData.GetImage(this.imageList);
		}

		#endregion // Internal Methods and Properties

		#region IDisposable Members

		/// <summary>
		/// Only the recent font list is disposed and cleared; the base font belongs to the grid and
		/// is never added to it.
		/// </summary>
		public void Dispose()
		{
			if (fontCache != null)
			{
				foreach (Font font in this.fontCache)
				{
					font.Dispose();
				}

				fontCache.Clear();
			}
		}

		#endregion
	}
}
