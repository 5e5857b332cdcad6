using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using System.Runtime.Serialization;
using System.Security.Permissions;
using System.Text;
using System.Text.RegularExpressions;

using Infragistics.Shared;
using Infragistics.Shared.Serialization;
using Infragistics.Win;
using Infragistics.Win.UltraWinGrid.DropDownHelpers;

using System.Runtime.Serialization.Formatters.Soap;

namespace Infragistics.Win.UltraWinGrid
{
    #region FilterCondition  Class

    /// <summary>
    /// The FilterCondition class encapsulates a single Filter condition.
    /// </summary>
    [Serializable]
    
    
    public class FilterCondition : SubObjectBase, ISerializable, ICloneable
    {
        private FilterConditionsCollection parentCollection;
        private object compareValue;
        private FilterComparisionOperator comparisionOperator;

        private Regex cachedRegex;
        private string cachedRegexPattern;
        private RegexOptions cachedRegexOptions;
        private bool lastConversionSuccessfull;
        private object lastAttemptedValueForConversion;
        private object lastConvertedValue;
        private System.Type lastConversionDataType;
        private UltraGridColumn column;
        private DefaultableBoolean ignoreDiacritics = DefaultableBoolean.Default;
        private InOperatorCache inOperatorCache;

        #region Constructors
        /// <summary>
        /// Creates a new instance of the FilterCondition object.
        /// </summary>
        /// <param name="parentCollection">FilterConditionsCollection object that the FilterCondition belongs to.</param>
        /// <param name="comparisionOperator">The operator that will be used in the comparison.</param>
        /// <param name="compareValue">The value that the current cell value will be compared against.</param>
        internal FilterCondition(FilterConditionsCollection parentCollection, FilterComparisionOperator comparisionOperator, object compareValue)
        {
            if (parentCollection == null)
                throw new ArgumentNullException(SR.GetString("LE_ArgumentNullException_43"), SR.GetString("LE_ArgumentNullException_328"));

            if (!Enum.IsDefined(typeof(FilterComparisionOperator), comparisionOperator))
                throw new InvalidEnumArgumentException(SR.GetString("LE_ArgumentException_129"), (int)comparisionOperator, typeof(FilterComparisionOperator));

            FilterCondition.ValidateSearchPattern(comparisionOperator, compareValue);

            this.comparisionOperator = comparisionOperator;
            this.compareValue = compareValue;
            this.Initialize(parentCollection);
        }

        /// <summary>
        /// Instantiates a new instance of the FilterCondition class.
        /// </summary>
        /// <param name="column">The column that this condition belongs to.</param>
        /// <param name="comparisionOperator">The operator that will be used in the comparison.</param>
        /// <param name="compareValue">The value that the current cell value will be compared against.</param>
        public FilterCondition(UltraGridColumn column, FilterComparisionOperator comparisionOperator, object compareValue)
        {
            if (!Enum.IsDefined(typeof(FilterComparisionOperator), comparisionOperator))
                throw new InvalidEnumArgumentException(SR.GetString("LE_ArgumentException_129"), (int)comparisionOperator, typeof(FilterComparisionOperator));

            if (column == null)
                throw new ArgumentNullException("column");

            FilterCondition.ValidateSearchPattern(comparisionOperator, compareValue);

            this.comparisionOperator = comparisionOperator;
            this.compareValue = compareValue;
            this.column = column;
        }

        /// <summary>
        /// Instantiates a new instance of the FilterCondition class.
        /// </summary>
        /// <param name="comparisionOperator">The operator that will be used in the comparison.</param>
        /// <param name="compareValue">The value that the current cell value will be compared against.</param>
        public FilterCondition(FilterComparisionOperator comparisionOperator, object compareValue)
        {
            // Justification for this constructor is that
            // when deserializing, we don't want the underlying
            // column to be MADE to instantiate if it was null
            // as have the regular constructor will cause evaluation
            //  to occur even when none was needed.
            //
            this.comparisionOperator = comparisionOperator;
            this.compareValue = compareValue;
        }

		/// <summary>
		/// Instantiates a new instance of the FilterCondition class
		/// </summary>
		/// <param name="comparisonOperator">The comparison operator to use</param>
		/// <param name="specialOperand">An instance of one of the predefined filter operands</param>
		public FilterCondition( FilterComparisionOperator comparisonOperator, SpecialFilterOperand specialOperand ) : this( comparisonOperator, (object)specialOperand )
		{
		}

		/// <summary>
		/// Instantiates a new instance of the FilterCondition class
		/// </summary>
        public FilterCondition() 
        {
        }
        #endregion //Constructors

        #region Deserialization Constructor
        /// <summary>
        /// Constructor necessary for ISerializable implementation.
        /// </summary>
        /// <param name="info"><see cref="SerializationInfo"/></param>
        /// <param name="context"><see cref="StreamingContext"/></param>
        protected FilterCondition(SerializationInfo info, StreamingContext context)
        {
            SerializationInfoEnumerator e = info.GetEnumerator();
            while (e.MoveNext())
            {
                SerializationEntry entry = e.Current;
                string name = entry.Name;
                switch (name)
                {
                    case "CompareValue":
                        this.compareValue = Utils.DeserializeObjectProperty(entry);

                        // Special filter operands are serialized as their names and need to 
                        // be converted back to special filter operands.
                        // 
                        if (null != this.compareValue && this.compareValue is string)
                        {
                            SpecialFilterOperand filterOperand = SpecialFilterOperands.GetRegisteredOperand((string)this.compareValue);

                            if (null != filterOperand)
                                this.compareValue = filterOperand;
                        }

                        break;
                    case "ComparisionOperator":
                        this.comparisionOperator = (FilterComparisionOperator)Utils.DeserializeProperty(entry, typeof(FilterComparisionOperator), this.comparisionOperator);
                        break;

                    case "Tag":
                        DeserializeTag(entry);
                        break;
                }


            }
        }
        #endregion Deserialization Constructor

