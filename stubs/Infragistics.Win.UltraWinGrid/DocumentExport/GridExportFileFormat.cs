// Stand-in for the Infragistics.Win.UltraWinGrid.DocumentExport.GridExportFileFormat enumeration (Infragistics not served): the file formats the iBS code exports to.
namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
	public enum GridExportFileFormat
	{
		PDF,
	}
}
