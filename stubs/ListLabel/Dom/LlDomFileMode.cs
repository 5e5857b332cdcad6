// Stand-in for List & Label's LlDomFileMode enumeration (values the callers name).
namespace combit.Reporting.Dom
{
    public enum LlDomFileMode
    {
        Open = 0,
        Create = 1
    }
}