        #region MeetsCriteria
        /// <summary>
        /// Determines if the current row meets the filter critiera.
        /// </summary>
        /// <param name="row">The row to check.</param>
        /// <returns>Returns 'true' if the row meets the criteria specified by the Condition object.</returns>
        /// <seealso cref="UltraGridRow.MeetsFilterCondition"/>
        public virtual bool MeetsCriteria(UltraGridRow row)
        {
            return this.MeetsCriteriaHelper(row);
        }
        #endregion MeetsCriteria


        #region MeetsCriteriaHelper

        /// <summary>
        /// Checks run in a fixed order: a Custom operator, a missing column, or a row from another
        /// band all pass the row without any comparison, so this condition never filters out rows
        /// it cannot evaluate.
        /// </summary>
        private bool MeetsCriteriaHelper(UltraGridRow row)
        {
            if (FilterComparisionOperator.Custom == this.ComparisionOperator)
                return true;

            UltraGridColumn column = this.Column;

            if (null == column)
                return true;

            if (column.Band != row.Band)
            {
                return true;
            }

            bool isNormalComparisonOperator;

            switch (this.ComparisionOperator)
            {
                case FilterComparisionOperator.Equals:
                case FilterComparisionOperator.NotEquals:
                case FilterComparisionOperator.LessThan:
                case FilterComparisionOperator.LessThanOrEqualTo:
                case FilterComparisionOperator.GreaterThan:
                case FilterComparisionOperator.GreaterThanOrEqualTo:
                case FilterComparisionOperator.Custom:
                case FilterComparisionOperator.In:
                case FilterComparisionOperator.NotIn:
                    isNormalComparisonOperator = true;
                    break;

                default:
                    // These are string comparison operators. They are evaluated against
                    // formatted and display texts.
                    isNormalComparisonOperator = false;
                    break;
            }

            bool meetsCriteria = false;

            object compareVal = this.CompareValue;
            SpecialFilterOperand specialFilterOperand = compareVal as SpecialFilterOperand;
            InOperand inOperand = compareVal as InOperand;

            // If the compare value is the column, then compare it with 
            // the value from the cell rather than comparing the two 
            // columns.
            //
            if (compareVal is UltraGridColumn)
            {
                bool isUnboundWithEmptySetTree = false;
                compareVal = UltraGridBand.GetValueForFilterComparision(row, (UltraGridColumn)compareVal, ref isUnboundWithEmptySetTree);
            }

            if (isNormalComparisonOperator)
            {
                bool isUnboundWithEmptySetTree = false;

                object cellVal = UltraGridBand.GetValueForFilterComparision(row, column, ref isUnboundWithEmptySetTree);

                // Conversion is only considered when the compare value is not a blanks marker and
                // the column has no RowFilterComparer; a custom comparer receives the values
                // exactly as the cell and condition supply them.
                bool isDiffDataTypes = compareVal as BlanksClass == null && compareVal as NonBlanksClass == null && null == column.RowFilterComparer;

				// If the editor doesn't compare by value, compare the text of the values instead.
				if (isDiffDataTypes)
				{
					EmbeddableEditorBase editor = column.GetEditor(row);
					// When the editor does not compare by value, both sides become text. For
					// example, a cell value 5 and a compare value "5" are then both "5", and no
					// further type conversion runs. Null and DBNull are kept as they are so the
					// blank checks still see them.
					if (editor != null && false == editor.ComparesByValue(column.EditorOwnerInfo,null))
					{
						if (compareVal != null && !(compareVal is DBNull))
							compareVal = compareVal.ToString();

						if (cellVal != null && !(cellVal is DBNull))
							cellVal = cellVal.ToString();

						isDiffDataTypes = false;
					}
				}

                    // Only values of different types need to be converted.
                    //
                    if (isDiffDataTypes)
                    {
                        // No conversion is needed when either side is null or DBNull, or when both
                        // already share a type. This also keeps the GetType calls below from
                        // seeing a null.
                        if (null == compareVal || null == cellVal || compareVal is DBNull ||
                            cellVal is DBNull || compareVal.GetType() == cellVal.GetType())
                            isDiffDataTypes = false;
                    }

                    // In and NotIn hand the raw values to the in-operator cache, which applies its
                    // own matching, so conversion is skipped for them.
                    if (ComparisionOperator == FilterComparisionOperator.In
                        || ComparisionOperator == FilterComparisionOperator.NotIn)
                    {
                        isDiffDataTypes = false;
                    }

                if (isDiffDataTypes)
                {
                    if (specialFilterOperand == null && compareVal.GetType() != column.DataType)
                    {
						// The last conversion is remembered per data type and compare value.
						// Filtering many rows with the same condition therefore converts the
						// compare value once, not once per row. The cached value is used only if
						// that earlier conversion succeeded.
						if (lastConversionDataType == column.DataType && lastAttemptedValueForConversion == compareVal)
						{
							if (lastConversionSuccessfull && lastConvertedValue != null)
								compareVal = lastConvertedValue;
						}
						else
						{
							object newVal = column.ConvertValueToDataType(compareVal);

							lastAttemptedValueForConversion = compareVal;
							lastConversionDataType = column.DataType;
							// A null result from ConvertValueToDataType means the conversion
							// failed. The original compare value is kept and recorded as the last
							// converted value, so the next row reuses it unchanged.
							lastConversionSuccessfull = null != newVal;

							// If the conversion of values succeeded then modify the 
							// value being compared against that the cell value to the 
							// converted value. Otherwise continue as before.
							//
							if (null != newVal)
								compareVal = newVal;

							lastConvertedValue = compareVal;
						}
                    }

                    // The cell value is converted on every row and is not cached, because it
                    // differs from row to row.
                    if (cellVal.GetType() != column.DataType)
                    {
                        object newVal = column.ConvertValueToDataType(cellVal);

                        // If the conversion of values succeeded then modify the 
                        // value being compared against that the cell value to the 
                        // converted value. Otherwise continue as before.
                        //
                        if (null != newVal)
                            cellVal = newVal;
                    }

                    // If the types are still different then convert them both to strings.
                    //
                    if (specialFilterOperand == null && compareVal.GetType() != cellVal.GetType())
                    {
                        // If the target type is object then we need to use the numeric constraint
                        // of the value.
						if (typeof(Object) == column.DataType && Utilities.IsNumericType(cellVal.GetType()))
                        {
                            try
                            {
                                // The names tmpCellVal and tmpCompareVal are swapped relative to
                                // what they hold. tmpCellVal holds the converted compare value and
                                // tmpCompareVal holds the converted cell value; the assignments
                                // below undo the swap.
                                object tmpCellVal = Infragistics.Win.ValueConstraint.ValueToDataValue(compareVal, typeof(Decimal), column.FormatInfo, column.Format);
                                object tmpCompareVal = null;

                                if (null != tmpCellVal)
                                    tmpCompareVal = Infragistics.Win.ValueConstraint.ValueToDataValue(cellVal, typeof(Decimal), column.FormatInfo, column.Format);

                                if (null != tmpCellVal && null != tmpCompareVal)
                                {
                                    compareVal = tmpCellVal;
                                    cellVal = tmpCompareVal;
                                    isDiffDataTypes = false;
                                }
                            }
                            catch
                            {
                                // IGNORE EXCEPTIONS
                            }
                        }

                        // Text is the last resort when the types still differ. For example, a
                        // DateTime cell compared with a value that could not be converted ends up
                        // as a comparison of two ToString results.
                        if (isDiffDataTypes)
                        {
                            // Otherwise any other conversion should use the basic ToString()
                            // converter.
                            //
                            compareVal = compareVal.ToString();
                            cellVal = cellVal.ToString();
                        }
                    }
                }

				// An In operand and a special operand each decide the match themselves, and they
				// see the cell value after the conversions above.
				if (inOperand != null)
					return inOperand.IsMatch( cellVal, this );

				if ( null != specialFilterOperand )
				{
					// Make sure the value to compare with supports the filter operand.
					// 
					if ( null != cellVal && ! specialFilterOperand.SupportsDataType( cellVal.GetType( ) ) )
						return false;

					return specialFilterOperand.Match( this.ComparisionOperator, cellVal );
				}

				meetsCriteria = this.Evaluate( cellVal, compareVal );
            }
            else
            {
                bool shouldEvalDispAndEditorVals, shouldEvalVal;

                // The string operators may test the editor's display value, the raw value's text,
                // or both. The raw value is tried only when the display test fails, so under the
                // default style a row passes if either form matches.
                switch ( this.Column.FilterComparisonStyleResolved )
                {
                    case FilterComparisonStyle.ValueOrDisplayText:
                        shouldEvalDispAndEditorVals = true;
                        shouldEvalVal = true;
                        break;

                    case FilterComparisonStyle.ValueOnly:
                        shouldEvalDispAndEditorVals = false;
                        shouldEvalVal = true;
                        break;

                    case FilterComparisonStyle.DisplayTextOnly:
                        shouldEvalDispAndEditorVals = true;
                        shouldEvalVal = false;
                        break;

                    default:
                    case FilterComparisonStyle.Default:
                        shouldEvalDispAndEditorVals = true;
                        shouldEvalVal = true;
                        break;
                }

                // Convert non-string comparison values to the data type 
                // of the column.
                // 
                if ( !( compareVal is string ) )
                {
                    bool success = true;
                    compareVal = UltraGridBand.GetValueForFilterComparisionHelper( compareVal, null,
                        column, ref success );

                    if ( !success )
                        compareVal = compareVal.ToString();
                }

                if ( shouldEvalDispAndEditorVals )
                {
                    // Call the GetValueForFilterComparision which will take the columns
                    // RowFilterUnderlyingValue into account when evaluating the value
                    // from the cell.
                    // 
                    bool success = true;
                    object editorCompVal = UltraGridBand.GetValueForFilterComparision( row, column, ref success );
                    // As the name suggests, the flag set by GetValueForFilterComparision is
                    // treated here as reporting success. When it reports failure, the value is
                    // reduced to its text.
                    if ( !success )
                        editorCompVal = editorCompVal.ToString( );

                    // Diacritics are stripped on both sides, and only for the display comparison.
                    // StripDiacritics receives each value through an as-string cast, so a
                    // non-string value reaches it as null.
                    if (this.IgnoreDiacriticsResolved)
                    {
                        editorCompVal = Utilities.StripDiacritics(editorCompVal as string);
                        compareVal = Utilities.StripDiacritics(compareVal as string);
                    }

                    meetsCriteria = this.Evaluate( editorCompVal, compareVal );
                }

                if ( shouldEvalVal && !meetsCriteria )
                {
                    bool isUnboundWithEmptySetTree = false;
                    object val = UltraGridBand.GetValueForFilterComparision( row, column, ref isUnboundWithEmptySetTree );

                    // The raw cell value is compared as its ToString text, so string operators
                    // such as StartsWith test the value's text and never its formatted form.
                    string valStr = FilterCondition.ConvertToString( val );

                    meetsCriteria = this.Evaluate( valStr, compareVal );
                }
            }

            return meetsCriteria;
        }
        #endregion // MeetsCriteriaHelper

