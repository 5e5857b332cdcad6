using System;
using dd = Infragistics.Shared;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A column in a word processing document table.
	/// </summary>
	public class TableColumn : TableContent
	{
		#region Member Variables

		/// <summary>
		/// Stored in twips whatever the document unit; null means no width.
		/// </summary>
		private float? preferredWidth;

		#endregion // Member Variables

		#region Constructor

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="document">A <see cref="Document"/> object that this table column belongs to.</param>
		public TableColumn( Document document )
			: base( document )
		{
		}

		internal TableColumn( TableColumnsCollection collection )
			: base( collection )
		{
		}

		#endregion // Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Gets the <see cref="TableColumnsCollection"/> that contains this column.
		/// </summary>
		public TableColumnsCollection ColumnsCollection
		{
			get
			{
				return this._Collection as TableColumnsCollection;
			}
		}

		/// <summary>
		/// Gets the <see cref="Table"/> that contains this column.
		/// </summary>
		public Table Table
		{
			get
			{
				TableColumnsCollection coll = ColumnsCollection;
				if ( coll == null )
				{
					return null;
				}

				return coll.Table;
			}
		}

		/// <summary>
		/// Gets/sets the preferred width of the column. Use <see cref="Unit"/> object to get correct value.
		/// May be null if there is no value.
		/// </summary>
		public float? PreferredWidth
		{
			get
			{
				if ( this.preferredWidth == null )
				{
					return this.preferredWidth;

				}

				// Converted to the current unit on every read, so changing the document unit
				// changes the value returned.
				return WordUtilities.ConvertFromTwips( this.Unit, (float)this.preferredWidth );
			}
			set
			{
				// Zero is treated as clearing the width rather than as an error.
				if ( value == null || value == 0 )
				{
					this.preferredWidth = null;
					return;
				}

				// Rejects negatives; zero was handled above and float.Epsilon is the smallest
				// positive float.
				if ( value < float.Epsilon )
				{
					throw new ArgumentOutOfRangeException( "value" );
				}

				this.preferredWidth = WordUtilities.ConvertToTwips( this.Unit, (float)value );
			}
		}

		#endregion // Public

		#endregion // Properties
	}
}
