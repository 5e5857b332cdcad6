/*
 * Singleton marker for the errors filter value: Value creates the single instance on first use,
 * ToString shows UltraGridBand.FilterErrors, and Equals treats every ErrorsClass as equal.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Returns a singleton representing the Errors in a column.
	/// </summary>
	[Serializable()]
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class ErrorsClass
	{
		internal ErrorsClass()
		{

		}
		private static ErrorsClass val;

		/// <summary>
		/// The singleton instance
		/// </summary>
		public static ErrorsClass Value
		{
			get
			{
				if (val == null)
				{
					val = new ErrorsClass();
				}
				return val;
			}    
		}

		#region NotPublished
		public override string ToString()
		{
			return UltraGridBand.FilterErrors;
		}

		/// <summary>
		/// A constant hash agrees with type-based Equals, so all instances fall into one hash
		/// bucket and compare equal.
		/// </summary>
		public override int GetHashCode()
		{
			return -1;
		}

		public override bool Equals(object o)
		{
			return o is ErrorsClass;
		}
		#endregion //NotPublished
	}

}
