// Stand-in for the ZUGFeRD library's standard enumeration (values the callers name).
namespace Aloaha_ZUGFeRD.iXML
{
    public enum ZUGFeRDVersion
    {
        Version_2p1p1 = 0,
        ZUGFeRD_2p2 = 1,
        XRechnung1p2 = 2,
        Version_xrechnung_1p2 = 2,
        V2_2_XRechnung = 3
    }
}
