// Stand-in for Infragistics.Win.UltraWinGrid.ExcelExport.ExportStartedEventArgs (Infragistics is not served):
// the layout about to be exported (a band hidden here is left out) and the workbook it goes to.
using System;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	public class ExportStartedEventArgs : EventArgs
	{
		public ExportStartedEventArgs(UltraGridLayout layout, Workbook workbook, Worksheet currentWorksheet)
		{
			Layout = layout;
			Workbook = workbook;
			CurrentWorksheet = currentWorksheet;
		}

		public UltraGridLayout Layout { get; private set; }
		public Workbook Workbook { get; private set; }
		public Worksheet CurrentWorksheet { get; private set; }
	}
}
