// Stand-in for List & Label's LlExportOption enumeration (values the callers name).
namespace combit.Reporting
{
    public enum LlExportOption
    {
        ExportMailBody = 1
    }
}
