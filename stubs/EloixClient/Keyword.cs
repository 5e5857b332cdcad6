// Stand-in for the ELO Keyword: an entry of a keyword list with its children.
namespace EloixClient.IndexServer
{
    public class Keyword
    {
        public string id = "";
        public string text = "";
        public bool enabled;
        public Keyword[] children = new Keyword[0];
    }
}
