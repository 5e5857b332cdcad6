/*
 * Holds the body of a section header or footer as a lazily created collection of content blocks
 * tied to the owning section. As a content-block owner it reports itself as a header or footer
 * with no parent collection, which ends the owner walk in Paragraph.IsInHeaderOrFooter. It also
 * refuses sections, so SectionsCollection rejects its blocks.
 */
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a header or footer in a section.
	/// </summary>
	public class SectionHeaderFooter : IContentBlocksCollectionOwner
	{
		#region Member Variables

		private SectionBase section;
		private ContentBlocksCollection contentBlocks;

		#endregion // Member Variables

		#region Constructor

		internal SectionHeaderFooter( SectionBase section )
		{
			this.InitSection( section );
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets the collection of content blocks displayed in body of the header or footer. Each block is either a <see cref="Paragraph"/> or a <see cref="Table"/>.
		/// </summary>
		public ContentBlocksCollection ContentBlocks
		{
			get
			{
				if ( contentBlocks == null )
				{
					// The section must be set before this runs, because the collection is created
					// with the section's document.
					contentBlocks = new ContentBlocksCollection( this.section._Document, this );                    
				}

				return contentBlocks;
			}
		}

		#endregion // Public

		#region Internal

		internal bool HasContent
		{
			get
			{
				// Creating the collection through ContentBlocks is not enough; at least one block
				// must be added before ShouldSerialize reports content.
				return contentBlocks != null && contentBlocks.Count > 0;
			}
		}

		#endregion // Internal

		#endregion // Properties

		#region Methods

		#region Internal

		internal void InitSection( SectionBase section )
		{
			this.section = section;
		}

		internal bool ShouldSerialize()
		{
			return this.HasContent;
		}

		#endregion // Internal

		#endregion // Methods

		#region IContentBlocksCollectionOwner Members

		ContentBlocksCollection.OwnerType IContentBlocksCollectionOwner.OwnerType
		{
			get
			{
				return ContentBlocksCollection.OwnerType.HeaderFooter;
			}
		}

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
				// Null marks the top of the owner chain, so a paragraph walking upward stops here.
				return null;
			}
		}

		bool IContentBlocksCollectionOwner.IsHeaderOrFooter
		{
			get
			{
				return true;
			}
		}

		#endregion // IContentBlocksCollectionOwner Members
	}
}
