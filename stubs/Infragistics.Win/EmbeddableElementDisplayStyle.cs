// Stand-in for the enum Infragistics.Win.EmbeddableElementDisplayStyle (Infragistics.Win assembly, not served): the values the callers use.
namespace Infragistics.Win
{
    public enum EmbeddableElementDisplayStyle
    {
        Default,
        Standard,
        System,
        Office2010,
    }
}
