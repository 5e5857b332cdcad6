/*
 * Defines a list item type for the filter drop down that adds no state to ValueListItem. Its
 * constructors are internal and only pass the data value, display text or serialized state on to
 * the base.
 */
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Soap;
using System.Runtime.Serialization.Formatters.Binary;
using Infragistics.Win;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// <see cref="ValueListItem"/> used for the filter drop down.
	/// </summary>
	public class FilterValueListItem : ValueListItem
	{
		internal FilterValueListItem( object dataValue ) : base( dataValue )
		{
		}

		internal FilterValueListItem( object dataValue, string displayText) : base(dataValue, displayText)
		{
		}

		#region Deserialization Constructor


		/// <summary>
		/// Serialization uses this constructor to rebuild an item, and the base restores all of its
		/// state.
		/// </summary>
		internal FilterValueListItem( SerializationInfo info, StreamingContext context) : base(info, context)
		{
		}
		#endregion //Deserialization Constructor

	}
}
