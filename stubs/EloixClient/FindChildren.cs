// Stand-in for the ELO FindChildren: the folder whose entries are searched.
namespace EloixClient.IndexServer
{
    public class FindChildren
    {
        public string parentId = "";
    }
}
