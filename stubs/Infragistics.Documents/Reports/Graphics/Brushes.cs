// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Brushes, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>Ready-made brushes.</summary>
    public static class Brushes
    {
        public static Brush Black { get { return new SolidColorBrush(Color.Black); } }
        public static Brush Gray { get { return new SolidColorBrush(Color.Gray); } }
        public static Brush LightGray { get { return new SolidColorBrush(Color.LightGray); } }
        public static Brush White { get { return new SolidColorBrush(Color.White); } }
    }
}
