// Stand-in for List & Label's LlDomAccessMode enumeration (values the callers name).
namespace combit.Reporting.Dom
{
    public enum LlDomAccessMode
    {
        ReadOnly = 0,
        ReadWrite = 1
    }
}
