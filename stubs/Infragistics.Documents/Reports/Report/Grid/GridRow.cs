// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Grid.GridRow, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Report;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Grid
{
    internal class GridRow : IGridRow
    {
        internal readonly List<GridCell> Cells = new List<GridCell>();
        internal Report Owner;
        public Height Height { get; set; }
        public IGridCell AddCell()
        {
            GridCell cell = new GridCell(this) { Owner = Owner };
            Cells.Add(cell);
            return cell;
        }
    }
}
