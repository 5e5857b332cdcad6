// Stand-in for the ELO EditInfo: the entry (and document) handed out for editing.
namespace EloixClient.IndexServer
{
    public class EditInfo
    {
        public Sord sord;
        public Document document;
        public MaskName[] maskNames = new MaskName[0];
    }
}
