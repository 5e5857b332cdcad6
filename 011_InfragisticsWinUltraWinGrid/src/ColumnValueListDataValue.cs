using System;
using System.Windows.Forms;

using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Class used to hold a reference to a column that is being
	/// used as as data value in a generic valuelist
	/// </summary>
	internal class ColumnValueListDataValue
	{
		internal UltraGridColumn column;

		internal ColumnValueListDataValue(UltraGridColumn column)
		{
			// A column is required because Equals, GetHashCode and ToString all read it without a
			// null check.
			if (null == column)
				throw new ArgumentNullException();

			this.column = column;
		}

		#region NotPublished

		/// <summary>
		/// Returns a bool indicating whether the supplied object is
		/// equals to the current object.
		/// </summary>
		/// <param name="val"></param>
		/// <returns></returns>
		public override bool Equals(object val)
		{
			ColumnValueListDataValue colVLDataVal = val as ColumnValueListDataValue;

			// A bare column compares equal to a wrapper around it, so a lookup can match on either
			// form. The reverse comparison from the column's side is not symmetric.
			return val == this.column || (null != colVLDataVal && colVLDataVal.column == this.column) ;
        
		}

		#endregion NotPublished

        #region Infragistics Source Cleanup (Region)

        internal static string GetCaptionAsSingleLine(UltraGridColumn column)
		{
			string caption = column.CustomFilterDialogCaptionResolved;

			// A null caption becomes empty, so the bracketed form is then "[]".
			if (null == caption) 
			{
				caption = string.Empty;
			}

			return GridUtils.ToSingleLine(caption);
		}
        
		/// <summary>
		/// Returns the formatted string representation of the column
		/// </summary>
        /// <param name="column">Column</param>
        public static string ToString(UltraGridColumn column)
		{
			// For example, a caption "Unit\nPrice" gives "[Unit Price]" or similar, depending on
			// how ToSingleLine joins lines.
			return '[' + GetCaptionAsSingleLine(column) + ']';
		}
        
		/// <summary>
		/// Returns the string representation of the column surrounded 
		/// by []. 
		/// </summary>
		/// <returns>the formatted string</returns>
		public override string ToString()
		{
			return ToString(this.column);
		}

		#endregion Infragistics Source Cleanup (Region)
        
		/// <summary>
		/// Hashes like the column itself, consistent with Equals accepting the bare column.
		/// </summary>
		public override int GetHashCode()
		{
			return this.column.GetHashCode();
		}
        
	}
}
