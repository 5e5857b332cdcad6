// Stand-in for the ELO NoteText: the text of a note.
namespace EloixClient.IndexServer
{
    public class NoteText
    {
        public string text = "";
    }
}
