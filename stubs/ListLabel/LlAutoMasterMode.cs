// Stand-in for List & Label's LlAutoMasterMode enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlAutoMasterMode
    {
        None = 0,
        AsFields = 1,
        AsVariables = 2,
        SingleTable = 3
    }
}
