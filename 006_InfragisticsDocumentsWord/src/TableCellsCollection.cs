using System;
using System.Text;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A collection of user-defined table cells that comprise the columns in the specific row to which the cells belong.
	/// </summary>
	public class TableCellsCollection : TableContentsCollection
	{
		#region Member Variables

		private TableRow row;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Requires a non-null row; the document is read once at construction.
		/// </summary>
		internal TableCellsCollection( TableRow row )
			: base( row.Document )
		{
			this.row = row;
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Overriden override to return TableCell object.
		/// </summary>
		/// <param name="index">The zero-based index into the collection.</param>
		public new TableCell this[ int index ]
		{
			get
			{
				return base[ index ] as TableCell;
			}
		}

		/// <summary>
		/// Gets the <see cref="TableRow"/> that directly contains this <see cref="TableCellsCollection"/>.
		/// </summary>
		public TableRow Row
		{
			get
			{
				return this.row;
			}
		}

		/// <summary>
		/// Gets the <see cref="Table"/> that directly contains this <see cref="TableCellsCollection"/>.
		/// </summary>
		public Table Table
		{
			get
			{
				if ( this.row == null )
				{
					return null;
				}

				return this.row.Table;
			}
		}

		#endregion // Public

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Adds a new <see cref="TableContent"/> to the end of this collection.
		/// </summary>
		/// <returns>The new <see cref="TableCell"/> instance that was added.</returns>
		public TableCell Add()
		{
			// Constructed already linked to this collection, so the same-collection check in
			// ValidateAddItem accepts it.
			TableCell item = new TableCell( this );
			this.Add( item );

			return item;
		}

		/// <summary>
		/// Adds a new <see cref="TableCell"/> at a specified index.
		/// </summary>
		/// <param name="index">The index where the new cell will appear.</param>
		/// <returns>The new <see cref="TableCell"/> instance that was added.</returns>
		public TableCell Insert( int index )
		{
			TableCell item = new TableCell( this );
			this.Insert( index, item );

			return item;
		}
		#endregion // Public

		#region Internal

		internal override void ValidateAddItem( TableContent item )
		{
			TableCell cell = item as TableCell;
			if ( cell == null )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_BadType", typeof( TableCell ).Name ) );
			}

			// A cell already owned by another row's cells cannot be added here; a detached cell or
			// one linked here is allowed.
			TableCellsCollection cellsColl = cell.CellsCollection;
			if ( cellsColl != null && cellsColl != this )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_ItemBelongsToDifferentCollection", typeof( TableCell ).Name ) );
			}

			base.ValidateAddItem( item );
		}

		#endregion // Internal

		#endregion // Methods
	}
}
