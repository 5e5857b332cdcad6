using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A container in the table for content such as text and block paragraphs.
	/// </summary>
	public class TableCell : TableContent, IContentBlocksCollectionOwner
	{
		#region Member Variables

        private TableCellProperties properties;
        private ContentBlocksCollection contentBlocks;
        private string text;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="document">The parent <see cref="Document"/>.</param>
		public TableCell( Document document )
			: base( document )
		{
		}

		internal TableCell( TableCellsCollection collection )
			: base( collection )
		{
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets the <see cref="TableCellsCollection"/> that directly contains this <see cref="TableCell"/>.
		/// </summary>
		public TableCellsCollection CellsCollection
		{
			get
			{
				return this._Collection as TableCellsCollection;
			}
		}

		/// <summary>
		/// Gets the content blocks collection representing the content displayed in the table cell. Each block can be only a <see cref="Paragraph"/>.
		/// </summary>
		public ContentBlocksCollection ContentBlocks
		{
			get
			{
				if ( this.contentBlocks == null )
				{
					this.contentBlocks = new ContentBlocksCollection( this.Document, this );                    
				}

				return this.contentBlocks;
			}
		}

		#endregion // Public

		#region Internal

		/// <summary>
		/// Blocks take priority over text: when any block exists, text is reported as null even if
		/// set. Empty text with no blocks counts as no content.
		/// </summary>
		internal bool HasContent( out ContentBlocksCollection contentBlocks, out string text )
		{
			contentBlocks = null;
			text = null;

			// The out parameter shadows the field, so this. selects the field.
			if ( this.contentBlocks != null && this.contentBlocks.Count > 0 )
			{
				contentBlocks = this.contentBlocks;
			}
			else
			{
				// Returned only when there are no blocks, so the two outputs are never both set.
				text = this.text;
			}

			return contentBlocks != null || !string.IsNullOrEmpty( text );
		}

		/// <summary>
		/// Gets the properties of the cell.
		/// </summary>
		public TableCellProperties Properties
		{
			get
			{
				if ( this.properties == null )
				{
					this.properties = new TableCellProperties( this.UnitOfMeasurementProvider );
				}

				return this.properties;
			}
		}

		internal bool HasProperties
		{
			get
			{
				return this.properties != null && this.properties.ShouldSerialize();
			}
		}

		#endregion // Internal

		#region Private

		/// <summary>
		/// Gets the <see cref="TableRow"/> that directly contains this <see cref="TableCell"/>.
		/// </summary>
		public TableRow Row
		{
			get
			{
				// Null for a cell built directly from a document and not yet added to a row.
				TableCellsCollection coll = this._Collection as TableCellsCollection;
				if ( coll == null )
				{
					return null;
				}

				return coll.Row;
			}
		}

		/// <summary>
		/// Gets the <see cref="Table"/> that contains this <see cref="TableCell"/>.
		/// </summary>
		public Table Table
		{
			get
			{
				TableRow row = this.Row;

				if ( row == null )
				{
					return null;
				}

				return row.Table;
			}
		}

		#endregion // Private

		#endregion // Properties

		#region Methods
		#region Public

		/// <summary>
		/// Adds a string of text to the cell.
		/// </summary>
		public void SetText( string value )
		{
			// Text and blocks are exclusive; setting text drops existing blocks. Adding blocks
			// later does not clear the text, but HasContent then prefers the blocks.
			if ( this.contentBlocks != null && this.contentBlocks.Count > 0 )
			{
				this.contentBlocks.Clear();
			}

			this.text = value;
		}

		#endregion // Public

		#endregion // Methods

		#region IContentBlocksCollectionOwner Members

		ContentBlocksCollection.OwnerType IContentBlocksCollectionOwner.OwnerType
		{
			get
			{
				return ContentBlocksCollection.OwnerType.Cell;
			}
		}

		/// <summary>
		/// Cell content can never end a section.
		/// </summary>
		bool IContentBlocksCollectionOwner.SupportsSection( ContentBlock contentBlock )
		{
			return false;
		}

		ContentBlocksCollection.ItemRemovingDelegate IContentBlocksCollectionOwner.ItemRemovingDelegate
		{
			get
			{
				return null;
			}
		}

		ContentBlocksCollection IContentBlocksCollectionOwner.Parent
		{
			get 
			{
				// Links to the table's own block collection so a header-or-footer search continues
				// outward from a nested table.
				Table table = this.Table;

				if ( table == null )
				{
					return null;
				}

				return table._Collection;
			}
		}

		bool IContentBlocksCollectionOwner.IsHeaderOrFooter
		{
			get
			{
				return false;
			}
		}

		#endregion // IContentBlocksCollectionOwner Members
	}
}
