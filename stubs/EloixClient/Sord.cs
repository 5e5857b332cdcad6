// Stand-in for the ELO index server's Sord: one repository entry (folder or document) with its
// index lines. Stored as XML by IXServicePortIFAuth.
namespace EloixClient.IndexServer
{
    public class Sord
    {
        public int id;
        public string guid = "";
        public string name = "";
        public string parentId = "";
        public int mask;
        public int path;
        public int lockId = -1;
        public string ownerName = "";
        public string desc = "";
        public string XDateIso = "";
        public string IDateIso = "";
        public ObjKey[] objKeys = new ObjKey[0];
        public SordDetails details = new SordDetails();
        public Document document;
        public Note[] notes;
        public string[] links;
    }
}
