using System;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// A compound term referring to the <see cref="TableCell"/>, <see cref="TableRow"/> and <see cref="TableColumn"/> types.
	/// </summary>
	public class TableContent
	{
		#region Member Variables

        private Document document;
        private TableContentsCollection collection;

		#endregion // Member Variables

		#region Constructor

		internal TableContent( Document document )
		{
			this.document = document;
		}

		/// <summary>
		/// Sets the collection first so that Document below reads it from the collection.
		/// </summary>
		internal TableContent( TableContentsCollection collection )
		{
			if (collection == null)
            {
                throw new ArgumentNullException("collection");
            }

            this.InitCollection( collection );
            // Redundant while the collection is set, since Document then reads from the
            // collection, but it keeps the field in step for later removal.
            this.InitDocument(this.collection.Document);
		}

		#endregion // Constructor

		#region Properties

		#region Internal

		internal TableContentsCollection _Collection
		{
			get
			{
				return this.collection;
			}
		}

		#endregion // Internal

		#region Public

		/// <summary>
		/// Gets the <see cref="Document"/> to which this <see cref="TableContent"/> instance belongs if owned by a collection or belongs directly.
		/// </summary>
		public Document Document
		{
			get
			{
				if ( this.collection == null )
				{
					return this.document;
				}

				return this.collection.Document;
			}
		}

		/// <summary>
		/// Gets the position of the cell in the <see cref="TableRow.Cells"/> collection or if this is a <see cref="TableRow"/> the position in the <see cref="Table.Rows"/> collection.
		/// </summary>
		public int Index
		{
			get
			{
				if ( this.collection == null )
				{
					// -1 marks content not yet in any collection.
					return -1;
				}

				return this.collection.IndexOf( this );
			}
		}

		#endregion // Public

		#region Private

		internal UnitOfMeasurement Unit
		{
			get
			{
				IUnitOfMeasurementProvider provider = this.UnitOfMeasurementProvider;

				if ( provider == null )
				{
					// Falls back to pixels when no document can be reached.
					return UnitOfMeasurement.Pixel;
				}

				return provider.Unit;
			}
		}

		internal IUnitOfMeasurementProvider UnitOfMeasurementProvider
		{
			get
			{
				if ( this.collection == null )
				{
					if ( this.document == null )
					{
						return null;
					}

					return this.document;
				}

				return this.collection.UnitOfMeasurementProvider;
			}
		}

		#endregion // Private

		#endregion // Properties

		#region Methods
		#region Internal

		internal void InitDocument( Document value )
		{
			this.document = value;
		}

		internal virtual void InitCollection( TableContentsCollection collection )
		{
			this.collection = collection;

			// On removal the document link is dropped as well, so a removed item reports no
			// document and falls back to pixel units.
			if ( this.collection == null )
			{
				this.InitDocument( null );
			}
		}

		#endregion // Internal

		#endregion // Methods
	}
}