        #region Clone

        /// <summary>
        /// Returns a copy of this filter condition.
        /// </summary>
        /// <returns>A copy of this filter condition.</returns>
        public virtual object Clone()
        {
            // MemberwiseClone copies every field, the parent collection and column included. Only
            // the regex cache is cleared here, so the clone compiles its own pattern on first use.
            FilterCondition clone = (FilterCondition)this.MemberwiseClone();

            clone.cachedRegex = null;
            clone.cachedRegexPattern = null;

            return clone;
        }

        #endregion // Clone

        #region ComparisionOperator
        /// <summary>
        /// The operator value that will be used in the filter comparison.
        /// </summary>
        public FilterComparisionOperator ComparisionOperator
        {
            get
            {
                return this.comparisionOperator;
            }
            set
            {
                if (value != this.comparisionOperator)
                {
                    if (!Enum.IsDefined(typeof(FilterComparisionOperator), value))
                        throw new InvalidEnumArgumentException(SR.GetString("LE_ArgumentException_104"), (int)value, typeof(FilterComparisionOperator));

                    this.comparisionOperator = value;
                    this.NotifyPropChange(PropertyIds.ComparisionOperator);
                }
            }
        }
        #endregion ComparisionOperator

        #region CompareValue
        /// <summary>
        /// The value compared against the contents of a cell in a row.
        /// </summary>
        public object CompareValue
        {
            get
            {
                return this.compareValue;
            }
            set
            {
                // This is a reference comparison on object. A boxed value equal to the current one
                // still counts as a change and raises the notification.
                if (value != this.compareValue)
                {
                    this.compareValue = value;

                    this.NotifyPropChange(PropertyIds.CompareValue);
                }
            }
        }
        #endregion CompareValue

