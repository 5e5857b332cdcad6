using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Table in a word processing document.
	/// </summary>
	public class Table : ContentBlock
	{
		#region Member Variables

        private TableProperties properties;
        private TableColumnsCollection columns;
        private TableRowsCollection rows;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="document">A <see cref="Document"/>.</param>
		public Table( Document document )
			: base( document )
		{
		}

		internal Table( ContentBlocksCollection collection )
			: base( collection )
		{
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal override bool HasContent
		{
			get
			{
				// Needs both columns and rows; rows with no columns count as no content.
				return this.HasColumns && this.HasRows;
			}
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets a collection of columns in a word processing document table. These columns are a placeholder for formatting properties and cannot directly contain content.
		/// </summary>
		public TableColumnsCollection Columns
		{
			get
			{
				if ( this.columns == null )
				{
					this.columns = new TableColumnsCollection( this );
				}

				return this.columns;
			}
		}

		internal bool HasColumns
		{
			get
			{
				// Columns carry only formatting, but a table counts as content only if some exist.
				return this.columns != null && this.columns.Count > 0;
			} 
		}

		/// <summary>
		/// Gets a collection of row in a table in a word processing document.
		/// </summary>
		public TableRowsCollection Rows
		{
			get
			{
				if ( this.rows == null )
				{
					this.rows = new TableRowsCollection( this );
				}

				return this.rows;
			}
		}

		internal bool HasRows
		{
			get
			{
				return this.rows != null && this.rows.Count > 0;
			}
		}

		/// <summary>
		/// Gets the table properties.
		/// </summary>
		public TableProperties Properties
		{
			get
			{
				if ( this.properties == null )
				{
					// The unit provider is captured at first access.
					this.properties = new TableProperties( this.UnitOfMeasurementProvider );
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

		#endregion // Properties
	}
}
