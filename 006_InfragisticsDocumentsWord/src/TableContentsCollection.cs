using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A base class for collections of <see cref="TableCell"/>, <see cref="TableRow"/> and <see cref="TableColumn"/>.
	/// </summary>
	public class TableContentsCollection : CollectionBase<TableContent>
	{
		#region Constructor

		internal TableContentsCollection( Document document )
			: base( document )
		{
		}

		#endregion // Constructor

		#region Overrides

		internal override void OnItemAdded( TableContent item )
		{
			base.OnItemAdded( item );

			// Linking happens after the base add, so the item is in the list before it points to
			// it.
			item.InitCollection( this );
		}

		internal override void OnItemRemoved( TableContent item )
		{
			base.OnItemRemoved( item );

			// Detaching clears the item's document too, see InitCollection.
			item.InitCollection( null );
		}

		#endregion // Overrides
	}
}
