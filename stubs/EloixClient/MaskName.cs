// Stand-in for the ELO MaskName: id and name of a mask.
namespace EloixClient.IndexServer
{
    public class MaskName
    {
        public int id;
        public string name = "";
    }
}
