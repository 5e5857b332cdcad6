// Stand-in for Infragistics.Win.UltraWinGrid.BandsSerializer (Infragistics is not served): takes the bands the
// form designer set up; their settings apply to the bands of the bound data in the same order.
namespace Infragistics.Win.UltraWinGrid
{
	public class BandsSerializer
	{
		private readonly BandsCollection bands;

		internal BandsSerializer(BandsCollection bands) { this.bands = bands; }

		public void Add(UltraGridBand band) { bands.AddDesigned(band); }
	}
}
