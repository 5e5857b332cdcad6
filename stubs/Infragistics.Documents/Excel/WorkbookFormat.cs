// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorkbookFormat, written from its callers in this tree.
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
    /// <summary>The file formats of a workbook; the stand-in writes each as an Open XML workbook (.xlsx content).</summary>
    public enum WorkbookFormat
    {
        Excel97To2003,
        Excel2007,
        Excel2007MacroEnabled
    }
}
