using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A row in a table in a word processing document.
	/// </summary>
	public class TableRow : TableContent
	{
		#region Member Variables

		private TableRowProperties properties;
		private TableCellsCollection cells;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="document"></param>
		public TableRow( Document document )
			: base( document )
		{
		}

		internal TableRow( TableRowsCollection collection )
			: base( collection )
		{
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets a collection of cells in a row of a word processing document table.
		/// </summary>
		public TableCellsCollection Cells
		{
			get
			{
				if ( this.cells == null )
				{
					// Created on first access and bound to this row's current document.
					this.cells = new TableCellsCollection( this );
				}

				return this.cells;
			}
		}

		internal bool HasCells
		{
			get
			{
				return this.cells != null && this.cells.Count > 0;
			}
		}

		/// <summary>
		/// Gets the <see cref="TableRowsCollection"/> directly containing this <see cref="TableRow"/> instance.
		/// </summary>
		public TableRowsCollection RowsCollection
		{
			get
			{
				return this._Collection as TableRowsCollection;
			}
		}

		/// <summary>
		/// Gets the properties of a specified table row.
		/// </summary>
		public TableRowProperties Properties
		{
			get
			{
				if ( this.properties == null )
				{
					// The unit provider is captured at first access.
					this.properties = new TableRowProperties( this.UnitOfMeasurementProvider );
				}

				return this.properties;
			}
		}

		internal bool HasProperties
		{
			get
			{
				return this.properties != null && this.properties.ShouldSerialize();
			}
		}

		#endregion // Public

		#region Private

		/// <summary>
		/// Gets the <see cref="Table"/> that directly contains this row.
		/// </summary>
		public Table Table
		{
			get
			{
				// Null for a row built from a document and not yet added to a table.
				TableRowsCollection coll = this.RowsCollection;
				if ( coll == null )
				{
					return null;
				}

				return coll.Table;
			}
		}
		#endregion // Private
		#endregion // Properties
	}
}
