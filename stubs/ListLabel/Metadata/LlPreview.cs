// Stand-in for List & Label's LlPreview enumeration (values the callers name).
namespace combit.Reporting.Metadata
{
    public enum LlPreview
    {
        Default = 0,
        CreateSimple = 1
    }
}
