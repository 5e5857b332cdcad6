// Stand-in for the ELO FindByIndex: mask, name and index values to match.
namespace EloixClient.IndexServer
{
    public class FindByIndex
    {
        public string maskId = "";
        public string name = "";
        public ObjKey[] objKeys;
    }
}
