// Stand-in for Infragistics.Win.UltraWinGrid.ExcelExport.InitializeColumnEventArgs (Infragistics is not served):
// a column about to be exported, with the Excel number format the handler may set.
using System;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	public class InitializeColumnEventArgs : EventArgs
	{
		public InitializeColumnEventArgs(UltraGridColumn column, string frameworkFormatStr)
		{
			Column = column;
			FrameworkFormatStr = frameworkFormatStr;
		}

		public UltraGridColumn Column { get; private set; }
		public string FrameworkFormatStr { get; private set; }
		public string ExcelFormatStr { get; set; }
	}
}
