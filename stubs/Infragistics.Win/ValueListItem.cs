// Stand-in for Infragistics.Win.ValueListItem (Infragistics.Win assembly, not served): one entry of a
// value list: the value stored (DataValue) and the text shown (DisplayText).
namespace Infragistics.Win
{
    public class ValueListItem
    {
        private string displayText;

        public ValueListItem()
        {
        }

        public ValueListItem(object dataValue)
        {
            DataValue = dataValue;
        }

        public ValueListItem(object dataValue, string displayText)
        {
            DataValue = dataValue;
            this.displayText = displayText;
        }

        public object DataValue { get; set; }
        public System.Windows.Forms.CheckState CheckState { get; set; }

        public string DisplayText
        {
            get { return displayText ?? (DataValue == null ? "" : DataValue.ToString()); }
            set { displayText = value; }
        }

        public override string ToString()
        {
            return DisplayText;
        }
    }
}
