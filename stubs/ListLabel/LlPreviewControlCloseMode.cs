// Stand-in for List & Label's LlPreviewControlCloseMode enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlPreviewControlCloseMode
    {
        None = 0,
        Close = 1
    }
}
