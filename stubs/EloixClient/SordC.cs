// Stand-in for the ELO SordC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class SordC
    {
        public static readonly SordZ mbMin = new SordZ(1);
        public static readonly SordZ mbAll = new SordZ(2);
    }
}
