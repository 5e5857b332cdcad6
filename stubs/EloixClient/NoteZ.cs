// Stand-in for the ELO NoteZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class NoteZ
    {
        public long bset;

        public NoteZ() { }

        public NoteZ(long bset) { this.bset = bset; }
    }
}
