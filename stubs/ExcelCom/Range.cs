// Stand-in for an Excel cell range (one cell): its value and its text.
using System;

namespace ExcelCom
{
    public class Range
    {
        internal Range(object value) { Value = value; }

        public object Value { get; set; }

        public object Value2 => Value;

        public string Text => Convert.ToString(Value);
    }
}
