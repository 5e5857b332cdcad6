// Stand-in for the ELO LinkSordC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class LinkSordC
    {
        public static readonly LinkSordZ PAIR = new LinkSordZ(1);
    }
}
