using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A block paragraph of content flow in a word processing document.
	/// </summary>
	public class Paragraph : ContentBlock
	{
		#region Member Variables

        private ContentRunsCollection contentRuns;
        private AnchorsCollection anchors;
		private ParagraphProperties properties;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="document">The owning <see cref="Document"/>.</param>
		public Paragraph( Document document )
			: base( document )
		{
		}

		internal Paragraph( ContentBlocksCollection collection )
			: base( collection )
		{
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal override bool HasContent
		{
			get
			{
				// Properties alone do not count as content; only runs or anchors do.
				return this.HasContentRuns || this.HasAnchors;
			}
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets the collection of <see cref="Anchor"/> instances that are anchored to the text in the paragraph.
		/// These anchors can be included in the generated document to display content, e.g. images, in the document.
		/// </summary>
		public AnchorsCollection Anchors
		{
			get
			{
				if ( this.anchors == null )
				{
					// Created on first access; HasAnchors stays false until an anchor is added.
					this.anchors = new AnchorsCollection( this );
				}

				return this.anchors;
			}
		}

		internal bool HasAnchors
		{
			get
			{
				return this.anchors != null && this.anchors.Count > 0;
			}
		}

		/// <summary>
		/// Gets the run of content inside a block paragraph in a word processing document.
		/// </summary>
		public ContentRunsCollection ContentRuns
		{
			get
			{
				if ( this.contentRuns == null )
				{
					this.contentRuns = new ContentRunsCollection( this );
				}

				return this.contentRuns;
			}
		}

		internal bool HasContentRuns
		{
			get
			{
				return this.contentRuns != null && this.contentRuns.Count > 0;
			}
		}

		/// <summary>
		/// Gets the properties of the paragraph.
		/// </summary>
		public ParagraphProperties Properties
		{
			get
			{
				if ( this.properties == null )
				{
					// The unit provider is captured at creation, so properties follow the document
					// that owns the block at that moment.
					this.properties = new ParagraphProperties( this.UnitOfMeasurementProvider );
				}

				return this.properties;
			}
		}

		internal bool HasProperties
		{
			get
			{
				// A properties object that exists but holds nothing to write still reports false.
				return this.properties != null && this.properties.ShouldSerialize();
			}
		}

		#endregion // Public

		#region Internal

		internal bool IsInHeaderOrFooter
		{
			get
			{
				// Walks up through nested owners, for example a paragraph in a table cell whose
				// table sits in a header, until an owner reports header or footer or a root owner
				// returns no parent.
				ContentBlocksCollection c = this._Collection;
				while ( c != null )
				{
					IContentBlocksCollectionOwner owner = c.Owner;

					if ( owner.IsHeaderOrFooter )
					{
						return true;
					}

					c = owner.Parent;
				}

				return false;
			}
		}

		#endregion // Internal

		#endregion // Properties
	}
}
