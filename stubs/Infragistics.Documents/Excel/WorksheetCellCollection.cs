// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorksheetCellCollection, written from its callers in this tree.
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
    /// <summary>The cells of a row by zero-based column index.</summary>
    public class WorksheetCellCollection
    {
        private readonly int _row;
        private readonly SortedDictionary<int, WorksheetCell> _cells = new SortedDictionary<int, WorksheetCell>();
        internal WorksheetCellCollection(int row) { _row = row; }

        public WorksheetCell this[int index]
        {
            get
            {
                WorksheetCell cell;
                if (!_cells.TryGetValue(index, out cell)) _cells[index] = cell = new WorksheetCell(_row, index);
                return cell;
            }
        }

        internal IEnumerable<WorksheetCell> Used { get { return _cells.Values; } }
    }
}
