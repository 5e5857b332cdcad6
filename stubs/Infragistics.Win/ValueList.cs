// Stand-in for Infragistics.Win.ValueList (Infragistics.Win assembly, not served): a list of values with
// their display texts, for combo editors and grid cells.
using System;

namespace Infragistics.Win
{
    public class ValueList
    {
        private readonly ValueListItemsCollection items = new ValueListItemsCollection();

        public ValueList()
        {
        }

        public string Key { get; set; }

        public ValueListItemsCollection ValueListItems { get { return items; } }

        public ValueListItem FindByDataValue(object dataValue)
        {
            int index = items.IndexOf(dataValue);
            return index < 0 ? null : items[index];
        }

        /// <summary>The text shown for a value; the value's own text when no entry has it.</summary>
        public string GetText(object dataValue)
        {
            var item = FindByDataValue(dataValue);
            return item != null ? item.DisplayText : dataValue == null ? "" : dataValue.ToString();
        }

        internal static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            return a.Equals(b) || string.Equals(Convert.ToString(a), Convert.ToString(b));
        }
    }
}
