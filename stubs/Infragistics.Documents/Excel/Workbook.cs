// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.Workbook, written from its callers in this tree.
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
        /// <summary>
        /// Saves every sheet as an Open XML workbook whatever CurrentFormat says, where
        /// Infragistics writes the binary .xls format for Excel97To2003; only cell values and one
        /// date style are written, with no other formatting.
        /// </summary>
        public Workbook() : this(WorkbookFormat.Excel2007) { }
        public Workbook(WorkbookFormat format) { CurrentFormat = format; Worksheets = new WorksheetCollection(this); }

        public WorkbookFormat CurrentFormat { get; private set; }
        public WorksheetCollection Worksheets { get; }

        public void SetCurrentFormat(WorkbookFormat format) { CurrentFormat = format; }

        public void Save(string fileName) { Save(fileName, null); }

        /// <summary>
        /// saveOptions is ignored.
        /// </summary>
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

        /// <summary>Reads the sheets, rows and cell values of a workbook file (.xlsx or .xls, through ExcelDataReader).</summary>
        public static Workbook Load(string fileName)
        {
            // Only cell values are read, so formats and formulas in the file are dropped, unlike
            // Infragistics, which loads them.
            Workbook book = new Workbook();
            using (FileStream stream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (ExcelDataReader.IExcelDataReader reader = ExcelDataReader.ExcelReaderFactory.CreateReader(stream))
            {
                do
                {
                    Worksheet sheet = book.Worksheets.Add(reader.Name);
                    for (int row = 0; reader.Read(); row++)
                    {
                        for (int col = 0; col < reader.FieldCount; col++)
                        {
                            object value = reader.GetValue(col);
                            if (value != null) sheet.Rows[row].Cells[col].Value = value;
                        }
                    }
                } while (reader.NextResult());
            }
            return book;
        }
    }
}
