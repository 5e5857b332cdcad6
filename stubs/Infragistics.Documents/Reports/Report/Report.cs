// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Report, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Section;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>
    /// A report: a list of sections that Publish lays out on pages and writes to a PDF file
    /// (through PDFsharp).
    /// </summary>
    public class Report
    {
        internal readonly List<Section.Section> Sections = new List<Section.Section>();

        /// <summary>A file that keeps attached image data while the report is built.</summary>
        public Infragistics.Documents.Reports.Utils.FileBuffer FileBuffer { get; set; }

        public ISection AddSection()
        {
            Section.Section section = new Section.Section(this);
            Sections.Add(section);
            return section;
        }

        public void Publish(string fileName, FileFormat fileFormat)
        {
            using (FileStream stream = new FileStream(fileName, FileMode.Create, FileAccess.Write))
            {
                Publish(stream, fileFormat);
            }
        }

        public void Publish(Stream stream, FileFormat fileFormat)
        {
            if (fileFormat != FileFormat.PDF)
            {
                throw new NotSupportedException(fileFormat.ToString());
            }
            new PdfRenderer(this).Write(stream);
        }
    }
}
