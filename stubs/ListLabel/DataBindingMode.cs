// Stand-in for List & Label's DataBindingMode enumeration (values the callers name).
namespace combit.Reporting
{
    public enum DataBindingMode
    {
        Default = 0,
        DelayLoad = 1,
        DelayAutomaticListRelations = 2
    }
}
