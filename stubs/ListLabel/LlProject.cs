// Stand-in for List & Label's LlProject enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlProject
    {
        List = 1,
        Label = 2,
        Card = 3
    }
}
