// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Word.PageOrientation, written from its callers in this tree.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;

namespace Infragistics.Documents.Word
{
    /// <summary>The orientation of a section's pages.</summary>
    public enum PageOrientation
    {
        Portrait,
        Landscape
    }
}
