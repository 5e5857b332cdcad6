// Stand-in for the ELO Document: the file versions of a document entry.
namespace EloixClient.IndexServer
{
    public class Document
    {
        public string objId = "";
        public DocVersion[] docs = new DocVersion[0];
    }
}
