/*
 * Singleton marker for the non-errors filter value: Value creates the single instance on first
 * use, ToString shows UltraGridBand.FilterNonErrors, and Equals treats every NonErrorsClass as
 * equal.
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
	/// Returns a singleton representing the NonErrors in a column.
	/// </summary>
	[Serializable()]
	[EditorBrowsable(EditorBrowsableState.Never)]
	public class NonErrorsClass
	{
		internal NonErrorsClass()
		{

		}
		private static NonErrorsClass val;

		/// <summary>
		/// The singleton instance
		/// </summary>
		public static NonErrorsClass Value
		{
			get
			{
				if (val == null)
				{
					val = new NonErrorsClass();
				}
				return val;
			}    
		}

		#region NotPublished
		public override string ToString()
		{
			return UltraGridBand.FilterNonErrors;
		}

		/// <summary>
		/// A constant hash agrees with type-based Equals, so every instance hashes and compares
		/// alike.
		/// </summary>
		public override int GetHashCode()
		{
			return -1;
		}

		public override bool Equals(object o)
		{
			return o is NonErrorsClass;
		}
		#endregion //NotPublished
	}
}
