// Stand-in for the ELO DocMaskZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class DocMaskZ
    {
        public long bset;

        public DocMaskZ() { }

        public DocMaskZ(long bset) { this.bset = bset; }
    }
}
