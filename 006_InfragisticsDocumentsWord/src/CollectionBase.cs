using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Documents.Word
{
	/// <summary>
	/// Represents a collection with basic functionality.
	/// </summary>
	public class CollectionBase<T> : IEnumerable<T>
	{
		#region Contstants

		/// <summary>
		/// At this many items or more, IndexOf switches from a linear scan to a lazily built
		/// dictionary. Below 64 items the scan is used.
		/// </summary>
		private const int indexOfThreshold = 64;

		#endregion // Constants

		#region Constructor

		/// <summary>
		/// The list is created only on the first insert, so an empty collection holds no storage
		/// and every member must handle a null list.
		/// </summary>
		internal CollectionBase(Document document)
		{
			this.document = document;
		}

		#endregion Constructor

		#region Properties

		#region Public

		/// <summary>
		/// Returns the element at the specified index.
		/// </summary>
		/// <param name="index">Index of the element that will be accessed.</param>
		/// <returns>An element with a specified index.</returns>
		public T this[int index]
		{
			get
			{
				// Throws the same exception a list would, so an empty collection behaves like an
				// empty list.
				if (this.list == null)
					throw new ArgumentOutOfRangeException("index");

				return this.list[index];
			}
		}

		/// <summary>
		/// Gets the number of elements currently in the collection.
		/// </summary>
		/// <remarks>
		/// <para class="body">This number is the count of elements in the collection.</para>
		/// <para class="note"><b>Note: </b>This number should not be used to access elements as the highest valid index is always one less than this number.</para>
		/// <para class="note"><b>Note: </b>This number can be changed by removing or adding elements to the collection and if there are no elements then it is zero.</para>
		/// </remarks>
		public int Count
		{
			get
			{
				if (this.list == null)
					return 0;

				return this.list.Count;
			}
		}

		/// <summary>
		/// Gets an <see cref="Document"/> which contains the collection.
		/// </summary>
		public Document Document
		{
			get { return this.document; }
		}

		#endregion // Public

		#region Internal

		/// <summary>
		/// Gets the <see cref="IUnitOfMeasurementProvider"/>, that provides the <see cref="Unit"/> used to initialize dimension properties.
		/// </summary>
		internal IUnitOfMeasurementProvider UnitOfMeasurementProvider
		{
			get
			{
				// A collection without a document returns null, and callers fall back to defaults.
				if (this.document == null)
					return null;

				return this.document;
			}
        }

		/// <summary>
		/// Gets the unit of measurement for initializing dimension properties of collection items.
		/// </summary>
		internal UnitOfMeasurement Unit
		{
			get
			{
				// Centimeter matches Document.DefaultUnitOfMeasurement, so a detached collection
				// measures like a new document.
				if (this.UnitOfMeasurementProvider == null)
					return UnitOfMeasurement.Centimeter;

				return this.UnitOfMeasurementProvider.Unit;
			}
		}

		#endregion // Internal 

		#endregion // Properties

		#region Methods

		#region Public

		#region Clear

		/// <summary>
		/// Removes all items from the collection
		/// </summary>
		public void Clear()
		{
			this.ClearHelper();
		}

		#endregion // Clear

		#region IndexOf

		/// <summary>
		/// Searches the collection for a given element.
		/// </summary>
		/// <param name="item">The object to locate in the collection. The value can be null.</param>
		/// <returns>The zero-based index of the first occurrence of item within the collection, if found; otherwise, -1.</returns>
		public int IndexOf(T item)
		{
			// Null is rejected here even though the docs say it is allowed; a null key would also
			// break the dictionary lookup.
			if (item == null)
				throw new ArgumentNullException("item");

			if (this.list == null || this.list.Count == 0)
				return -1;

			int index = -1;

			// Example: with 100 items the table is built once and then reused until the contents
			// change, because OnContentsChanged discards it.
			if (this.list.Count >= indexOfThreshold)
			{
				this.RebuildIndexTable();

				// TryGetValue sets index to 0 when it fails, so it is set back to -1 here.
				if (!this.indexTable.TryGetValue(item, out index))
					index = -1;
			}
			else
			{
				index = this.list.IndexOf(item);
			}

			return index;
		}

		#endregion // IndexOf

		#region Contains

		/// <summary>
		/// Determines whether the collection contains a specific value.
		/// </summary>
		/// <param name="item">The object to locate in the collection. The value can be null.</param>
		/// <returns><b>true</b> if the collection contains an element with the specified value; otherwise, <b>false</b>.</returns>
		/// <seealso cref="IndexOf"/>
		public bool Contains(T item)
		{
			return this.IndexOf(item) >= 0;
		}

		#endregion // Contains

		#region OverrideToString

		/// <summary>
		/// Returns a <see cref="System.String"/> that represents the current <see cref="System.Object"/>.
		/// </summary>
		/// <returns>A <see cref="System.String"/> that represents the current <see cref="System.Object"/>.</returns>
		public override string ToString()
		{
			int count = (this.list == null) ? 0 : this.list.Count;
			return string.Format("Count = {0}", count);
		}

		#endregion // OverrideToString

		#endregion // Public

		#region Internal

		#region Clear

		internal void ClearHelper()
		{
			if (this.list == null)
				return;

			// Removes from the end so the remaining indexes stay valid, and each item still fires
			// its removal hook.
			for (int i = this.list.Count - 1; i >= 0; i--)
				this.RemoveHelper(i);
		}

		#endregion // Clear

		#region Remove

		/// <summary>
		/// Removes the collection item at the specified index.
		/// </summary>
		/// <param name="index">Zero-based index ofthe element to remove.</param>
		/// <exception cref="ArgumentOutOfRangeException">
		/// The <paramref name="index"/> specifies an index that is out of the collection.
		/// </exception>
		public void RemoveAt(int index)
		{
			this.VerifyIndexForRemoval(index);
			this.RemoveHelper(index);
		}

		/// <summary>
		/// Removes the collection item from the collection.
		/// </summary>
		/// <param name="item">Item to remove.</param>
		/// <exception cref="ArgumentOutOfRangeException">
		/// The <paramref name="item"/> does not exist in the collection.
		/// </exception>
		public void Remove(T item)
		{
			// Uses a linear search, not the dictionary; a missing item gives -1 and the check
			// below throws.
			int index = (this.list != null) ? this.list.IndexOf(item) : -1;
			this.VerifyIndexForRemoval(index);
			this.RemoveHelper(index);
		}

		internal void RemoveHelper(int index)
		{
			// Checked again because ClearHelper and others call this method directly.
			this.VerifyIndexForRemoval(index);

			T removedItem = this.list[index];

			// The item is read before it is removed so the removal hook still receives it.
			this.list.RemoveAt(index);

			// The cached index table is dropped before hooks run, so any IndexOf call inside a
			// hook sees the current positions.
			this.OnContentsChanged();

			this.OnItemRemoved(removedItem);
		}

		private void VerifyIndexForRemoval(int index)
		{
			if (this.list == null ||
				index < 0 ||
				index >= this.list.Count)
				throw new ArgumentOutOfRangeException("index");
		}

		#endregion // Remove

		#region Add

		/// <summary>
		/// Adds the specified item to the end of the collection.
		/// </summary>
		/// <param name="item">Item to add.</param>
		public void Add(T item)
		{
			// -1 means append; InsertHelper maps any out-of-range index to Count.
			this.InsertHelper(-1, item);
		}

		#endregion // Add

		#region Insert

		/// <summary>
		/// Inserts the specified collection item into the collection list at the specified index.
		/// </summary>
		/// <param name="index">The zero-based index at which item should be inserted.</param>
		/// <param name="item">Item to insert.</param>
		public void Insert(int index, T item)
		{
			this.InsertHelper(index, item);
		}

		internal void InsertHelper(int index, T item)
		{
			if (item == null)
				throw new ArgumentNullException();

			// Validation runs before the list is created and before anything changes, so a
			// rejected item leaves the collection untouched.
			this.ValidateAddItem(item);

			if (this.list == null)
				this.list = new List<T>();

			// Example: with Count 3, an index of -5 or 7 becomes 3, so the item is appended. An
			// index equal to Count also appends.
			if (index < 0 || index >= this.list.Count)
				index = this.list.Count;

			this.list.Insert(index, item);

			// Hooks run after the item is in the list, so handlers can already find it.
			this.OnContentsChanged();

			this.OnItemAdded(item);
		}

		#endregion // Insert

		#endregion // Internal

		#region Private

		#region ValidateAddItem

		/// <summary>
		/// Subclasses throw here to refuse an item before anything is changed.
		/// </summary>
		internal virtual void ValidateAddItem(T item)
		{
		}

		#endregion // ValidateAddItem

		#region OnItemAdded

		internal virtual void OnItemAdded(T item)
		{
		}

		#endregion // OnItemAdded

		#region OnItemRemoved

		internal virtual void OnItemRemoved(T item)
		{
		}

		#endregion // OnItemRemoved

		#region OnContentsChanged

		/// <summary>
		/// Overrides must call the base method, or IndexOf will read a stale index table.
		/// </summary>
		internal virtual void OnContentsChanged()
		{
			this.indexTable = null;
		}

		#endregion // OnContentsChanged

		#region RebuildIndexTable

		private void RebuildIndexTable()
		{
			if (this.indexTable == null)
			{
				int count = (this.list != null) ? this.list.Count : 0;
				this.indexTable = new Dictionary<T, int>(count);

				for (int i = 0; i < count; i++)
				{
					// Only the first position of an item is kept, matching a linear search.
					if (!this.indexTable.ContainsKey(this.list[i]))
						this.indexTable.Add(this.list[i], i);
				}
			}
		}

		#endregion // RebuildIndexTable

		#region GetEnumerator

		IEnumerator<T> IEnumerable<T>.GetEnumerator()
		{
			if (this.list == null)
				yield break;

			foreach (T cellStyle in this.list)
			{
				yield return cellStyle;
			}
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return ((IEnumerable<T>)this).GetEnumerator();
		}

		#endregion // GetEnumerator

		#endregion // Private

		#endregion // Methods

		#region Fields

		private Dictionary<T, int> indexTable;

		private Document document;
		private List<T> list;

		#endregion // Fields
	}
}
