// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Graphics.Brush, written from its callers in this tree.
using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Graphics
{
    /// <summary>The base of the fills.</summary>
    public abstract class Brush
    {
    }
}