        #region SpecialOperand

		/// <summary>
		/// Allows setting a compare value to a filter operand instance.
		/// </summary>
		public SpecialFilterOperand SpecialOperand
		{
			get { return this.CompareValue as SpecialFilterOperand; }
			set { this.CompareValue = value; }
		}

		#endregion

        #region Column
        /// <summary>
        /// Returns the column to which the filter condition applies.
        /// </summary>
        public UltraGridColumn Column
        {
            get
            {
                // The column specified in this filter condition if any
                //
                if (this.column == null)
                {
                    // The parent collection's column.
                    //
                    if (this.ParentCollection == null)
                        return null;

                    return this.ParentCollection.Column;
                }

                return this.column;
            }
        }
        #endregion //Column

        #region BlankCellValue
        /// <summary>
        /// Use this member to construct a FilterCondition that tests whether a cell contains a Blank value.
        /// </summary>
        public static object BlankCellValue { get{ return BlanksClass.Value; } }
        #endregion BlankCellValue

        #region NonBlankCellValue
        /// <summary>
        /// Use this member to construct a FilterCondition that tests whether a cell contains a non-Blank value.
        /// </summary>
        public static object NonBlankCellValue { get{ return NonBlanksClass.Value; } }
        #endregion NonBlankCellValue

        #region ErrorCellValue
        /// <summary>
        /// Use this member to construct a FilterCondition that tests whether a cell with a DataError.
        /// </summary>
        public static object ErrorCellValue { get { return ErrorsClass.Value; } }
        #endregion ErrorCellValue

        #region NonErrorCellValue
        /// <summary>
        /// Use this member to construct a FilterCondition that tests whether a cell does not have a DataError.
        /// </summary>
        public static object NonErrorCellValue { get { return NonErrorsClass.Value; } }
        #endregion NonErrorCellValue

        /// <summary>
        /// Any value that is not a FilterComparisionOperator, null included, is treated as Like.
        /// </summary>
        internal static FilterComparisionOperator GetFilterComparisonOperator( object operatorValue )
		{
			FilterComparisionOperator comparisonOperator =
				operatorValue is FilterComparisionOperator
				? (FilterComparisionOperator)operatorValue
				: FilterComparisionOperator.Like;

			return comparisonOperator;
		}

		internal void ToString( StringBuilder sb, bool includeColumnName )
		{
			ToString( this.Column, sb, includeColumnName, this.ComparisionOperator, this.CompareValue );
		}

		internal static void ToString( UltraGridColumn column, StringBuilder sb, bool includeColumnName, object comparisonOperator, object compareValue )
		{
			includeColumnName = includeColumnName && null != column;

			string compareValueString;
			// Null, DBNull and the DBNull marker all print the DBNull marker's text, while the
			// empty-string marker prints as nothing between the quotes. For example, a Like
			// condition on a null value might print as: Column Like '(DBNull text)'.
			if ( null == compareValue || System.DBNull.Value == compareValue || compareValue is DBNullClass )
				compareValueString = DBNullClass.Value.ToString( );
			else if ( compareValue is EmptyStringClass )
				compareValueString = string.Empty;
			else
				compareValueString = compareValue.ToString( );

			string opName = GetOperatorName(
				column, GetFilterComparisonOperator( comparisonOperator ) );

			if ( includeColumnName )
				sb.Append( ColumnValueListDataValue.ToString( column ) ).Append( ' ' );

			sb.Append( opName ).Append( ' ' );
			sb.Append( '\'' ).Append( compareValueString ).Append( '\'' );
		}

