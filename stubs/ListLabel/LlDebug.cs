// Stand-in for List & Label's LlDebug enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlDebug
    {
        None = 0,
        Enabled = 1
    }
}
