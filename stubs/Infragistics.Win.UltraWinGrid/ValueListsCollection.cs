// Stand-in for Infragistics.Win.ValueListsCollection (Infragistics is not served): the value lists of a grid
// layout (DisplayLayout.ValueLists), kept here since only the grid hands it out.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Win
{
	public class ValueListsCollection : IEnumerable
	{
		private readonly List<ValueList> lists = new List<ValueList>();

		public int Count { get { return lists.Count; } }
		public ValueList this[int index] { get { return lists[index]; } }

		public ValueList this[string key]
		{
			get
			{
				ValueList vl = lists.Find(l => string.Equals(l.Key, key, StringComparison.OrdinalIgnoreCase));
				if (vl == null) throw new ArgumentException("Key not found: " + key, "key");
				return vl;
			}
		}

		public ValueList Add(string key)
		{
			var vl = new ValueList { Key = key };
			lists.Add(vl);
			return vl;
		}

		public void Clear() { lists.Clear(); }

		public IEnumerator GetEnumerator() { return lists.GetEnumerator(); }
	}
}
