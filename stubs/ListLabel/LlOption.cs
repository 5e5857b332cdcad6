// Stand-in for List & Label's LlOption enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlOption
    {
        PRV_MODE = 1
    }
}
