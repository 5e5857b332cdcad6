// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridGroup (Infragistics is not served): a named group of columns under one header.
namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridGroup
	{
		private readonly UltraGridBand band;
		private GroupHeader header;

		internal UltraGridGroup(UltraGridBand band, string key)
		{
			this.band = band;
			Key = key;
		}

		public string Key { get; private set; }
		public UltraGridBand Band { get { return band; } }
		public GroupHeader Header { get { return header ?? (header = new GroupHeader(this)); } }
		public object Tag { get; set; }
	}
}
