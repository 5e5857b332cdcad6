// Stand-in for Infragistics.Win.UltraWinGrid.FilterCondition (Infragistics is not served; the fragment's own
// FilterCondition needs the whole internal filter engine): one condition of a column filter, compared
// against the cell's value.
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace Infragistics.Win.UltraWinGrid
{
	public class FilterCondition
	{
		private readonly UltraGridColumn column;
		private readonly FilterComparisionOperator comparisionOperator;
		private readonly object compareValue;

		public FilterCondition(UltraGridColumn column, FilterComparisionOperator comparisionOperator, object compareValue)
		{
			this.column = column;
			this.comparisionOperator = comparisionOperator;
			this.compareValue = compareValue;
		}

		public UltraGridColumn Column { get { return column; } }
		public FilterComparisionOperator ComparisionOperator { get { return comparisionOperator; } }
		public object CompareValue { get { return compareValue; } }

		/// <summary>True when the row's cell meets the condition. Text comparisons ignore case.</summary>
		public bool MeetsCriteria(UltraGridRow row)
		{
			object value = row.Cells[column].Value;
			bool valueNull = value == null || value is DBNull;
			bool compareNull = compareValue == null || compareValue is DBNull;
			if (comparisionOperator == FilterComparisionOperator.Equals)
			{
				if (valueNull || compareNull) return valueNull && compareNull || (compareNull && value is string && ((string)value).Length == 0);
				if (compareValue is string) return string.Equals(row.Cells[column].Text, (string)compareValue, StringComparison.CurrentCultureIgnoreCase)
					|| string.Equals(Convert.ToString(value, CultureInfo.CurrentCulture), (string)compareValue, StringComparison.CurrentCultureIgnoreCase);
				return RowsCollection.CompareValues(value, compareValue) == 0;
			}
			if (valueNull || compareNull) return false;
			string text = Convert.ToString(value, CultureInfo.CurrentCulture);
			string pattern = Convert.ToString(compareValue, CultureInfo.CurrentCulture);
			switch (comparisionOperator)
			{
				case FilterComparisionOperator.Contains:
					return text.IndexOf(pattern, StringComparison.CurrentCultureIgnoreCase) >= 0;
				case FilterComparisionOperator.StartsWith:
					return text.StartsWith(pattern, StringComparison.CurrentCultureIgnoreCase);
				// Every operator other than Equals, Contains and StartsWith, NotEquals and
				// GreaterThan included, is matched here as a wildcard pattern against the whole
				// text of the value, while UltraGrid evaluates each operator by its own meaning.
				default:
					string regex = "^" + Regex.Escape(pattern).Replace(@"\*", ".*").Replace(@"\?", ".").Replace("#", "[0-9]") + "$";
					return Regex.IsMatch(text, regex, RegexOptions.IgnoreCase | RegexOptions.CultureInvariant);
			}
		}
	}
}
