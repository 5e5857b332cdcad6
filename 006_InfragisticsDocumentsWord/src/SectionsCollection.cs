using System;
using System.Collections.Generic;
using System.Text;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A collection of items for definining formatting and other properties for a set of one or more <see cref="ContentBlock"/> objects in a document.
	/// </summary>
	public class SectionsCollection : IEnumerable<Section>
	{
		#region Member Variables

		/// <summary>
		/// Keyed by the block that ends each section; created on first Add, so null means empty.
		/// Enumeration order is the dictionary's, not document order.
		/// </summary>
		private Dictionary<ContentBlock, Section> table;
		private Document document;

		#endregion // Member Variables

		#region Constructor

		internal SectionsCollection( Document document )
		{
			this.document = document;
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal Document Document
		{
			get
			{
				return this.document;
			}
		}

		internal IUnitOfMeasurementProvider UnitOfMeasurementProvider
		{
			get
			{
				// A null document gives a null provider, which TableContent.Unit maps to Pixel.
				if ( this.document == null )
				{
					return null;
				}
                
                return this.document;
			}
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets the number of items in the collection.
		/// </summary>
		public int Count
		{
			get
			{
				if ( this.table == null )
				{
					return 0;
				}

				return this.table.Count;
			}
		}

		/// <summary>
		/// Gets the <see cref="Section"/> representing properties and options applied to the <paramref name="paragraph"/>.
		/// </summary>
		public Section this[ Paragraph paragraph ]
		{
			get
			{
				return GetItemHelper( paragraph, true, "paragraph" );
			}
		}

		/// <summary>
		/// Gets the <see cref="Section"/> representing properties and options applied to the <paramref name="table"/>.
		/// </summary>
		public Section this[ Table table ]
		{
			get
			{
				return GetItemHelper( table, true, "table" );
			}
		}

		/// <summary>
		/// With throwExceptions false a null block is passed to TryGetSection, which throws only if
		/// the table exists, because a null dictionary key is rejected.
		/// </summary>
		private Section GetItemHelper( ContentBlock contentBlock, bool throwExceptions, string paramName )
		{
			if ( contentBlock == null && throwExceptions )
			{
				throw new ArgumentNullException( paramName );
			}

			Section section = null;
			TryGetSection( contentBlock, out section );

			if ( section == null && throwExceptions )
			{
				// Reached only with a non-null block, since null already threw above.
				throw new Exception( SR.GetString( "Exception_SectionsCollection_ItemDoesNotExist", contentBlock.GetType().Name ) );
			}

			return section;
		}

		#endregion // Public

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Creates a new <see cref="Section"/> representing the end of a set of one or more blocks in the document.
		/// </summary>
		/// <param name="table">The <see cref="Table"/> that represents the end of the set of blocks.</param>
		/// <returns>A <see cref="Section"/> representing settings applied to the item and any previous items.</returns>
		/// <exception cref="ArgumentNullException"> is thrown if <paramref name="table"/> is null.</exception>
		/// <exception cref="Exception"> is thrown if the collection already contains an item with a <paramref name="table"/>.</exception>
		public Section Add( Table table )
		{
			return this.AddHelper( table );
		}

		/// <summary>
		/// Creates a new <see cref="Section"/> representing the end of a set of one or more blocks in the document.
		/// </summary>
		/// <param name="paragraph">The <see cref="Paragraph"/> that represents the end of the set of blocks.</param>
		/// <returns>A <see cref="Section"/> representing settings applied to the item and any previous items.</returns>
		/// <exception cref="ArgumentNullException"> is thrown if <paramref name="paragraph"/> is null.</exception>
		/// <exception cref="Exception"> is thrown if the collection already contains an item with a <paramref name="paragraph"/>.</exception>
		public Section Add( Paragraph paragraph )
		{
			return this.AddHelper( paragraph );
		}

		private Section AddHelper( ContentBlock block )
		{
			if ( block == null )
			{
				throw new ArgumentNullException( "block" );
			}

			// Validation runs before the table is created, so a rejected block never allocates it.
			this.ValidateAddItem( block );

			if ( this.table == null )
			{
				this.table = new Dictionary<ContentBlock, Section>();
			}

			Section section = new Section( this, block );
			// Key uniqueness was checked in ValidateAddItem, so this Add does not hit a duplicate
			// key.
			this.table.Add( block, section );
			return section;
		}

		/// <summary>
		/// Determines whether the collection contains the <paramref name="paragraph"/>.
		/// </summary>
		/// <returns>True if the collection contains <paramref name="paragraph"/>; else false.</returns>
		public bool Contains( Paragraph paragraph )
		{
			return ContainsHelper( paragraph, "paragraph" );
		}

		/// <summary>
		/// Determines whether the collection contains the <paramref name="table"/>.
		/// </summary>
		/// <returns>True if the collection contains <paramref name="table"/>; else false.</returns>
		public bool Contains( Table table )
		{
			return ContainsHelper( table, "table" );
		}

		/// <summary>
		/// Determines whether the collection contains the <paramref name="contentBlock"/>.
		/// </summary>
		/// <returns>True if the collection contains <paramref name="contentBlock"/>; else false.</returns>
		public bool Contains( ContentBlock contentBlock )
		{
			return this.ContainsHelper( contentBlock, "contentBlock" );
		}

		/// <summary>
		/// paramName may be null, as from RemoveHelper, where the block is already known not to be
		/// null.
		/// </summary>
		private bool ContainsHelper( ContentBlock contentBlock, string paramName )
		{
			if ( contentBlock == null )
			{
				throw new ArgumentNullException( paramName );
			}

			Section section = null;
			return this.TryGetSection( contentBlock, out section );
		}

		internal bool TryGetSection( ContentBlock contentBlock, out Section section )
		{
			section = null;

			if ( this.table == null )
			{
				return false;
			}

			// Returns false when no sections have been added yet.
			return this.table.TryGetValue( contentBlock, out section );
		}

		/// <summary>
		/// Removes the <see cref="Section"/> defining the formatting of <paramref name="paragraph"/>.
		/// </summary>
		/// <exception cref="ArgumentNullException"> is thrown if <paramref name="paragraph"/> is null.</exception>
		/// <exception cref="Exception"> is thrown if the collection does not contain the <paramref name="paragraph"/>.</exception>
		public void Remove( Paragraph paragraph )
		{
			this.RemoveHelper( paragraph, true );
		}

		/// <summary>
		/// Removes the <see cref="Section"/> defining the formatting of <paramref name="table"/>.
		/// </summary>
		/// <exception cref="ArgumentNullException"> is thrown if <paramref name="table"/> is null.</exception>
		/// <exception cref="Exception"> is thrown if the collection does not contain the <paramref name="table"/>.</exception>
		public void Remove( Table table )
		{
			this.RemoveHelper( table, true );
		}

		/// <summary>
		/// With verify false, a null or absent block is ignored silently; with verify true each
		/// case throws.
		/// </summary>
		internal void RemoveHelper( ContentBlock block, bool verify )
		{
			if ( block == null )
			{
				if ( verify )
				{
					throw new ArgumentNullException( "block" );
				}

				return;
			}

			if ( !this.ContainsHelper( block, null ) )
			{
				if ( verify )
				{
					throw new Exception( SR.GetString( "Exception_SectionsCollection_ItemDoesNotExist", block.GetType().Name ) );
				}

				return;
			}

			// The Section object is not detached; a caller holding it still sees its block and
			// document.
			this.table.Remove( block );
		}

		private void ValidateAddItem( ContentBlock item )
		{
			// Each block can end at most one section.
			if ( this.table != null && this.table.ContainsKey( item ) )
			{
				throw new Exception( SR.GetString( "Exception_SectionsCollection_ItemExists", item.GetType().Name ) );
			}

			// A block outside any collection has no owner and is accepted; blocks in headers,
			// footers or cells are refused through their owner.
			IContentBlocksCollectionOwner owner = item._Collection != null ? item._Collection.Owner : null;

			if ( owner != null && !owner.SupportsSection( item ) )
			{
				throw new Exception( SR.GetString( "Exception_SectionsCollection_CannotAddItem", item.GetType().Name ) );
			}
		}

		/// <summary>
		/// Clears the collection.
		/// </summary>
		public void Clear()
		{
			if ( this.table != null )
			{
				this.table.Clear();
			}
		}

		#endregion // Public

		#region Overrides

		/// <summary>
		/// Returns a string containing the number of items in the collection.
		/// </summary>
		public override string ToString()
		{
			int count = this.table == null ? 0 : this.table.Count;
			return string.Format( "Count = {0}", count );
		}

		#endregion // Overrides

		#endregion // Methods

		#region IEnumerable<Section> Members

		IEnumerator<Section> IEnumerable<Section>.GetEnumerator()
		{
			// Yields nothing when the table was never created.
			if ( this.table != null && this.table.Count > 0 )
			{
				foreach ( Section section in this.table.Values )
				{
					yield return section;
				}
			}
		}

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
		{
			return ( (IEnumerable<Section>)this ).GetEnumerator();
		}

		#endregion // IEnumerable<Section> Members
	}
}
