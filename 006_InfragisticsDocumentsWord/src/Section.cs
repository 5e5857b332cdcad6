namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a portion of a <see cref="Document"/>.
	/// </summary>
	public class Section : SectionBase
	{
		#region Member Variables

		private SectionsCollection collection;
		private ContentBlock contentBlock;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// The block marks the end of the section; the collection supplies the document.
		/// </summary>
		internal Section( SectionsCollection collection, ContentBlock contentBlock )
		{
			this.collection = collection;
			this.contentBlock = contentBlock;
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets the content block (<see cref="Paragraph"/> or <see cref="Table"/>) that represents the end of the section.
		/// </summary>
		public ContentBlock ContentBlock
		{
			get
			{
				return this.contentBlock;
			}
		}

		/// <summary>
		/// Gets the parent <see cref="Document"/>.
		/// </summary>
		public Document Document
		{
			get
			{
				return this._Document;
			}
		}

		#endregion // Public

		#region Internal

		internal override Document _Document
		{
			get
			{
				// Resolved through the collection each time, not cached.
				return this.collection.Document;
			}
		}

		#endregion // Internal

		#endregion // Properties
	}
}
