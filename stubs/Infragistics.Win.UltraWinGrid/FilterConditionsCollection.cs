// Stand-in for Infragistics.Win.UltraWinGrid.FilterConditionsCollection (Infragistics is not served): the
// conditions of one column filter.
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinGrid
{
	public class FilterConditionsCollection : IEnumerable
	{
		private readonly ColumnFilter filter;
		private readonly List<FilterCondition> conditions = new List<FilterCondition>();

		internal FilterConditionsCollection(ColumnFilter filter) { this.filter = filter; }

		public int Count { get { return conditions.Count; } }
		public FilterCondition this[int index] { get { return conditions[index]; } }
		internal ColumnFilter ColumnFilter { get { return filter; } }

		public FilterCondition Add(FilterComparisionOperator comparisionOperator, object compareValue)
		{
			var c = new FilterCondition(filter.Column, comparisionOperator, compareValue);
			conditions.Add(c);
			filter.Changed();
			return c;
		}

		public void Clear()
		{
			conditions.Clear();
			filter.Changed();
		}

		internal void ClearInternal() { conditions.Clear(); }

		public IEnumerator GetEnumerator() { return conditions.GetEnumerator(); }
	}
}
