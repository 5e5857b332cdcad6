// Stand-in for Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter (Infragistics is not served):
// writes the rows of a grid into a worksheet of an Infragistics.Documents.Excel workbook (a header row with the
// column captions, then one row per shown row; child rows below their parent, one column further right) and
// saves it when given a file name.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Documents.Excel;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
	public class UltraGridExcelExporter : Component
	{
		public event EventHandler<InitializeColumnEventArgs> InitializeColumn;
		public event EventHandler<ExportStartedEventArgs> ExportStarted;

		public UltraGridExcelExporter() { }

		public UltraGridExcelExporter(IContainer container)
		{
			if (container != null) container.Add(this);
		}

		/// <summary>Exports the grid into a new workbook and saves it under the file name.</summary>
		public Workbook Export(UltraGrid grid, string fileName)
		{
			var workbook = new Workbook();
			Export(grid, workbook);
			workbook.Save(fileName);
			return workbook;
		}

		/// <summary>Exports the grid into the first worksheet of the workbook (made when it has none).</summary>
		public Workbook Export(UltraGrid grid, Workbook workbook)
		{
			return Export(grid, workbook.Worksheets.Count > 0 ? workbook.Worksheets[0] : workbook.Worksheets.Add("Sheet1"));
		}

		/// <summary>Exports the grid into the worksheet, from its first row on.</summary>
		public Workbook Export(UltraGrid grid, Worksheet sheet)
		{
			Workbook workbook = sheet.Workbook;
			grid.UpdateData();
			if (ExportStarted != null) ExportStarted(this, new ExportStartedEventArgs(grid.DisplayLayout, workbook, sheet));
			var formats = new Dictionary<UltraGridColumn, string>();
			int rowIndex = 0;
			WriteRows(grid.Rows, sheet, 0, ref rowIndex, formats);
			return workbook;
		}

		private void WriteRows(RowsCollection rows, Worksheet sheet, int level, ref int rowIndex, Dictionary<UltraGridColumn, string> formats)
		{
			if (rows.Band == null || rows.Band.Hidden) return;
			List<UltraGridColumn> columns = rows.Band.Columns.InVisibleOrder();
			bool headerDone = false;
			foreach (UltraGridRow row in rows)
			{
				if (row.HiddenResolved) continue;
				if (!headerDone)
				{
					for (int c = 0; c < columns.Count; c++)
					{
						if (!formats.ContainsKey(columns[c])) formats[columns[c]] = OnInitializeColumn(columns[c]);
						sheet.Rows[rowIndex].Cells[level + c].Value = columns[c].Header.Caption;
					}
					rowIndex++;
					headerDone = true;
				}
				for (int c = 0; c < columns.Count; c++)
					sheet.Rows[rowIndex].Cells[level + c].Value = ExcelValue(row.Cells[columns[c]]);
				rowIndex++;
				foreach (UltraGridChildBand child in row.ChildBands)
				{
					int before = rowIndex;
					WriteRows(child.Rows, sheet, level + 1, ref rowIndex, formats);
					if (rowIndex > before) headerDone = false;
				}
			}
		}

		private string OnInitializeColumn(UltraGridColumn column)
		{
			var e = new InitializeColumnEventArgs(column, column.Format);
			if (InitializeColumn != null) InitializeColumn(this, e);
			return e.ExcelFormatStr;
		}

		/// <summary>Numbers, dates and booleans go in as values; a value-list column goes in as its text.</summary>
		private static object ExcelValue(UltraGridCell cell)
		{
			object v = cell.Value;
			if (v == null || v is DBNull) return null;
			if (cell.ValueList != null || cell.Column.ValueList != null) return cell.Text;
			if (v is string || v is DateTime || v is bool || v is decimal || v is double || v is float
				|| v is int || v is long || v is short || v is byte) return v;
			return cell.Text;
		}
	}
}
