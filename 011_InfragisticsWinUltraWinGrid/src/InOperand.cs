/*
 * Operand of an in-list filter that holds candidate values and tests cell values against them. On
 * first use it builds a HashSet of the values converted to the column's comparison type,
 * case-insensitive for string columns when the condition asks for it. IsMatch looks values up in
 * that set and inverts the result for NotEquals and NotIn. Serialization writes each value under a
 * name Value_0, Value_1 and so on, and the deserializing constructor collects every entry with
 * that prefix. ToString caches the comma-joined item text.
 */
using System;
using System.ComponentModel;
using System.Runtime.Serialization;
using System.Security.Permissions;
using Infragistics.Shared.Serialization;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;

namespace Infragistics.Win.UltraWinGrid
{

    [EditorBrowsable(EditorBrowsableState.Never)]
    [Serializable()]
    public class InOperand : ISerializable
    {
        /// <summary>
        /// Never null after either constructor; a null argument becomes an empty array.
        /// </summary>
        IEnumerable items;
        private string displayText;
        /// <summary>
        /// Built once, from the first filter condition passed in; later calls reuse it even when
        /// given a different condition.
        /// </summary>
        private HashSet<object> cachedValues;

        /// <summary>
        /// A null matches only null, and DBNull matches only DBNull; anything else is compared by
        /// ToString with ordinal case folding. Example: "ABC" equals "abc", and 5 equals "5".
        /// </summary>
        class CaseInsensitiveStringEqualityComparer : IEqualityComparer<object>
        {
            #region IEqualityComparer Members

            public bool Equals(object x, object y)
            {
                bool xIsNull = (x == null);
                bool yIsNull = (y == null);
                if (xIsNull != yIsNull)
                    return false;

                if (xIsNull)
                    return true;

                // Keeps DBNull from matching a non-DBNull value that has the same text.
                bool xIsDBNull = (x is DBNull);
                bool yIsDBNull = (y is DBNull);
                if (xIsDBNull != yIsDBNull)
                    return false;

                string strX = x.ToString();
                string strY = y.ToString();
                return StringComparer.OrdinalIgnoreCase.Compare(strX, strY) == 0;
            }

            public int GetHashCode(object obj)
            {
                if (obj == null)
                    return 0;

                // The hash uses the same ordinal case folding as Equals, so values that Equals
                // matches hash alike.
                return StringComparer.OrdinalIgnoreCase.GetHashCode(obj.ToString());
            }

            #endregion
        }

        public InOperand(IEnumerable items)
        {
            this.items = items != null ? items : new object[0];
        }

        /// <summary>
        /// Entries not starting with Value_ are skipped; values are added in the order
        /// SerializationInfo enumerates them.
        /// </summary>
        protected InOperand(SerializationInfo info, StreamingContext context)
        {
            List<object> values = new List<object>();
            SerializationInfoEnumerator enumerator = info.GetEnumerator();
            while (enumerator.MoveNext())
            {
                SerializationEntry entry = enumerator.Current;
                string name = entry.Name;

                if (name.StartsWith("Value_"))
                {
                    object value = Utils.DeserializeObjectProperty(entry);
                    values.Add(value);
                }
            }

            this.items = values.Count > 0 ? values.ToArray() : new object[0];
        }

        /// <summary>
        /// The text is built once; later changes to the enumerable's contents are not reflected.
        /// </summary>
        public override string ToString()
        {
            if (this.displayText == null)
            {
                StringBuilder text = new StringBuilder();
                foreach (object item in items)
                {
                    if (text.Length > 0)
                        text.Append(", ");

                    // An item that is null appends nothing.
                    text.Append(item);
                }
                this.displayText = text.ToString();
            }

            return this.displayText;
        }

        public override int GetHashCode()
        {
            int hashcode = this.items != null ? this.items.GetHashCode() : 0;
            return hashcode;
        }

        /// <summary>
        /// Returns true if the passed in object is equal to the current instance
        /// </summary>
        /// <param name="o"></param>
        /// <returns></returns>
        public override bool Equals(object o)
        {
            InOperand io = o as InOperand;
            return io != null && base.Equals(io) && 
                   (object)io.items == (object)this.items;
        }
    
