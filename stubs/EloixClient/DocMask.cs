// Stand-in for the ELO DocMask: a mask and its index lines.
namespace EloixClient.IndexServer
{
    public class DocMask
    {
        public int id;
        public string name = "";
        public DocMaskLine[] lines = new DocMaskLine[0];
    }
}