		/// <summary>
		/// Returns the string representation of this filter condition.
		/// </summary>
		/// <returns>The string representation of this filter condition.</returns>
		public override string ToString( )
		{
			StringBuilder sb = new StringBuilder( );
			this.ToString( sb, true );
			return sb.ToString( );
		}


        [SecurityPermission(SecurityAction.Demand, SerializationFormatter=true)]
        void System.Runtime.Serialization.ISerializable.GetObjectData(SerializationInfo info, StreamingContext context)
        {
            base.SerializeTag( info );
            Utils.SerializeProperty(info,     "ComparisionOperator", this.ComparisionOperator);

			// A column used as the compare value is written as its serialized column id, and a
			// date operand is written as its name. The deserializing constructor turns registered
			// operand names back into operands, and Initialize maps the column id back to a column
			// once the band is known.
			object objectCompareValue = this.CompareValue;
			if (objectCompareValue is UltraGridColumn)
			{
				UltraGridColumn column = (UltraGridColumn)objectCompareValue;
				if (column.Band != null)
				{
					objectCompareValue = column.Band.GetSerializedColumnId(column);
				}
			}
			else if (objectCompareValue is DateOperand)
			{
				objectCompareValue = ((DateOperand)objectCompareValue).Name;
			}

            Utils.SerializeObjectProperty(info, "CompareValue", objectCompareValue);
        }

        private FilterConditionsCollection ParentCollection
        {
            get { return this.parentCollection; }
        }

		/// <summary>
		/// Copies only the tag, operator and compare value. The parent collection and column are
		/// left as they are, and the regex cache is cleared so it cannot keep a pattern from before
		/// the copy.
		/// </summary>
		internal void InitializeFrom(FilterCondition source)
		{
            if (source.ShouldSerializeTag())
            {
                this.tagValue = source.tagValue;
            }
            
            this.comparisionOperator = source.comparisionOperator;
			this.compareValue = source.compareValue;

            this.cachedRegex = null;
            this.cachedRegexPattern = null;
		}


        /// <summary>
        /// Compare the specified elements.
        /// </summary>
        /// <param name="val1">Element to be compared.</param>
        /// <param name="val2">Element to be compared.</param>
        private int CompareValues(object val1, object val2)
        {
            // A column RowFilterComparer takes over every comparison, blank markers included. Only
            // the column set directly on this condition is checked here, not the parent
            // collection's column.
            if (this.column != null && this.column.RowFilterComparer != null)
                return this.column.RowFilterComparer.Compare(val1, val2);

            bool isBlanks = val2 is BlanksClass;
            bool isNonBlanks = val2 is NonBlanksClass;
            // Blank markers map blank cells onto the ordering so that Equals works with them.
            // Against Blanks, a blank cell returns 0 and any other cell returns 1. Against
            // NonBlanks, a non-blank cell returns 0 and a blank cell returns -1.
            if ( isBlanks || isNonBlanks )
            {
                bool cellValIsBlank = FilterCondition.IsCellValueBlank(val1);
                if ( isBlanks )
                {
                    if ( !cellValIsBlank )
                        return 1;
                    return 0;
                }
                else if ( isNonBlanks )
                {
                    if ( !cellValIsBlank )
                        return 0;
                    return -1;
                }
            }

            return RowsCollection.RowsSortComparer.DefaultCompare( val1, val2, false, this.IsCaseInsensitive );
        }

		internal bool IsCaseInsensitive
		{
			get
			{
				UltraGridColumn column = this.Column;
				// With no column, comparisons are case-insensitive.
				return column == null || FilterComparisonType.CaseInsensitive == column.FilterComparisonTypeResolved;
			}
		}



		#region ConvertToString

		private static string ConvertToString( object val )
		{
			return ConvertToString( val, false );
		}

		private static string ConvertToString( object val, bool convertToLower )
		{
			string valStr = val == null ? null : val.ToString();
			
			// Lowercasing uses the current culture, so results for EndsWith and Contains follow
			// the user's culture rules.
			if ( convertToLower && valStr != null)
				valStr = valStr.ToLower(  CultureInfo.CurrentCulture );

			return valStr;
		}

		#endregion // ConvertToString


        /// <summary>
        /// Returns true if the row with the appropriate value meets the condition.
        /// </summary>
        /// <param name="val1">Cell Value.</param>
        /// <param name="val2">Comparison Value</param>
        /// <returns>True if the cell with the val1 value meets the criteria established by the condition.</returns>
        private bool Evaluate(object val1, object val2)
        {
            return this.Evaluate(ComparisionOperator, val1, val2);
        }

