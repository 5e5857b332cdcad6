#pragma warning disable 1591

using Infragistics.Documents.Word;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	/// <summary>
	/// Holds style information of a cell to be exported.
	/// </summary>
	public class WordTableCellSettings
	{
		#region Private fields

		private Infragistics.Documents.Word.TableCellProperties tableCellProperties;
		private Infragistics.Documents.Word.Font font;
		private Infragistics.Win.AppearanceData appData;
		private GraphicsCache graphicsCache;
		private Infragistics.Documents.Word.ParagraphProperties paragraphProperties;
		#endregion // Private fields

		#region Constructor

		/// <summary>
		/// appData is taken by ref, and this field keeps the value held at construction.
		/// </summary>
		internal WordTableCellSettings(
			Infragistics.Documents.Word.TableCellProperties tableCellProperties,
			ref Infragistics.Win.AppearanceData appData,
			GraphicsCache graphicsCache, 
			Infragistics.Documents.Word.ParagraphProperties paragraphProperties)
		{
			this.graphicsCache = graphicsCache;
			this.tableCellProperties = tableCellProperties;
			this.appData = appData;
			this.paragraphProperties = paragraphProperties;
		}

		#endregion // Constructor

		#region Public Methods and Properties

		/// <summary>
		/// Gets or sets the background color of the cell.
		/// </summary>
		public System.Drawing.Color BackColor
		{
			get
			{
				// This edits the TableCellProperties instance passed in, not a copy held by these
				// settings.
				return this.TableCellProperties.BackColor;
			}
			set
			{
				this.TableCellProperties.BackColor = value;
			}
		}

		/// <summary>
		/// Gets an instance of <see cref="Infragistics.Documents.Word.Font"/> that corresponds to the font of the cell being exported.
		/// </summary>
		public Infragistics.Documents.Word.Font Font
		{
			get
			{
				// The font is built once per settings instance. forceCreate makes a new Word font
				// outside the shared table, so a handler's changes to it do not reach other cells.
				if (font == null)
				{
					this.font = graphicsCache.GetFont(ref this.appData, true); 
				}

				return font;
			}
		}
		
		/// <summary>
		/// Gets or sets the alignment of the paragraphs in the cell.
		/// </summary>
		public Infragistics.Documents.Word.ParagraphAlignment? ParagraphAlignment
		{
			get
			{
				return this.ParagraphProperties.Alignment;
			}
			set
			{
				// This writes through to the ParagraphProperties instance passed in.
				this.ParagraphProperties.Alignment = value;
			}
		}

		/// <summary>
		/// Gets or sets the alignment of the text within the cell.
		/// </summary>
		public Infragistics.Documents.Word.TableCellVerticalAlignment VerticalAlignment
		{
			get
			{
				return this.TableCellProperties.VerticalAlignment;
			}

			set
			{
				this.TableCellProperties.VerticalAlignment = value;
			}
		}

		#endregion // Public Methods and Properties

		#region Internal Methods and Properties

		internal Infragistics.Documents.Word.ParagraphProperties ParagraphProperties
		{
			get
			{
				return this.paragraphProperties;
			}
		}

		internal Infragistics.Documents.Word.TableCellProperties TableCellProperties
		{
			get
			{
				return this.tableCellProperties;
			}
		}

		internal Infragistics.Win.AppearanceData AppData
		{
			get
			{
				return this.appData;
			}
		} 
		#endregion // Internal Methods and Properties
	}
}
