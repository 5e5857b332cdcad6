/*
 * Builds an InOperand once from a set of items and keeps it with the value and case setting it was
 * built for, so repeated matches can reuse it. Callers check IsValid before reusing the cache, and
 * IsMatch passes the work to the cached operand.
 */
using System;
using System.Collections;
using Infragistics.Shared;

namespace Infragistics.Win.UltraWinGrid
{
	#region InOperatorCache

	internal class InOperatorCache
	{
		private FilterCondition filterCondition;
		private object lastValue;
		private IEnumerable items;
		private bool isCaseInsensitive;
		private InOperand cachedInOperand;

		public InOperatorCache(FilterCondition filterCondition, object lastValue, IEnumerable items, bool isCaseInsensitive)
		{
			this.filterCondition = filterCondition;
			this.lastValue = lastValue;
			this.items = items;
			this.isCaseInsensitive = isCaseInsensitive;

			this.cachedInOperand = new InOperand(items);
		}

		internal bool IsValid(object lastValue, bool isCaseInsensitive, Type dataType)
		{
			// lastValue is compared by reference, so an equal but different object makes the cache
			// invalid. The data type is read live from the column, so a change to the column's
			// type also makes it invalid.
			return this.lastValue == lastValue &&
				this.isCaseInsensitive == isCaseInsensitive &&
				this.DataType == dataType;
		}

		private Type DataType
		{
			get { return this.filterCondition.Column.DataType; }
		}

		internal bool IsMatch(object value, FilterCondition filterCondition)
		{
			return this.cachedInOperand.IsMatch(value, filterCondition);
		}

		internal InOperand CachedInOperand
		{
			get { return this.cachedInOperand; }
		}
	}
	#endregion // InOperatorCache
}
