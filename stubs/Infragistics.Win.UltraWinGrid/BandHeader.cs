// Stand-in for Infragistics.Win.UltraWinGrid.BandHeader (Infragistics is not served): the header of a band.
namespace Infragistics.Win.UltraWinGrid
{
	public class BandHeader : HeaderBase
	{
		private readonly UltraGridBand band;

		internal BandHeader(UltraGridBand band) { this.band = band; }

		public override UltraGridBand Band { get { return band; } }
		internal override string DefaultCaption { get { return band.Key; } }
	}
}
