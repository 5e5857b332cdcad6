// Stand-in for the ELO NoteC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class NoteC
    {
        public static readonly NoteZ mbAll = new NoteZ(1);
    }
}
