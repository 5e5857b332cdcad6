// Stand-in for Infragistics.Win.Printing.UltraPrintDocument (Infragistics.Win assembly, not served): a
// print document; its PrintPage handlers draw the pages.
using System.ComponentModel;
using System.Drawing.Printing;

namespace Infragistics.Win.Printing
{
    public class UltraPrintDocument : PrintDocument
    {
        public UltraPrintDocument()
        {
        }

        public UltraPrintDocument(IContainer container) : this()
        {
            container.Add(this);
        }
    }
}
