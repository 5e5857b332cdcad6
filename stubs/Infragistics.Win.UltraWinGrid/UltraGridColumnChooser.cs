// Stand-in for Infragistics.Win.UltraWinGrid.UltraGridColumnChooser (Infragistics is not served): a list of
// the columns of a band with a check box each; unchecking hides the column in the source grid.
using System.Collections.Generic;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class UltraGridColumnChooser : Control
	{
		private readonly CheckedListBox list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
		private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();
		private UltraGridBand currentBand;
		private ColumnDisplayOrder columnDisplayOrder;

		public UltraGridColumnChooser()
		{
			Controls.Add(list);
			list.ItemCheck += (s, e) => { if (e.Index < columns.Count) columns[e.Index].Hidden = e.NewValue != CheckState.Checked; };
		}

		public UltraGridBase SourceGrid { get; set; }

		public UltraGridBand CurrentBand
		{
			get { return currentBand; }
			set { currentBand = value; Fill(); }
		}

		public ColumnDisplayOrder ColumnDisplayOrder
		{
			get { return columnDisplayOrder; }
			set { columnDisplayOrder = value; Fill(); }
		}

		/// <summary>Lists the band's columns in the grid's order (hidden ones unchecked).</summary>
		private void Fill()
		{
			list.Items.Clear();
			columns.Clear();
			if (currentBand == null) return;
			var all = new List<UltraGridColumn>();
			foreach (UltraGridColumn c in currentBand.Columns) if (!c.IsChaptered) all.Add(c);
			all.Sort((a, b) => currentBand.Columns.PositionOf(a).CompareTo(currentBand.Columns.PositionOf(b)));
			foreach (UltraGridColumn c in all)
			{
				columns.Add(c);
				list.Items.Add(c.Header.Caption, !c.Hidden);
			}
		}
	}
}
