// Stand-in for the ZUGFeRD library's invoice handle that CreateInvoice returns: the invoice's
// number, name, date and currency.
namespace Aloaha_ZUGFeRD.iXML
{
    public class ZUGFeRD
    {
        public string InvoiceNumber { get; set; } = "";
        public string Name { get; set; } = "";
        public DocumentDate IssueDate { get; set; } = new DocumentDate();
        public string Currency { get; set; } = "EUR";
    }
}
