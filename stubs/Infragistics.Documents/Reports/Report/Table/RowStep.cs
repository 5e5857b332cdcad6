// Infragistics.Documents stand-in (the library is not served by any registry): Infragistics.Documents.Reports.Report.Table.RowStep, written from its callers in this tree.
using System;
using System.Collections.Generic;
using Infragistics.Documents.Reports.Graphics;
using Infragistics.Documents.Reports.Report;
using Infragistics.Documents.Reports.Report.Grid;
using Infragistics.Documents.Reports.Report.Projection;
using Infragistics.Documents.Reports.Report.Text;
using Infragistics.Documents.Reports.Report.Tree;
using RA = Infragistics.Documents.Reports.Report.Alignment;

namespace Infragistics.Documents.Reports.Report.Table
{
    /// <summary>One row of a table in the page flow: the row measures itself into the page's region.</summary>
    internal class RowStep : Block
    {
        private readonly TableRow _row;
        private readonly Table _table;
        internal bool ResetFirst;

        internal RowStep(TableRow row, Table table, RowStep repeat) { _row = row; _table = table; RepeatAfterBreak = repeat; }

        internal override float MeasureContent(PdfRenderer r, float width) { return 0; }
        internal override void DrawContent(PdfRenderer r, float x, float y, float width, float height) { }

        /// <summary>Measures the row at the table's place in the region and draws the areas it adds; false where the page must break first.</summary>
        internal override bool Place(PdfRenderer r, Composition page, bool fresh)
        {
            if (ResetFirst) _row.Reset();
            page.SaveScene();
            float width = _table.OuterWidth(page.Scene.Width);
            float left = (_table.Margins == null ? 0 : _table.Margins.Left) + (_table.Paddings == null ? 0 : _table.Paddings.Left);
            float right = (_table.Margins == null ? 0 : _table.Margins.Right) + (_table.Paddings == null ? 0 : _table.Paddings.Right);
            page.Scene.Left += left;
            page.Scene.Width = Math.Max(width - left - right, 1f);
            int before = page.Content.Count;
            MeasureResult result = _row.Measure(page, r, MeasureMode.Normal);
            page.RestoreScene();
            for (int i = before; i < page.Content.Count; i++) page.Content[i].Draw(r);
            return result == MeasureResult.Ok;
        }
    }
}
