namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A structure defining the end of a <see cref="Section"/>.
	/// </summary>
	public class DocumentFinalSection : SectionBase
	{
		#region Member Variables

		private Document document;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// The final section holds its document directly, not through a SectionsCollection.
		/// </summary>
		internal DocumentFinalSection( Document document )
		{
			this.document = document;
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal override Document _Document
		{
			get { return this.document; }
		}

		#endregion // Internal

		#endregion // Properties
	}
}
