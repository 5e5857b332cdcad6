// Stand-in for an Excel workbook: the cell values of every sheet, read once through
// ExcelDataReader, and the document properties set on it (kept in memory).
using System;
using System.Collections.Generic;
using System.IO;
using ExcelDataReader;

namespace ExcelCom
{
    /// <summary>
    /// Cell values are read once from the file; document properties stay in memory and are never
    /// saved.
    /// </summary>
    public class Workbook
    {
        private readonly List<Worksheet> sheets = new List<Worksheet>();
        private readonly Dictionary<string, DocumentProperty> custom = new Dictionary<string, DocumentProperty>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, DocumentProperty> builtin = new Dictionary<string, DocumentProperty>(StringComparer.OrdinalIgnoreCase);

        internal Workbook(string fileName)
        {
            FullName = fileName;
            using (var stream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(stream))
            {
                do
                {
                    var rows = new List<object[]>();
                    while (reader.Read())
                    {
                        var row = new object[reader.FieldCount];
                        for (int i = 0; i < row.Length; i++) row[i] = reader.GetValue(i);
                        rows.Add(row);
                    }
                    sheets.Add(new Worksheet(reader.Name, rows));
                } while (reader.NextResult());
            }
        }

        public string FullName { get; }

        public string Name => Path.GetFileName(FullName);

        // A sheet by its number (from 1) or its name.
        public Worksheet Worksheets(object Index)
        {
            if (Index is string name)
            {
                Worksheet found = sheets.Find(s => string.Equals(s.Name, name.Trim(), StringComparison.OrdinalIgnoreCase));
                if (found == null) throw new ArgumentException("Tabellenblatt nicht gefunden: " + name);
                return found;
            }
            return sheets[Convert.ToInt32(Index) - 1];
        }

        public Worksheet Sheets(object Index) => Worksheets(Index);

        public DocumentProperty CustomDocumentProperties(string Name) => Property(custom, Name);

        public DocumentProperty BuiltinDocumentProperties(string Name) => Property(builtin, Name);

        private static DocumentProperty Property(Dictionary<string, DocumentProperty> list, string name)
        {
            DocumentProperty p;
            // A missing name gives a new empty property here, where Excel throws.
            if (!list.TryGetValue(name, out p)) list[name] = p = new DocumentProperty { Name = name, Value = "" };
            return p;
        }

        /// <summary>
        /// Ignores SaveChanges and saves nothing, unlike Excel.
        /// </summary>
        public void Close(object SaveChanges = null) { }
    }
}
