using System;
using System.Text;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A collection of the user-defined table columns that comprise a complete set of columns for a single table.
	/// </summary>
	public class TableColumnsCollection : TableContentsCollection
	{
		#region Member Variables

		private Table table;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Requires a non-null table; the document is taken once here.
		/// </summary>
		internal TableColumnsCollection( Table table )
			: base( table.Document )
		{
			this.table = table;
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Overriden override to return TableColumn object.
		/// </summary>
		/// <param name="index">The zero-based index into the collection.</param>
		public new TableColumn this[ int index ]
		{
			get
			{
				return base[ index ] as TableColumn;
			}
		}

		#endregion // Public

		#region Internal

		internal Table Table
		{
			get
			{
				return this.table;
			}
		}

		#endregion // Internal

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Adds a new <see cref="TableContent"/> to the end of this collection.
		/// </summary>
		/// <returns>The new <see cref="TableColumn"/> instance that was added.</returns>
		public TableColumn Add()
		{
			// Constructed already linked to this collection, so the same-collection check in
			// ValidateAddItem accepts it.
			TableColumn item = new TableColumn( this );
			this.Add( item );

			return item;
		}

		/// <summary>
		/// Adds a new <see cref="TableColumn"/> at a specified index.
		/// </summary>
		/// <param name="index">The index where the new cell will appear.</param>
		/// <returns>The new <see cref="TableColumn"/> instance that was added.</returns>
		public TableColumn Insert( int index )
		{
			TableColumn item = new TableColumn( this );
			this.Insert( index, item );

			return item;
		}
		#endregion // Public

		#region Internal

		internal override void ValidateAddItem( TableContent item )
		{
			TableColumn column = item as TableColumn;
			if ( column == null )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_BadType", typeof( TableColumn ).Name ) );
			}

			// A column owned by another table's collection is rejected; a detached column is
			// accepted.
			TableColumnsCollection columnsColl = column.ColumnsCollection;
			if ( columnsColl != null && columnsColl != this )
			{
				throw new Exception( SR.GetString( "Exception_TableContentsCollection_ItemBelongsToDifferentCollection", typeof( TableColumn ).Name ) );
			}

			base.ValidateAddItem( item );
		}

		#endregion // Internal

		#endregion // Methods
	}
}
