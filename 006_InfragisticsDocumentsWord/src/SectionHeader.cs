namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a header in a section.
	/// </summary>
	public class SectionHeader : SectionHeaderFooter
	{
		/// <summary>
		/// Created only by SectionBase, which passes itself as owner.
		/// </summary>
		internal SectionHeader( SectionBase section )
			: base( section )
		{
		}
	}
}
