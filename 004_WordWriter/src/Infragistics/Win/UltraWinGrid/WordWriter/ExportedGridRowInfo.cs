/*
 * Wraps one grid row taken part in the export; UltraGridExporterHelper keeps these in a stack, and
 * the row is fixed at construction because only a getter exposes it.
 */
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid.WordWriter
{
	#region ExportedGridRowInfo class...

	internal class ExportedGridRowInfo
	{
		private UltraGridRow row;

		#region Constructor...
		public ExportedGridRowInfo(UltraGridRow row)
		{
			this.row = row;
		}
		#endregion //Constructor...

		#region Public methods and properties...
		
		#region Row
		/// <summary>
		/// Gets the UltraGridRow that is being exported.
		/// </summary>
		public UltraGridRow Row { get { return this.row; } }
		#endregion //Row

		#endregion //Public methods and properties...
	}
	#endregion //ExportedGridRowInfo class...
}
