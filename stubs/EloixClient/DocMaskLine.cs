// Stand-in for the ELO DocMaskLine: one index line of a mask.
namespace EloixClient.IndexServer
{
    public class DocMaskLine
    {
        public int id;
        public string name = "";
    }
}
