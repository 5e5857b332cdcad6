// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Section.Section, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Band;
using Infragistics.Documents.Reports.Report.Text;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Section
{
    internal class Section : ContainerBlock, ISection
    {
        internal Section(Report parent) { Parent = parent; Owner = parent; }
        public Report Parent { get; }
        public PageSize PageSize { get; set; } = PageSizes.A4;
        public PageOrientation PageOrientation { get; set; } = PageOrientation.Portrait;
        public Margins PageMargins { get; set; } = new Margins(36f);
        private PageNumbering _pageNumbering;

        /// <summary>Page numbers are written once the numbering has been asked for.</summary>
        public PageNumbering PageNumbering
        {
            get { return _pageNumbering ?? (_pageNumbering = new PageNumbering()); }
            set { _pageNumbering = value; }
        }

        internal PageNumbering Numbering { get { return _pageNumbering; } }
        public IBand AddBand() { return Add(new BandBlock()); }
    }
}
