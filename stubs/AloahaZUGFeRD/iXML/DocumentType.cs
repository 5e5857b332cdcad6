// Stand-in for the ZUGFeRD library's document type enumeration (UNTDID 1001 codes).
namespace Aloaha_ZUGFeRD.iXML
{
    public enum DocumentType
    {
        _380 = 380,
        _381 = 381,
        _384 = 384,
        _875 = 875,
        _876 = 876,
        _877 = 877
    }
}
