// Stand-in for List & Label's LlUnits enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlUnits
    {
        SysDefault = 0,
        SystemDefault = 0,
        Millimeter_1_10 = 1,
        Millimeter_1_100 = 2,
        Millimeter_1_1000 = 3,
        Inch_1_100 = 4,
        Inch_1_1000 = 5,
        Millimeters = 6,
        Pixel = 7,
        Logic = 8
    }
}
