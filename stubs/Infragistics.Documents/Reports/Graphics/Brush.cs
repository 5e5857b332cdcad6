// Stand-in for Infragistics.Documents.Reports.Graphics.Brush (Infragistics is not served by any registry), written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>The base of the fills.</summary>
    public abstract class Brush
    {
    }
}
