// Stand-in for the ELO DocMaskC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class DocMaskC
    {
        public static readonly DocMaskZ mbAll = new DocMaskZ(1);
    }
}
