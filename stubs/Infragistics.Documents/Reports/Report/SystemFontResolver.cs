// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.SystemFontResolver, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Gives PDFsharp the machine's TrueType fonts: a family found by name, else a sans-serif face.</summary>
    internal class SystemFontResolver : IFontResolver
    {
        private static readonly string[] Folders = { "/usr/share/fonts", "/usr/local/share/fonts", Environment.GetFolderPath(Environment.SpecialFolder.Fonts) };
        private readonly Dictionary<string, string> _files = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public SystemFontResolver()
        {
            foreach (string folder in Folders)
            {
                if (string.IsNullOrEmpty(folder) || !Directory.Exists(folder)) continue;
                foreach (string file in Directory.GetFiles(folder, "*.ttf", SearchOption.AllDirectories))
                    _files[Path.GetFileNameWithoutExtension(file)] = file;
            }
        }

        private string Find(params string[] names)
        {
            foreach (string name in names)
            {
                string file;
                if (_files.TryGetValue(name, out file)) return file;
            }
            return null;
        }

        public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic)
        {
            string suffix = bold && italic ? "-BoldItalic" : bold ? "-Bold" : italic ? "-Italic" : "";
            string sansSuffix = bold && italic ? "-BoldOblique" : bold ? "-Bold" : italic ? "-Oblique" : "";
            string plain = (familyName ?? "").Replace(" ", "");
            string file = Find(plain + suffix, plain + sansSuffix, "DejaVuSans" + sansSuffix, "LiberationSans" + suffix.Replace("-", "-"), "DejaVuSans", plain);
            if (file == null)
            {
                foreach (string any in _files.Values) { file = any; break; }
            }
            return file == null ? null : new FontResolverInfo(file);
        }

        public byte[] GetFont(string faceName)
        {
            return File.ReadAllBytes(faceName);
        }
    }
}
