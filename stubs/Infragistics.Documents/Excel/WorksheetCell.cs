// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorksheetCell, written from its callers in this tree.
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
    /// <summary>A worksheet cell and its value.</summary>
    public class WorksheetCell
    {
        internal WorksheetCell(int row, int column) { RowIndex = row; ColumnIndex = column; }
        public int RowIndex { get; }
        public int ColumnIndex { get; }
        public object Value { get; set; }

        /// <summary>The A1 reference of a zero-based row and column.</summary>
        internal static string Reference(int row, int column)
        {
            string letters = "";
            for (int c = column + 1; c > 0; c = (c - 1) / 26) letters = (char)('A' + (c - 1) % 26) + letters;
            return letters + (row + 1).ToString(CultureInfo.InvariantCulture);
        }

    }
}
