// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Excel.WorksheetCollection, written from its callers in this tree.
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
    /// <summary>The worksheets of a workbook.</summary>
    public class WorksheetCollection : IEnumerable<Worksheet>
    {
        /// <summary>
        /// Keeps worksheets in the order they were added. Add accepts any name, including one
        /// already in use, whereas Infragistics rejects a duplicate worksheet name.
        /// </summary>
        private readonly Workbook _workbook;
        private readonly List<Worksheet> _sheets = new List<Worksheet>();
        internal WorksheetCollection(Workbook workbook) { _workbook = workbook; }

        public int Count { get { return _sheets.Count; } }
        public Worksheet this[int index] { get { return _sheets[index]; } }
        public Worksheet this[string name] { get { return _sheets.First(s => string.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase)); } }

        public Worksheet Add(string name)
        {
            Worksheet sheet = new Worksheet(_workbook, name);
            _sheets.Add(sheet);
            return sheet;
        }

        public IEnumerator<Worksheet> GetEnumerator() { return _sheets.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return _sheets.GetEnumerator(); }
    }
}
