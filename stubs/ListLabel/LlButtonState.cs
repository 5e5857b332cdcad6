// Stand-in for List & Label's LlButtonState enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlButtonState
    {
        Default = 0,
        Enabled = 1,
        Disabled = 2,
        Invisible = 3
    }
}
