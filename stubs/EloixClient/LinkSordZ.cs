// Stand-in for the ELO LinkSordZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class LinkSordZ
    {
        public long bset;

        public LinkSordZ() { }

        public LinkSordZ(long bset) { this.bset = bset; }
    }
}
