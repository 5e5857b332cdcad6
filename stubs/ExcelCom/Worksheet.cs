// Stand-in for an Excel worksheet: its cell values by address ("B3") or by row and column.
using System;
using System.Collections.Generic;

namespace ExcelCom
{
    public class Worksheet
    {
        private readonly List<object[]> rows;

        internal Worksheet(string name, List<object[]> rows)
        {
            Name = name;
            this.rows = rows;
        }

        public string Name { get; }

        public Range Cells(int RowIndex, int ColumnIndex) =>
            new Range(RowIndex <= rows.Count && ColumnIndex <= rows[RowIndex - 1].Length ? rows[RowIndex - 1][ColumnIndex - 1] : null);

        // An address is column letters and a row number, e.g. "AG1".
        public Range Range(string Cell)
        {
            string address = (Cell ?? "").Trim().Replace("$", "").ToUpperInvariant();
            int i = 0, column = 0;
            while (i < address.Length && address[i] >= 'A' && address[i] <= 'Z') column = column * 26 + (address[i++] - 'A' + 1);
            int row;
            if (column == 0 || !int.TryParse(address.Substring(i), out row) || row < 1) throw new ArgumentException("Zelladresse ungültig: " + Cell);
            return Cells(row, column);
        }
    }
}
