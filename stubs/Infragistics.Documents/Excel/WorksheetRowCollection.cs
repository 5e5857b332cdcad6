// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorksheetRowCollection, written from its callers in this tree.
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
    /// <summary>The rows of a worksheet by zero-based index.</summary>
    public class WorksheetRowCollection
    {
        private readonly SortedDictionary<int, WorksheetRow> _rows = new SortedDictionary<int, WorksheetRow>();

        public WorksheetRow this[int index]
        {
            get
            {
                WorksheetRow row;
                if (!_rows.TryGetValue(index, out row)) _rows[index] = row = new WorksheetRow(index);
                return row;
            }
        }

        internal IEnumerable<WorksheetRow> Used { get { return _rows.Values; } }
    }
}
