/*
 * Holds the rows of a grid palette and relies on GridPaletteCollectionBase for storage, change
 * notification and serialization. It supplies what is specific to rows: a blank GridPaletteRow for
 * each new entry and the RowsCollection id that tags its change notifications.
 */
using System;
using System.Runtime.Serialization;
using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using System.ComponentModel.Design;

namespace Infragistics.Win.UltraColorPalette
{
	[Serializable()]
	public class GridPaletteRowsCollection : GridPaletteCollectionBase<GridPaletteRow>
	{
		internal GridPaletteRowsCollection( int initialCapacity, UltraPaletteInfo paletteInfo ) : base( initialCapacity, paletteInfo )
		{

		}

		/// <summary>
		/// Each call returns a new row with every property at its default.
		/// </summary>
		internal override GridPaletteRow CreateNewItem()
		{
			return new GridPaletteRow();
		}

		#region Base Class Overrides

		#region PropertyId

		protected override Enum PropertyId
		{ 
			get
			{ 
				return PaletteInfoPropertyIds.RowsCollection; 
			}
		}

		#endregion //PropertyId

		#endregion //Base Class Overrides



		#region ISerializable implementation

		#region Constructor
		public GridPaletteRowsCollection( SerializationInfo info, StreamingContext context ) : base(info, context)
		{
		}
		#endregion Constructor

		#region GetObjectData

		protected override void GetObjectData( SerializationInfo info, StreamingContext context )
		{
			base.GetObjectData( info, context );
		}
		#endregion GetObjectData
		#endregion //ISerializable implementation
	}



}