        /// <summary>
        /// Returns true if the row with the appropriate value meets the condition.
        /// </summary>
        /// <param name="comparisonOperator">Comparision Operator.</param>
        /// <param name="val1">Cell Value.</param>
        /// <param name="val2">Comparison Value</param>
        /// <returns>True if the cell with the val1 value meets the criteria established by the condition.</returns>
        private bool Evaluate(FilterComparisionOperator comparisonOperator, object val1, object val2)
        {
            bool result = true;
            switch (comparisonOperator)
            {
                case FilterComparisionOperator.Equals: 
                {
                    result = CompareValues(val1, val2) == 0;
                    break;
				}
                case FilterComparisionOperator.GreaterThan: 
                {
                    result = CompareValues(val1, val2) > 0;
                    break;
				}
                case FilterComparisionOperator.GreaterThanOrEqualTo: 
                {
                    result = CompareValues(val1, val2) >= 0;
                    break;
				}
                case FilterComparisionOperator.LessThan: 
                {
                    result = CompareValues(val1, val2) < 0;
                    break;
				}
                case FilterComparisionOperator.LessThanOrEqualTo: 
                {
                    result = CompareValues(val1, val2) <= 0;
                    break;
				}

                case FilterComparisionOperator.Like: 
                {
                    string s1 = ConvertToString(val1);
                    string s2 = ConvertToString(val2);

					try
					{
						result = Utilities.StrLike( s1, s2, this.IsCaseInsensitive) ;
					}
					catch
					{
						result = false;
					}

					break;
				}

				case FilterComparisionOperator.Match:
				{
					result = false;
					// A null cell value or a null pattern never matches, so DoesNotMatch passes
					// such rows.
					if( val1 != null && val2 != null )
					{
						// A Regex compare value is used as given. Its own options apply, not the
						// case setting from the column.
						Regex regEx = val2 as Regex;
						if ( regEx == null)
						{
							string pattern = ConvertToString( val2 );

							if ( pattern != null )
							{
								// Reuse the cached regex if the pattern and options are unchanged.
								// 
								RegexOptions options = this.GetRegexOptions( );
								// The compiled regex is reused only when both the pattern and the
								// options still match. Changing the column's case setting
								// therefore forces a new regex.
								if ( null != this.cachedRegex && this.cachedRegexPattern == pattern && this.cachedRegexOptions == options )
								{
									regEx = this.cachedRegex;
								}
								else
								{
									regEx = new Regex( pattern, this.GetRegexOptions( ) );
									this.cachedRegex = regEx;
									this.cachedRegexPattern = pattern;
									this.cachedRegexOptions = options;
								}
							}
						}

						if (regEx != null)
						{
							string cellVal = ConvertToString( val1 );
							result = cellVal != null && regEx.IsMatch( cellVal );
						}
					}
					break;
				}
                case FilterComparisionOperator.NotEquals: 
                {
                   result = !Evaluate(FilterComparisionOperator.Equals, val1, val2);
                   break;
				}
                case FilterComparisionOperator.NotLike: 
                {
                    result = !Evaluate(FilterComparisionOperator.Like, val1, val2);
                    break;
				}
                case FilterComparisionOperator.DoesNotMatch: 
                {
					result = !Evaluate( FilterComparisionOperator.Match, val1, val2 );
					break;
				}
                case FilterComparisionOperator.StartsWith: 
                {
                    int compareVal;
                    result = false;
                    string ValStr = FilterCondition.ConvertToString(val1);
                    string PaternStr = FilterCondition.ConvertToString(val2);
                    // A pattern longer than the value can never be a prefix. This length check
                    // also keeps the substring compare within bounds.
                    if (ValStr != null && PaternStr != null && PaternStr.Length <= ValStr.Length)
                    {
                        // Only the first PaternStr.Length characters are compared. For example,
                        // "Apple" starts with "ap" when the comparison is case-insensitive.
                        compareVal = string.Compare(ValStr, 0, PaternStr, 0, PaternStr.Length, this.IsCaseInsensitive, CultureInfo.CurrentCulture);
                        

                        result = (compareVal == 0);
                    }
                    break;
				}
                case FilterComparisionOperator.DoesNotStartWith: 
                {
                    result = !Evaluate(FilterComparisionOperator.StartsWith, val1, val2);
                    break;
				}
                case FilterComparisionOperator.EndsWith: 
                {
                    bool caseInsensitive = this.IsCaseInsensitive;
                    string largerValStr = FilterCondition.ConvertToString(val1, caseInsensitive);
                    string smallerValStr = FilterCondition.ConvertToString(val2, caseInsensitive);
                    result = largerValStr != null && smallerValStr != null && largerValStr.EndsWith(smallerValStr);
                    break;
				}
                case FilterComparisionOperator.DoesNotEndWith: 
                {
                    result = !Evaluate(FilterComparisionOperator.EndsWith, val1, val2);
                    break;
				}
                case FilterComparisionOperator.Contains: 
                {
                    bool caseInsensitive = this.IsCaseInsensitive;
                    string source = FilterCondition.ConvertToString(val1, caseInsensitive);
                    string pattern = FilterCondition.ConvertToString(val2, caseInsensitive);
                    // Both sides are already lowercased when case-insensitive, so an ordinal
                    // search is enough. For example, "Hello World" contains "world".
                    result = source != null && pattern != null && source.IndexOf(pattern, StringComparison.Ordinal) >= 0;
                    break;
				}
                case FilterComparisionOperator.DoesNotContain: 
                {
                    result = !Evaluate(FilterComparisionOperator.Contains, val1, val2);
                    break;
				}

				case FilterComparisionOperator.In:
				{
					UltraGridColumn column = this.Column;
					Type dataType =  column.DataType;

					bool caseInsensitive = this.IsCaseInsensitive;

					// Avoid recreating the helper each time. We'll keep
					// a reference from the condition itself as it knows
					// everything that can affect the results.
					//
					if (null == this.inOperatorCache || !this.inOperatorCache.IsValid(val2, caseInsensitive, dataType))
					{
						IEnumerable list = null;

						// If the value we're comparing against is a string then
						// we need to treat it like a comma separated list. otherwise
						// we add it to an array or if it's null then leave it as null.
						//
						if (val2 is string)
						{
							string comma = ConvertToString(val2);

							ListParser listParser = ListParser.CreateDefault(',');

							list = listParser.ParseList(comma, false);
						}
						else if (val2 != null)
							list = new object[] { val2 };

						this.inOperatorCache = new InOperatorCache(this, val2, list, caseInsensitive);
					}

					result = this.inOperatorCache.IsMatch(val1, this);
					break;
				}
				case FilterComparisionOperator.NotIn:
				{
					result = !this.Evaluate(FilterComparisionOperator.In, val1, val2);
					break;
				}
            }
            
            return result;
        }

