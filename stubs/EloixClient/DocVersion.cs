// Stand-in for the ELO DocVersion: one file of a document; url is where its file lies in the store.
namespace EloixClient.IndexServer
{
    public class DocVersion
    {
        public int id;
        public int pathId;
        public int encryptionSet;
        public string ext = "";
        public string url = "";
        public string uploadResult = "";
        public bool workVersion;
        public string comment = "";
    }
}
