// Stand-in for the ELO index line value of a Sord: line id, name and values.
namespace EloixClient.IndexServer
{
    public class ObjKey
    {
        public int id;
        public string name = "";
        public string[] data = new string[0];
    }
}