		private RegexOptions GetRegexOptions()
        {
            // ExplicitCapture is always set, matching the validation done in
            // ValidateSearchPattern.
            RegexOptions options = RegexOptions.ExplicitCapture;
            if (this.IsCaseInsensitive)
				options |= RegexOptions.IgnoreCase;
            return options;
        }
            
		/// <summary>
        /// Determines if the row has an empty cell value.
        /// </summary>
        /// <param name="val">Cell Value</param>
        /// <returns>True if the specified cell is empty, otherwise returns false.</returns>
        internal static bool IsCellValueBlank(object val)
        {
            // Only null, DBNull and the empty string count as blank; whitespace is not blank.
            return val == null || System.DBNull.Value == val || (val is string && ((string)val).Length == 0);
        }

        internal void Initialize(FilterConditionsCollection parentCollection)
        {
            this.parentCollection = parentCollection;
        
            // The column is taken from the parent collection, so a column given in an earlier
            // constructor is replaced here.
            this.column = this.parentCollection != null ? this.parentCollection.Column : null;

            // A serialized column id becomes a live column only once the band is reachable. Until
            // then, the compare value stays a SerializedColumnID.
            if (this.compareValue is SerializedColumnID && this.column != null && this.column.Band != null)
                this.compareValue = this.column.Band.GetMatchingColumn((SerializedColumnID)this.compareValue);
        }


        #region ValidateSearchPattern

        /// <summary>
        /// Patterns are checked when the condition is built, so a bad Like or regex pattern fails
        /// early with an ArgumentException and not during filtering. Other operators accept any
        /// value.
        /// </summary>
        internal static void ValidateSearchPattern(FilterComparisionOperator comparisonOperator, object compareValue)
        {
            switch (comparisonOperator)
            {
                default:
                    return;

                case FilterComparisionOperator.Like:
                case FilterComparisionOperator.NotLike:
                    
					try
                    {
                        // Like validation calls compareValue.ToString, so a null compare value
                        // throws inside the try and is reported as a pattern error. The same
                        // applies to Match.
                        Utilities.StrLike("testString", compareValue.ToString(), true);
                    }
                    catch
                    {
                        throw new ArgumentException(SR.GetString("RowFilterPatternException", compareValue.ToString()));
                    }

                    break;

                case FilterComparisionOperator.Match:
                case FilterComparisionOperator.DoesNotMatch:

                    try
                    {
                        new Regex(compareValue.ToString(), RegexOptions.ExplicitCapture);
                    }
                    catch
                    {
                        throw new ArgumentException(SR.GetString("RowFilterRegexException", compareValue.ToString()));
                    }
 
                    break;
            }
        }
        #endregion // ValidateSearchPattern


        /// <summary>
        /// Returns true if two filter conditions are equal. Does not compare column objects.
        /// </summary>
        internal bool InternalEquals(FilterCondition fc)
        {
            if (fc.GetType() != this.GetType())
                return false;

            // Conditions whose compare values have different types are unequal. When one value is
            // null, the check goes on to the operator and the value comparison.
            if (fc.CompareValue != null && this.CompareValue != null)
            {
                Type t1 = fc.CompareValue.GetType();
                Type t2 = this.CompareValue.GetType();

                if (t1 != t2)
                    return false;
            }

            if (this.ComparisionOperator != fc.ComparisionOperator)
                return false;

            // Values are compared with CompareValues, so with the default comparer
            // case-insensitivity can make "A" equal "a".
            if (this.CompareValues(this.CompareValue, fc.CompareValue) != 0)
                return false;

            return true;
        }

        private static string GetOperatorName( UltraGridColumn column, FilterComparisionOperator filterOperator )
		{
			switch (filterOperator)
			{
				// localize built-in comparison operators
				case FilterComparisionOperator.Equals:
					return SR.GetString("RowFilterDropDown_Operator_Equals");
				case FilterComparisionOperator.GreaterThan:
					return SR.GetString("RowFilterDropDown_Operator_GreaterThan");
				case FilterComparisionOperator.GreaterThanOrEqualTo:
					return SR.GetString("RowFilterDropDown_Operator_GreaterThanOrEqualTo");
				case FilterComparisionOperator.LessThan:
					return SR.GetString("RowFilterDropDown_Operator_LessThan");
				case FilterComparisionOperator.LessThanOrEqualTo:
					return SR.GetString("RowFilterDropDown_Operator_LessThanOrEqualTo");
				case FilterComparisionOperator.Like:
					return SR.GetString("RowFilterDropDown_Operator_Like");
				case FilterComparisionOperator.Match:
					return SR.GetString("RowFilterDropDown_Operator_Match");
				case FilterComparisionOperator.NotEquals:
					return SR.GetString("RowFilterDropDown_Operator_NotEquals");
				// Operators without a built-in resource name use the layout's name for the
				// operator, or the enum name when no layout is reachable.
				default:
					return null != column && null != column.Layout 
						? column.Layout.GetFilterComparisonOperatorName( filterOperator )
						: filterOperator.ToString(  );				
			}
		}

        #region IgnoreDiacritics

