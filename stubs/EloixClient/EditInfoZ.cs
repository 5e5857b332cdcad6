// Stand-in for the ELO EditInfoZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class EditInfoZ
    {
        public long bset;

        public EditInfoZ() { }

        public EditInfoZ(long bset) { this.bset = bset; }

        public EditInfoZ(long bset, SordZ sordZ) { this.bset = bset; }
    }
}
