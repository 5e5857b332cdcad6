using System;
using System.Text;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A collection of the user-defined table rows that comprise a complete set of rows for a single table.
	/// </summary>
	public class TableRowsCollection : TableContentsCollection
	{
		#region Member Variables

		private Table table;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Requires a non-null table; the document is taken once here.
		/// </summary>
		internal TableRowsCollection( Table table )
			: base( table.Document )
		{
			this.table = table;
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets a specified table row.
		/// </summary>
		public new TableRow this[ int index ]
		{
			get
			{
				return base[ index ] as TableRow;
			}
		}

		#endregion // Public

		#region Private

		internal Table Table
		{
			get
			{
				return this.table;
			}
		}
		#endregion // Private

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Adds a new <see cref="TableContent"/> to the end of this collection.
		/// </summary>
		/// <returns>The new <see cref="TableRow"/> instance that was added.</returns>
		public TableRow Add()
		{
			// Constructed already linked to this collection, so the same-collection check in
			// ValidateAddItem accepts it.
			TableRow item = new TableRow( this );
			this.Add( item );

			return item;
		}

		/// <summary>
		/// Adds a new <see cref="TableRow"/> at a specified index.
		/// </summary>
		/// <param name="index">The index where the new row will appear.</param>
		/// <returns>The new <see cref="TableRow"/> instance that was added.</returns>
		public TableRow Insert( int index )
		{
			TableRow item = new TableRow( this );
			this.Insert( index, item );

			return item;
		}
		#endregion // Public

		#region Internal

		internal override void ValidateAddItem( TableContent item )
		{
			TableRow row = item as TableRow;
			if ( row == null )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_BadType", typeof( TableRow ).Name ) );
			}

			// A row owned by another table's collection is rejected; a detached row is accepted.
			TableRowsCollection rowsColl = row.RowsCollection;
			if ( rowsColl != null && rowsColl != this )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_ItemBelongsToDifferentCollection", typeof( TableRow ).Name ) );
			}

			base.ValidateAddItem( item );
		}

		#endregion // Internal

		#endregion // Methods
	}
}
