// Stand-in for the ELO SordZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class SordZ
    {
        public long bset;

        public SordZ() { }

        public SordZ(long bset) { this.bset = bset; }
    }
}
