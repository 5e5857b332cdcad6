// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorksheetRow, written from its callers in this tree.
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
    /// <summary>A worksheet row.</summary>
    public class WorksheetRow
    {
        internal WorksheetRow(int index) { Index = index; Cells = new WorksheetCellCollection(index); }
        public int Index { get; }
        public WorksheetCellCollection Cells { get; }
    }
}