        internal DefaultableBoolean IgnoreDiacritics
        {
            get
            {
                return this.ignoreDiacritics;
            }
            set
            {
                if (this.ignoreDiacritics != value)
                {
                    this.ignoreDiacritics = value;
                }
            }
        }

        internal bool IgnoreDiacriticsResolved
        {
            get
            {
                // A value set on the condition wins. After that comes the band override, then the
                // layout override, and otherwise diacritics are kept.
                if (this.IgnoreDiacritics != DefaultableBoolean.Default)
                    return this.IgnoreDiacritics == DefaultableBoolean.True;

                UltraGridBand band = this.GetBand();
                if (band != null)
                {
                    // check the band's override
                    if (band.HasOverride)
                    {
                        UltraGridOverride ovb = band.Override;
                        if (ovb.FilterIgnoreDiacritics != DefaultableBoolean.Default)
                            return ovb.FilterIgnoreDiacritics == DefaultableBoolean.True;
                    }

                    // if it's not available, use the layout's override
                    UltraGridLayout layout = band.Layout;
                    if (layout != null)
                    {
                        UltraGridOverride ovl = layout.Override;
                        if (layout.HasOverride)
                            if (ovl.FilterIgnoreDiacritics != DefaultableBoolean.Default)
                                return ovl.FilterIgnoreDiacritics == DefaultableBoolean.True;
                    }
                }

                return false;
            }
        }

        /// <summary>
        /// The band is looked up only through the parent collection's column, not through a column
        /// passed to the constructor.
        /// </summary>
        private UltraGridBand GetBand()
        {
            FilterConditionsCollection filterCollection = this.ParentCollection;
            if (filterCollection != null)
            {
                UltraGridColumn column = filterCollection.Column;
                if (column != null)
                    return column.Band;
            }

            return null;
        }
        #endregion // IgnoreDiacritics	

		// Returns the in operator cache.
		// 
		internal InOperatorCache InOperatorCache
		{
			get
			{
				return this.inOperatorCache;
			}
		}
		
    }
    #endregion FilterCondition  Class

    #region DataErrorFilterCondition Class

    /// <summary>
    /// The DataErrorFilterCondition class encapsulates a single Data Error Filter condition.
    /// </summary>
    [Serializable]    
    public class DataErrorFilterCondition : FilterCondition
    {
        #region Constructors

        /// <summary>
        /// Creates a new instance of the ErrorFilter object.
        /// </summary>
        /// <param name="shouldMatchError">Specifies whether the filter should match on cells with a data error.</param>
        public DataErrorFilterCondition(bool shouldMatchError)
        {
            // The operator is set through the property that only accepts Equals and NotEquals.
            this.ComparisionOperator = FilterComparisionOperator.Equals;
            if (shouldMatchError)
            {
                this.CompareValue = ErrorsClass.Value;
            }
            else
            {
                this.CompareValue = NonErrorsClass.Value;
            }
        }
        #endregion Constructors

        #region Deserialization Constructor
        /// <summary>
        /// Constructor necessary for ISerializable implementation.
        /// </summary>
        /// <param name="info"><see cref="SerializationInfo"/></param>
        /// <param name="context"><see cref="StreamingContext"/></param>
        protected DataErrorFilterCondition(SerializationInfo info, StreamingContext context) : base(info, context) { }
        #endregion  // Deserialization Constructor

        #region ComparisionOperator
        /// <summary>
        /// Gets and sets the operator value that will be used in the filter comparison.
        /// </summary>
        /// <exception cref="ArgumentException">Only FilterComparisionOperator.Equals and FilterComparisionOperator.NotEquals are valid values for the ComparisonOperator property.</exception>
        public new FilterComparisionOperator ComparisionOperator
        {
            get
            {
                return base.ComparisionOperator;
            }
            set
            {
                if (value != FilterComparisionOperator.Equals && value != FilterComparisionOperator.NotEquals)
                    throw new ArgumentException(SR.GetString("LE_DataErrorFilterCondition_InvalidComparisionOperator"));

                base.ComparisionOperator = value;
            }
        }
        #endregion ComparisionOperator

        #region MeetsCriteria

        /// <summary>
        /// Determines if the current row meets the filter critiera.
        /// </summary>
        /// <param name="row">The row to check.</param>
        /// <returns>Returns 'true' if the row meets the criteria specified by the Condition object.</returns>
        /// <seealso cref="UltraGridRow.MeetsFilterCondition"/>
        public override bool MeetsCriteria(UltraGridRow row)
        {
            IDataErrorInfo errorSource = row.GetDataErrorInfo();

            // No error source exists
            //
            if (errorSource == null || this.Column == null)
            {
                return (this.CompareValue is NonErrorsClass);
            }

            string errorString = row.GetDataError(this.Column);

            switch (this.ComparisionOperator)
            {
                case FilterComparisionOperator.Equals:
                    // An error means a non-empty error string. Equals passes when the marker
                    // agrees with the cell's error state.
                    return ((this.CompareValue is ErrorsClass && !string.IsNullOrEmpty(errorString)) ||
                           (this.CompareValue is NonErrorsClass && string.IsNullOrEmpty(errorString)));

                case FilterComparisionOperator.NotEquals:
                    // NotEquals passes exactly when Equals would fail for the Errors and NonErrors
                    // markers.
                    return ((!(this.CompareValue is ErrorsClass) || string.IsNullOrEmpty(errorString)) &&
                           (!(this.CompareValue is NonErrorsClass) || !string.IsNullOrEmpty(errorString)));

                // should never get here due to comparisonoperator restriction
                default:
                    return false;    
            }
        }
        #endregion // MeetsCriteria
    }
    #endregion DataErrorFilterCondition Class
}
