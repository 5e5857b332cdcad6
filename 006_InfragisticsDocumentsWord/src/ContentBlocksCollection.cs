using System;
using System.Collections.Generic;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a collection of <see cref="ContentBlock"/> objects, which belong to a <b>Document</b>, <b>Table.Cell</b> or <b>HeaderFooter</b>
	/// </summary>
	/// <seealso cref="ContentBlock">ContentBlock Class</seealso>
	public class ContentBlocksCollection : CollectionBase<ContentBlock>
	{
		#region Constructor
		/// <summary>
		/// Both arguments are required because removal hooks call the owner and content is tied to
		/// a document.
		/// </summary>
		internal ContentBlocksCollection(Document document, IContentBlocksCollectionOwner owner)
			: base(document)
		{
			if (document == null)
				throw new ArgumentNullException("document");

			if (owner == null)
				throw new ArgumentNullException("owner");

			this.owner = owner;
		}
		#endregion Constructor

		#region Properties

		#region Internal

		internal IContentBlocksCollectionOwner Owner
		{
			get
			{
				return this.owner;
			}
		}

		#endregion // Internal 

		#endregion // Properties

		#region Methods

		#region Public

		/// <summary>
		/// Adds a <see cref="Paragraph"/> to the end of the collection.
		/// </summary>
		/// <returns>The added <see cref="Paragraph"/> object.</returns>
		/// <seealso cref="InsertParagraph"/>
		/// <seealso cref="AddTable"/>
		public Paragraph AddParagraph()
		{
			Paragraph result = new Paragraph(this);
			this.Add(result);

			return result;
		}

		/// <summary>
		/// Inserts a <see cref="Paragraph"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the paragraph. If <b>index</b> is less than zero, it is set to zero. If <b>index</b> is greater than the <see cref="CollectionBase{T}.Count"/>, it is set to be equal to it.</param>
		/// <returns>The inserted <see cref="Paragraph"/> object.</returns>
		/// <seealso cref="AddParagraph"/>
		/// <seealso cref="InsertTable"/>
		public Paragraph InsertParagraph(int index)
		{
			Paragraph result = new Paragraph(this);
			this.Insert(index, result);

			return result;
		}

		/// <summary>
		/// Adds a <see cref="Table"/> to the end of the collection.
		/// </summary>
		/// <returns>The added <see cref="Table"/> object.</returns>
		/// <seealso cref="AddParagraph"/>
		/// <seealso cref="InsertTable"/>
		public Table AddTable()
		{
			Table result = new Table(this);
			this.Add(result);

			return result;
		}

		/// <summary>
		/// Inserts a <see cref="Table"/> at the specified index in the collection.
		/// </summary>
		/// <param name="index">The index at which to insert the table. If <b>index</b> is less than zero, it is set to zero. If <b>index</b> is greater than the <see cref="CollectionBase{T}.Count"/>, it is set to be equal to it.</param>
		/// <returns>The inserted <see cref="Table"/> object.</returns>
		/// <seealso cref="InsertParagraph"/>
		/// <seealso cref="AddTable"/>
		public Table InsertTable(int index)
		{
			Table result = new Table(this);
			this.Insert(index, result);

			return result;
		}

		#endregion // Public

		#region Internal

		internal override void ValidateAddItem(ContentBlock item)
		{
			// A block belongs to only one collection; re-adding it to its own collection is
			// allowed.
			if (item._Collection != null && item._Collection != this)
				throw new Exception(SR.GetString("Exception_ContentBlocksCollection_ItemBelongsToDifferentCollection", item.GetType().Name));
		}

		internal override void OnItemAdded(ContentBlock item)
		{
			base.OnItemAdded(item);

			// Called after insertion so the block's Index and Document resolve through this
			// collection.
			item.InitCollection(this);
		}

		internal override void OnItemRemoved(ContentBlock item)
		{
			// The owner's callback runs first, while the block still reports this collection.
			ItemRemovingDelegate itemRemoving = this.owner.ItemRemovingDelegate;

			if (itemRemoving != null)
				itemRemoving(item);

			base.OnItemRemoved(item);

			// Detaches last, after the owner and base hooks have seen the block attached.
			item.InitCollection(null);
		}

		#endregion // Internal

		#endregion // Methods

		#region Enumerator

		/// <summary>
		/// Gets a collection of all paragraphs.
		/// </summary>
		public IEnumerable<Paragraph> GetParagraphs()
		{
			// Count is read once, so changing the collection during enumeration can skip items or
			// run past the end.
			int count = this.Count;

			for (int i = 0; i < count; i++)
			{
				Paragraph paragraph = this[i] as Paragraph;

				if (paragraph == null)
					continue;

				yield return paragraph;
			}
		}

		/// <summary>
		/// Gets a collection of all tables.
		/// </summary>
		public IEnumerable<Table> GetTables()
		{
			// Same snapshot of Count as in GetParagraphs.
			int count = this.Count;

			for (int i = 0; i < count; i++)
			{
				Table table = this[i] as Table;

				if (table == null)
					continue;

				yield return table;
			}
		}

		#endregion // Enumerator

		#region Nested Types

		internal delegate void ItemRemovingDelegate(ContentBlock item);

		/// <summary>
		/// Tells which container owns a block collection; Document reports Document.
		/// </summary>
		internal enum OwnerType
		{
			Document = 0,
			Cell = 1,
			HeaderFooter = 2,
		}

		#endregion // Nested Types

		#region Fields

		private IContentBlocksCollectionOwner owner;

		#endregion // Fields
	}
}
