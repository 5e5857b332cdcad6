/*
 * A plain list type that holds a table's rows, in their order.
 */
using System.Collections.Generic;

namespace Infragistics.Documents.Reports.Report.Table
{
    internal class TableRowCollection : List<TableRow>
    {
        public TableRowCollection()
        {
        }
    }
}
