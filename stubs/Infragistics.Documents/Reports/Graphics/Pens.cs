// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Pens, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>Ready-made pens.</summary>
    public static class Pens
    {
        public static Pen Black { get { return new Pen(Color.Black); } }
        public static Pen Gray { get { return new Pen(Color.Gray); } }
        public static Pen LightGray { get { return new Pen(Color.LightGray); } }
        public static Pen White { get { return new Pen(Color.White); } }
    }
}
