// Stand-in for the ELO LockC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class LockC
    {
        public static readonly LockZ NO = new LockZ(1);
        public static readonly LockZ YES = new LockZ(2);
        public static readonly LockZ IF_FREE = new LockZ(4);
    }
}
