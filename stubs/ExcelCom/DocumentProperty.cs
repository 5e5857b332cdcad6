// Stand-in for an Excel document property: a name and a value.
namespace ExcelCom
{
    public class DocumentProperty
    {
        public string Name { get; set; } = "";
        public object Value { get; set; }
    }
}
