// Stand-in for the Infragistics.Win.UltraWinGrid.FilterLogicalOperator enumeration (Infragistics not served): how a column's filter conditions are joined.
namespace Infragistics.Win.UltraWinGrid
{
	public enum FilterLogicalOperator
	{
		And,
		Or,
	}
}
