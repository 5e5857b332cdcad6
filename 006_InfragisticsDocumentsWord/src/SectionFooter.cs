namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a footer in a section.
	/// </summary>
	public class SectionFooter : SectionHeaderFooter
	{
		/// <summary>
		/// Created only by SectionBase, which passes itself as owner.
		/// </summary>
		internal SectionFooter( SectionBase section )
			: base( section )
		{
		}
	}
}
