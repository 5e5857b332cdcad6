// Stand-in for the ZUGFeRD library's date value: the date text and its format code (102 =
// yyyyMMdd).
namespace Aloaha_ZUGFeRD.iXML
{
    public class DocumentDate
    {
        public string Document_Date { get; set; } = "";
        public string Document_DateFormat { get; set; } = "102";
    }
}
