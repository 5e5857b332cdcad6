// Stand-in for Infragistics.Documents.Reports.Graphics.SolidColorBrush (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>A fill with one colour.</summary>
    public class SolidColorBrush : Brush
    {
        public SolidColorBrush(Color color) { Color = color; }
        public Color Color { get; set; }
    }
}
