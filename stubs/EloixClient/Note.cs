// Stand-in for the ELO Note: a note or stamp on an entry.
namespace EloixClient.IndexServer
{
    public class Note
    {
        public string objId = "";
        public int type;
        public string ownerName = "";
        public string desc = "";
        public int XPos;
        public int YPos;
        public NoteText noteText = new NoteText();
    }
}