        /// <summary>
        /// Text-displaying columns are treated as string columns. Other items are converted with
        /// ConvertValueToDataType, then passed through the band's filter comparison helper, so that
        /// they match the form cell values take when compared. Example: for an int column the item
        /// "5" is converted before it is stored.
        /// </summary>
        private void VerifyCachedValues(FilterCondition filterCondition)
        {
            if (this.cachedValues == null)
            {
                UltraGridColumn column = filterCondition.Column;
                Type columnDataType = Utilities.GetUnderlyingType(column.DataType);
                if (GridUtils.DisplaysTextValues(column))
                    columnDataType = typeof(string);
                bool stringTarget = columnDataType == typeof(String);
                bool targetIsCaseInSensitive = filterCondition.IsCaseInsensitive;
                if (stringTarget && targetIsCaseInSensitive)
                    this.cachedValues = new HashSet<object>(new CaseInsensitiveStringEqualityComparer());
                else
                    this.cachedValues = new HashSet<object>();

                foreach (object value in this.items)
                {
                    object convertedValue;
                    // Null items, items already of the column type, or items aimed at a string
                    // target are stored as is.
                    if (value == null || stringTarget || value.GetType() == columnDataType)
                        convertedValue = value;
                    else
                    {
                        bool doConversion = false;

                        convertedValue = column.ConvertValueToDataType(value);
                        convertedValue = UltraGridBand.GetValueForFilterComparisionHelper(convertedValue, null, column, ref doConversion);
                    }
                    this.cachedValues.Add(convertedValue);
                }
            }
        }

        public IEnumerable GetValues(FilterCondition filterCondition)
        {
            this.VerifyCachedValues(filterCondition);

            // Returns a new list, so callers cannot alter the cached set.
            List<object> values = new List<object>((IEnumerable<object>)this.cachedValues); 

            return values;
        }

        /// <summary>
        /// The value is looked up as given, so it must already be in the converted form the cache
        /// holds.
        /// </summary>
        internal bool IsMatch(object value, FilterCondition filterCondition)
        {
            UltraGridColumn column = filterCondition.Column;
            Type columnDataType = Utilities.GetUnderlyingType(column.DataType);
            if (GridUtils.DisplaysTextValues(column))
                columnDataType = typeof(string);

            bool targetIsCaseInsenstive = filterCondition.IsCaseInsensitive;
            bool stringTarget = columnDataType == typeof(String);

            this.VerifyCachedValues(filterCondition);

            bool retVal = this.cachedValues.Contains(value);

            switch (filterCondition.ComparisionOperator)
            {
                case FilterComparisionOperator.NotEquals:
                case FilterComparisionOperator.NotIn:
                    retVal = !retVal;
                    break;
            }

            return retVal;
        }

        #region ISerializable Members

        /// <summary>
        /// The cached converted values are written when they exist, otherwise the original items,
        /// numbered from 0.
        /// </summary>
        [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.SerializationFormatter)]
        void ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
        {
            // The converted cache is saved when it exists; otherwise the original items are
            // saved.
            if (this.cachedValues != null || this.items != null)
            {
                int i = 0;
                foreach (object value in (this.cachedValues != null ? (IEnumerable)this.cachedValues : this.items))
                {
                    string name = string.Format("Value_{0}", i.ToString());
                    Utils.SerializeObjectProperty(info, name, value);

                    i++;
                }
            }
        }

        #endregion

        /// <summary>
        /// Uses the condition's compare value when it is an InOperand, otherwise the operand held
        /// by its InOperatorCache. Returns null when neither exists.
        /// </summary>
        public static IEnumerable GetInOperandValues(FilterCondition filterCondition) 
        {
            InOperand inOperand = filterCondition.CompareValue as InOperand;
            if (inOperand == null)
            {
                InOperatorCache inOperatorCache = filterCondition.InOperatorCache;
                if (inOperatorCache == null)
                    return null;

                inOperand = inOperatorCache.CachedInOperand;
            }

            if (inOperand == null)
                return null;

            return inOperand.GetValues(filterCondition);
        }
    }
}
