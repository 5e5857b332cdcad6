// Stand-in for Infragistics.Documents.Excel.Workbook (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using DocumentFormat.OpenXml;
using DocumentFormat.OpenXml.Packaging;
using X = DocumentFormat.OpenXml.Spreadsheet;

namespace Infragistics.Documents.Excel
{
    /// <summary>A workbook of worksheets, saved as and loaded from an Open XML spreadsheet (DocumentFormat.OpenXml).</summary>
    public class Workbook
    {
        public Workbook() : this(WorkbookFormat.Excel2007) { }
        public Workbook(WorkbookFormat format) { CurrentFormat = format; Worksheets = new WorksheetCollection(this); }

        public WorkbookFormat CurrentFormat { get; private set; }
        public WorksheetCollection Worksheets { get; }

        public void SetCurrentFormat(WorkbookFormat format) { CurrentFormat = format; }

        public void Save(string fileName) { Save(fileName, null); }

        public void Save(string fileName, object saveOptions)
        {
            using (FileStream stream = new FileStream(fileName, FileMode.Create, FileAccess.ReadWrite))
            {
                Save(stream);
            }
        }

        public void Save(Stream stream)
        {
            using (SpreadsheetDocument doc = SpreadsheetDocument.Create(stream, SpreadsheetDocumentType.Workbook))
            {
                WorkbookPart wbPart = doc.AddWorkbookPart();
                wbPart.Workbook = new X.Workbook();
                WorkbookStylesPart styles = wbPart.AddNewPart<WorkbookStylesPart>();
                // Style 1 shows a date (built-in number format 14).
                styles.Stylesheet = new X.Stylesheet(
                    new X.Fonts(new X.Font()), new X.Fills(new X.Fill(new X.PatternFill { PatternType = X.PatternValues.None })),
                    new X.Borders(new X.Border()), new X.CellStyleFormats(new X.CellFormat()),
                    new X.CellFormats(new X.CellFormat(), new X.CellFormat { NumberFormatId = 14, ApplyNumberFormat = true }));
                X.Sheets sheets = wbPart.Workbook.AppendChild(new X.Sheets());
                uint id = 1;
                foreach (Worksheet sheet in Worksheets)
                {
                    WorksheetPart part = wbPart.AddNewPart<WorksheetPart>();
                    X.SheetData data = new X.SheetData();
                    foreach (WorksheetRow row in sheet.Rows.Used)
                    {
                        X.Row xRow = new X.Row { RowIndex = (uint)row.Index + 1 };
                        foreach (WorksheetCell cell in row.Cells.Used)
                        {
                            if (cell.Value == null) continue;
                            xRow.Append(ToXml(cell));
                        }
                        data.Append(xRow);
                    }
                    part.Worksheet = new X.Worksheet(data);
                    sheets.Append(new X.Sheet { Id = wbPart.GetIdOfPart(part), SheetId = id++, Name = sheet.Name });
                }
                wbPart.Workbook.Save();
            }
        }

        private static X.Cell ToXml(WorksheetCell cell)
        {
            X.Cell x = new X.Cell { CellReference = WorksheetCell.Reference(cell.RowIndex, cell.ColumnIndex) };
            object v = cell.Value;
            if (v is DBNull) v = "";
            if (v is bool)
            {
                x.DataType = X.CellValues.Boolean;
                x.CellValue = new X.CellValue((bool)v ? "1" : "0");
            }
            else if (v is DateTime)
            {
                x.StyleIndex = 1;
                x.CellValue = new X.CellValue(((DateTime)v).ToOADate().ToString(CultureInfo.InvariantCulture));
            }
            else if (v is sbyte || v is byte || v is short || v is ushort || v is int || v is uint || v is long || v is ulong || v is float || v is double || v is decimal)
            {
                x.CellValue = new X.CellValue(Convert.ToDouble(v).ToString("R", CultureInfo.InvariantCulture));
            }
            else
            {
                x.DataType = X.CellValues.InlineString;
                x.InlineString = new X.InlineString(new X.Text(Convert.ToString(v)) { Space = SpaceProcessingModeValues.Preserve });
            }
            return x;
        }

        /// <summary>Reads the sheets, rows and cell values of a workbook file.</summary>
        public static Workbook Load(string fileName)
        {
            Workbook book = new Workbook();
            using (SpreadsheetDocument doc = SpreadsheetDocument.Open(fileName, false))
            {
                WorkbookPart wbPart = doc.WorkbookPart;
                List<string> shared = wbPart.SharedStringTablePart == null ? new List<string>()
                    : wbPart.SharedStringTablePart.SharedStringTable.Elements<X.SharedStringItem>().Select(s => s.InnerText).ToList();
                foreach (X.Sheet xSheet in wbPart.Workbook.Sheets.Elements<X.Sheet>())
                {
                    Worksheet sheet = book.Worksheets.Add(xSheet.Name);
                    WorksheetPart part = (WorksheetPart)wbPart.GetPartById(xSheet.Id);
                    foreach (X.Cell xCell in part.Worksheet.Descendants<X.Cell>())
                    {
                        int row, col;
                        WorksheetCell.Parse(xCell.CellReference, out row, out col);
                        sheet.Rows[row].Cells[col].Value = FromXml(xCell, shared);
                    }
                }
            }
            return book;
        }

        private static object FromXml(X.Cell cell, List<string> shared)
        {
            string text = cell.CellValue == null ? null : cell.CellValue.Text;
            if (cell.DataType == null) return text == null ? null : (object)double.Parse(text, CultureInfo.InvariantCulture);
            X.CellValues type = cell.DataType.Value;
            if (type == X.CellValues.SharedString) return shared[int.Parse(text, CultureInfo.InvariantCulture)];
            if (type == X.CellValues.InlineString) return cell.InlineString.InnerText;
            if (type == X.CellValues.Boolean) return text == "1";
            if (type == X.CellValues.Number) return double.Parse(text, CultureInfo.InvariantCulture);
            return text;
        }
    }
}
