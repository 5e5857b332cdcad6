// Part of the List & Label stand-in: lays the report data out as plain text lines on A4 PDF pages
// (PDFsharp, base font Helvetica, so no font files are needed), the fields first and then each
// table with a header row.
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using PdfSharp.Pdf;

namespace combit.Reporting
{
    internal static class ReportPdf
    {
        private static readonly Encoding Latin1 = Encoding.GetEncoding(1252);

        internal static void Write(string file, string title, List<DataTable> tables, Dictionary<string, object> fields)
        {
            var lines = new List<string>();
            foreach (var f in fields) lines.Add(f.Key + ": " + f.Value);
            foreach (DataTable table in tables)
            {
                var cells = new string[table.Columns.Count];
                for (int i = 0; i < cells.Length; i++) cells[i] = table.Columns[i].ColumnName;
                lines.Add(string.Join(" | ", cells));
                foreach (DataRow row in table.Rows)
                {
                    for (int i = 0; i < cells.Length; i++) cells[i] = Convert.ToString(row[i]);
                    lines.Add(string.Join(" | ", cells));
                }
            }
            using (var doc = new PdfDocument())
            {
                doc.Info.Title = title;
                const int perPage = 60;
                for (int first = 0; first == 0 || first < lines.Count; first += perPage)
                {
                    PdfPage page = doc.AddPage();
                    var font = new PdfDictionary(doc);
                    font.Elements.SetName("/Type", "/Font");
                    font.Elements.SetName("/Subtype", "/Type1");
                    font.Elements.SetName("/BaseFont", "/Helvetica");
                    font.Elements.SetName("/Encoding", "/WinAnsiEncoding");
                    var fonts = new PdfDictionary(doc);
                    fonts.Elements["/F1"] = font;
                    page.Resources.Elements["/Font"] = fonts;
                    var sb = new StringBuilder("BT /F1 12 Tf 40 800 Td (" + Escape(title) + ") Tj /F1 9 Tf 0 -24 Td 12 TL\n");
                    for (int i = first; i < lines.Count && i < first + perPage; i++)
                        sb.Append('(').Append(Escape(lines[i])).Append(") Tj T*\n");
                    sb.Append("ET\n");
                    page.Contents.AppendContent().CreateStream(Latin1.GetBytes(sb.ToString()));
                }
                doc.Save(file);
            }
        }

        private static string Escape(string text) =>
            (text ?? "").Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)").Replace("\r", " ").Replace("\n", " ");
    }
}
