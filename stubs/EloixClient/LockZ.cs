// Stand-in for the ELO LockZ selector: which parts a call reads or writes (the local store
// always takes the whole entry).
namespace EloixClient.IndexServer
{
    public class LockZ
    {
        public long bset;

        public LockZ() { }

        public LockZ(long bset) { this.bset = bset; }
    }
}
