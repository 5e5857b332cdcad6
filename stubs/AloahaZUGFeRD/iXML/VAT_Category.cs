// Stand-in for the ZUGFeRD library's VAT category enumeration; XML.VatCategoryCode gives the code.
namespace Aloaha_ZUGFeRD.iXML
{
    public enum VAT_Category
    {
        VAT_Standard = 0,
        VAT_UmkehrDerSteuerschuldnerschaft = 1,
        VAT_Steuerbefreit = 2,
        VAT_Null = 3
    }
}
