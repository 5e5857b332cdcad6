// Stand-in for the ZUGFeRD library's profile enumeration (values the callers name).
namespace Aloaha_ZUGFeRD.iXML
{
    public enum ZUGFeRDProfile
    {
        Minimum = 0,
        BasicWithoutLines = 1,
        Basic = 2,
        EN16931 = 3,
        Extended = 4
    }
}
