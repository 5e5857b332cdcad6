// Stand-in for the ELO KeywordC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class KeywordC
    {
        public static readonly KeywordZ mbEdit = new KeywordZ(1);
        public static readonly KeywordZ mbView = new KeywordZ(2);
    }
}
