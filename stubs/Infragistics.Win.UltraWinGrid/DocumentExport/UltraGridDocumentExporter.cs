// Stand-in for Infragistics.Win.UltraWinGrid.DocumentExport.UltraGridDocumentExporter (Infragistics is not
// served; the fragment's own exporter needs the whole internal print engine): fills a report section of
// Infragistics.Documents.Reports with a table of the grid's shown rows (header repeated on each page, child
// rows in a table nested under their parent row), or publishes such a report as a PDF file.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Section;
using Infragistics.Documents.Reports.Report.Table;
using Infragistics.Documents.Reports.Report.Text;

namespace Infragistics.Win.UltraWinGrid.DocumentExport
{
	public class UltraGridDocumentExporter : Component
	{
		public UltraGridDocumentExporter() { }

		public UltraGridDocumentExporter(System.ComponentModel.IContainer container)
		{
			if (container != null) container.Add(this);
		}

		public PageSize TargetPaperSize { get; set; }
		public PageOrientation TargetPaperOrientation { get; set; }

		/// <summary>Publishes a report with the grid's rows as a PDF file.</summary>
		public void Export(UltraGrid grid, string fileName, GridExportFileFormat fileFormat)
		{
			var report = new Report();
			Export(grid, report.AddSection());
			report.Publish(fileName, FileFormat.PDF);
		}

		/// <summary>Adds a table with the grid's shown rows to the section.</summary>
		public void Export(UltraGrid grid, ISection section)
		{
			if (TargetPaperSize != null) section.PageSize = TargetPaperSize;
			section.PageOrientation = TargetPaperOrientation;
			grid.UpdateData();
			AddRows(section, grid.Rows);
		}

		private static void AddRows(Infragistics.Documents.Reports.Report.IContainer container, RowsCollection rows)
		{
			if (rows.Band == null || rows.Band.Hidden) return;
			List<UltraGridColumn> columns = rows.Band.Columns.InVisibleOrder();
			if (columns.Count == 0) return;
			ITable table = container.AddTable();
			table.Borders = new Borders(new Pen(Color.Gray, 0.5f));
			if (rows.Band.ColHeadersVisible)
			{
				table.Header.Repeat = true;
				foreach (UltraGridColumn col in columns)
				{
					ITableCell cell = table.Header.AddCell();
					Prepare(cell, col);
					cell.Background = new Background(Brushes.LightGray);
					IText text = cell.AddText();
					text.Style = new Style(new Font("Arial", 8f, System.Drawing.FontStyle.Bold), Brushes.Black);
					text.AddContent(col.Header.Caption ?? "");
				}
			}
			foreach (UltraGridRow row in rows)
			{
				if (row.HiddenResolved) continue;
				ITableRow tr = table.AddRow();
				foreach (UltraGridColumn col in columns)
				{
					ITableCell cell = tr.AddCell();
					Prepare(cell, col);
					IText text = cell.AddText();
					text.Style = new Style(new Font("Arial", 8f), Brushes.Black);
					if (col.HasCellAppearance && col.CellAppearance.TextHAlign == HAlign.Right) text.Alignment = TextAlignment.Right;
					text.AddContent(row.Cells[col].Text);
				}
				foreach (UltraGridChildBand child in row.ChildBands)
				{
					if (child.Band.Hidden || child.Rows.VisibleRowCount == 0) continue;
					ITableCell holder = table.AddRow().AddCell();
					holder.Paddings = new Paddings(12f, 0f, 2f, 2f);
					AddRows(holder, child.Rows);
				}
			}
		}

		private static void Prepare(ITableCell cell, UltraGridColumn col)
		{
			cell.Width = new RelativeWidth(Math.Max(col.Width, 10));
			cell.Paddings = new Paddings(2f, 1f);
		}
	}
}
