// Stand-in for List & Label's LlBoxType enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlBoxType
    {
        None = 0,
        Normal = 1,
        EmptyWait = 2,
        EmptyAbort = 3
    }
}
