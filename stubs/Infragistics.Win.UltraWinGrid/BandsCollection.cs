// Stand-in for Infragistics.Win.UltraWinGrid.BandsCollection (Infragistics is not served): the bands of a
// layout, built from the bound list (band 0) and its child relations (one band per list-valued property).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class BandsCollection : IEnumerable
	{
		private readonly UltraGridLayout layout;
		private readonly List<UltraGridBand> bands = new List<UltraGridBand>();

		internal BandsCollection(UltraGridLayout layout) { this.layout = layout; }

		public int Count { get { return bands.Count; } }

		public UltraGridBand this[int index] { get { return bands[index]; } }

		public UltraGridBand this[string key]
		{
			get
			{
				foreach (UltraGridBand b in bands) if (string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)) return b;
				throw new ArgumentException("Key not found: " + key, "key");
			}
		}

		public bool Exists(string key)
		{
			foreach (UltraGridBand b in bands) if (string.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase)) return true;
			return false;
		}

		public BandEnumerator GetEnumerator() { return new BandEnumerator(bands); }
		IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

		internal UltraGridLayout Layout { get { return layout; } }

		/// <summary>A band from the form designer, used for the bound band at its place.</summary>
		internal void AddDesigned(UltraGridBand band)
		{
			band.Attach(layout, bands.Count, null, band.Key, null);
			bands.Add(band);
		}

		/// <summary>
		/// Rebuilds the bands for a newly bound list; bands and columns that keep their keys keep their settings.
		/// Without a list (DataSource Nothing) the bands stay as they are.
		/// </summary>
		internal void Build(IList list, bool hideNewColumns)
		{
			if (list == null) return;
			var old = new List<UltraGridBand>(bands);
			bands.Clear();
			string key = list is ITypedList ? ((ITypedList)list).GetListName(null) : "";
			if (string.IsNullOrEmpty(key)) key = "Band 0";
			AddBand(old.Count > 0 ? old[0] : null, key, null, ListBindingHelper.GetListItemProperties(list), list, null, old, hideNewColumns);
		}

		private void AddBand(UltraGridBand reuse, string key, UltraGridBand parent, PropertyDescriptorCollection props, IList list,
			PropertyDescriptor[] accessors, List<UltraGridBand> old, bool hideNewColumns)
		{
			UltraGridBand band = reuse ?? new UltraGridBand(key);
			band.Attach(layout, bands.Count, parent, key, accessors == null ? null : accessors[accessors.Length - 1]);
			bands.Add(band);
			band.Columns.Bind(props, hideNewColumns && reuse != null);
			if (bands.Count > 20) return;
			foreach (PropertyDescriptor p in props)
			{
				if (!typeof(IList).IsAssignableFrom(p.PropertyType)) continue;
				var acc = new List<PropertyDescriptor>(accessors ?? new PropertyDescriptor[0]) { p };
				UltraGridBand prior = old.Find(b => b.Key == p.Name) ?? (old.Count > bands.Count ? old[bands.Count] : null);
				PropertyDescriptorCollection childProps;
				try { childProps = ListBindingHelper.GetListItemProperties(list, acc.ToArray()); }
				catch (Exception) { continue; }
				AddBand(prior, p.Name, band, childProps, list, acc.ToArray(), old, hideNewColumns);
			}
		}
	}
}
