using System;

using Infragistics.Documents.Common;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Defines an abtract base for block contents.
	/// </summary>
	/// <seealso cref="Table"/>
	/// <seealso cref="Paragraph"/>
	public abstract class ContentBlock
	{
		#region Constructor

		/// <summary>
		/// A block made through a collection takes its document from that collection, not from its
		/// own field.
		/// </summary>
		internal ContentBlock(ContentBlocksCollection collection)
		{
			this.InitCollection(collection);
		}

		/// <summary>
		/// Initializes a new instance of the <b>ContentBlock</b> class for the specified document.
		/// </summary>
		/// <param name="document">An instance of <see cref="Document"/>, which owns the <see cref="CollectionBase{T}"/> of <see cref="ContentBlock"/>.</param>
		/// <seealso cref="Document" />
		public ContentBlock(Document document)
		{
			// A block built straight from a document is unowned until it is added; Document then
			// reads this field.
			this.document = document;
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal ContentBlocksCollection _Collection
		{
			get { return this.collection; }
		}

		internal abstract bool HasContent
		{
			get;
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets the 0-based index of the block content in the collection.
		/// </summary>
		public int Index
		{
			get
			{
				if (this.collection == null)
					return -1;

				// IndexOf throws on null but never gets it here; for large collections the lookup
				// goes through the cached table.
				return this.collection.IndexOf(this);
			}
		}

		#endregion // Public

		#region UnitOfMeasurementProvider

		internal IUnitOfMeasurementProvider UnitOfMeasurementProvider
		{
			get
			{
				// Falls back to the document only while the block is detached.
				if (this.collection == null)
				{
					if (this.document == null)
						return null;

					return this.document;
				}

				return this.collection.UnitOfMeasurementProvider;
			}
		}

		#endregion // UnitOfMeasurementProvider

		#region Document

		/// <summary>
		/// Gets an <see cref="Document"/> to which the <b>ContentBlock</b> belongs.
		/// </summary>
		public Document Document
		{
			get
			{
				if (this.collection == null)
					return this.document;

				return this.collection.Document;
			}
		}

		#endregion // Document

		#endregion // Properties

		#region Methods

		#region Internal

		internal void InitCollection(ContentBlocksCollection collection)
		{
			this.collection = collection;

			// Detaching also clears the document, so a removed block reports a null Document.
			if (this.collection == null)
				this.InitDocument(null);
		}

		internal void InitDocument(Document document)
		{
			this.document = document;
		}

		#endregion // Internal

		#endregion // Methods

		#region Fields

		private Document document;
		private ContentBlocksCollection collection;

		#endregion FIELDS
	}
}
