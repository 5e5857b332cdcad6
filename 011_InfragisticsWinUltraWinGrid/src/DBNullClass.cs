using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Returns a singleton representing the null value for the ColumnFilter.
	/// </summary>
	internal class DBNullClass
	{
		internal DBNullClass()
		{

		}
		private static DBNullClass val;

		/// <summary>
		/// The singleton instance
		/// </summary>
		public static DBNullClass Value
		{
			get
			{
				// Created lazily on first read; there is no lock, so concurrent first reads may
				// create more than one instance.
				if (val == null)
				{
					val = new DBNullClass();
				}
				return val;
			}    
		}

		#region NotPublished
		public override string ToString()
		{
			// The display text comes from the localized resource, so it follows the current UI
			// culture.
			return SR.GetString("RowFilterDialogDBNullItem");
		}

		#endregion //NotPublished
	}
}
