// Stand-in for the ELO KeywordZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class KeywordZ
    {
        public long bset;

        public KeywordZ() { }

        public KeywordZ(long bset) { this.bset = bset; }
    }
}
