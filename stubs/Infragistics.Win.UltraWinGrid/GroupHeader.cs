// Stand-in for Infragistics.Win.UltraWinGrid.GroupHeader (Infragistics is not served): the header of a column group.
namespace Infragistics.Win.UltraWinGrid
{
	public class GroupHeader : HeaderBase
	{
		private readonly UltraGridGroup group;

		internal GroupHeader(UltraGridGroup group) { this.group = group; }

		public override UltraGridBand Band { get { return group.Band; } }
		internal override string DefaultCaption { get { return group.Key; } }
	}
}
