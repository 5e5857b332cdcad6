// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Visitor, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report.Projection;

namespace Infragistics.Documents.Reports.Report
{
    /// <summary>Walks measured elements: rows, then their cells.</summary>
    internal abstract class Visitor
    {
        public abstract void Process(Table.TableRow row);
        public abstract void Exit(Table.TableRow row);
        public abstract void Process(Table.TableCell cell);
    }
}
