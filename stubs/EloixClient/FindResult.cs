// Stand-in for the ELO FindResult: the entries found.
namespace EloixClient.IndexServer
{
    public class FindResult
    {
        public Sord[] sords = new Sord[0];
    }
}
