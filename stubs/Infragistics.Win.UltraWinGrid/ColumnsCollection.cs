// Stand-in for Infragistics.Win.UltraWinGrid.ColumnsCollection (Infragistics is not served): the columns of a
// band, one per bound property, plus unbound columns that the code adds.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;

namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnsCollection : IEnumerable
	{
		private readonly UltraGridBand band;
		private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();
		private readonly List<UltraGridColumn> order = new List<UltraGridColumn>();

		internal ColumnsCollection(UltraGridBand band) { this.band = band; }

		public int Count { get { return columns.Count; } }
		public UltraGridBand Band { get { return band; } }

		public UltraGridColumn this[int index] { get { return columns[index]; } }

		public UltraGridColumn this[string key]
		{
			get
			{
				UltraGridColumn c = Find(key);
				if (c == null) throw new ArgumentException("Key not found: " + key, "key");
				return c;
			}
		}

		public bool Exists(string key) { return Find(key) != null; }

		public int IndexOf(string key) { UltraGridColumn c = Find(key); return c == null ? -1 : columns.IndexOf(c); }

		internal UltraGridColumn Find(string key)
		{
			foreach (UltraGridColumn c in columns) if (string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)) return c;
			return null;
		}

		/// <summary>Adds an unbound column.</summary>
		public UltraGridColumn Add(string key)
		{
			return Add(key, key);
		}

		public UltraGridColumn Add(string key, string caption)
		{
			var c = new UltraGridColumn(key);
			c.Attach(band, null);
			c.Header.Caption = caption;
			columns.Add(c);
			band.Refresh();
			return c;
		}

		public void Remove(UltraGridColumn column)
		{
			columns.Remove(column);
			band.Refresh();
		}

		public void Remove(string key)
		{
			UltraGridColumn c = Find(key);
			if (c != null) Remove(c);
		}

		public void Clear()
		{
			columns.RemoveAll(c => !c.IsBound);
			band.Refresh();
		}

		public ColumnEnumerator GetEnumerator() { return new UltraGridBand.ColumnEnumerator(columns); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

		/// <summary>The columns in their header order (hidden ones left out).</summary>
		internal List<UltraGridColumn> InVisibleOrder()
		{
			SyncOrder();
			return order.FindAll(c => !c.Hidden && !c.IsChaptered);
		}

		internal int PositionOf(UltraGridColumn column)
		{
			SyncOrder();
			return order.IndexOf(column);
		}

		/// <summary>Moves the column to the position; the columns after it move one place on.</summary>
		internal void MoveTo(UltraGridColumn column, int position)
		{
			SyncOrder();
			order.Remove(column);
			order.Insert(Math.Max(0, Math.Min(position, order.Count)), column);
		}

		/// <summary>The user dragged a column to the place of another shown column.</summary>
		internal void MoveInView(UltraGridColumn column, int displayIndex)
		{
			List<UltraGridColumn> shown = InVisibleOrder();
			if (displayIndex < 0 || displayIndex >= shown.Count || shown[displayIndex] == column) return;
			MoveTo(column, order.IndexOf(shown[displayIndex]));
		}

		/// <summary>New columns go to the end of the order, columns gone leave it.</summary>
		private void SyncOrder()
		{
			order.RemoveAll(c => !columns.Contains(c));
			foreach (UltraGridColumn c in columns) if (!order.Contains(c)) order.Add(c);
		}

		/// <summary>One bound column per property; columns whose property is gone are dropped, unbound ones stay.</summary>
		internal void Bind(PropertyDescriptorCollection props, bool hideNewColumns)
		{
			var old = new List<UltraGridColumn>(columns);
			columns.Clear();
			foreach (PropertyDescriptor p in props)
			{
				UltraGridColumn c = old.Find(x => string.Equals(x.Key, p.Name, StringComparison.OrdinalIgnoreCase));
				bool isNew = c == null;
				if (isNew)
				{
					c = new UltraGridColumn(p.Name);
					if (hideNewColumns) c.Hidden = true;
				}
				else old.Remove(c);
				c.Attach(band, p);
				columns.Add(c);
			}
			foreach (UltraGridColumn c in old) if (!c.IsBound) columns.Add(c);
		}
	}
}
