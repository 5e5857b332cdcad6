using System;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Returns a singleton representing the non-blank rows in a column.
	/// </summary>
	[Serializable()]
	public class NonBlanksClass
	{
		internal NonBlanksClass()
		{

		}
		private static NonBlanksClass val;

		/// <summary>
		/// The singleton instance
		/// </summary>
		public static NonBlanksClass Value
		{
			get
			{
				// The instance is created lazily on first read; the check is not locked, so two
				// threads racing here can each build one, which is harmless because Equals treats
				// every instance as equal.
				if (val == null)
				{
					val = new NonBlanksClass();
				}
				return val;
			}    
		}

		#region NotPublished
		public override string ToString()
		{
			return UltraGridBand.FilterNonBlanks;
		}

		/// <summary>
		/// Every instance hashes alike, matching Equals, which treats any NonBlanksClass as equal
		/// to any other.
		/// </summary>
		public override int GetHashCode()
		{
			return -1;
		}

		public override bool Equals(object o)
		{
			return o is NonBlanksClass;
		}
		#endregion //NotPublished
	}

}
