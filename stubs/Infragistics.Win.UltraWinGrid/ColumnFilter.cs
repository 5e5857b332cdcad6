// Stand-in for Infragistics.Win.UltraWinGrid.ColumnFilter (Infragistics is not served): the filter conditions
// of one column, joined by LogicalOperator.
namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnFilter
	{
		private readonly UltraGridColumn column;
		private readonly ColumnFiltersCollection owner;
		private readonly FilterConditionsCollection conditions;

		internal ColumnFilter(UltraGridColumn column, ColumnFiltersCollection owner)
		{
			this.column = column;
			this.owner = owner;
			conditions = new FilterConditionsCollection(this);
		}

		public UltraGridColumn Column { get { return column; } }
		public FilterConditionsCollection FilterConditions { get { return conditions; } }
		public FilterLogicalOperator LogicalOperator { get; set; }

		public void ClearFilterConditions()
		{
			conditions.ClearInternal();
			Changed();
		}

		internal void Changed() { owner.FiltersChanged(this); }

		internal bool MeetsCriteria(UltraGridRow row)
		{
			if (conditions.Count == 0) return true;
			bool or = LogicalOperator == FilterLogicalOperator.Or;
			foreach (FilterCondition c in conditions)
			{
				bool ok = c.MeetsCriteria(row);
				if (or && ok) return true;
				if (!or && !ok) return false;
			}
			return !or;
		}
	}
}
