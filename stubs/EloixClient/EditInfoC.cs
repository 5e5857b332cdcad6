// Stand-in for the ELO EditInfoC constants (the selector values the callers name).
namespace EloixClient.IndexServer
{
    public class EditInfoC
    {
        public static readonly EditInfoZ mbSord = new EditInfoZ(1);
        public static readonly EditInfoZ mbDocument = new EditInfoZ(2);
        public static readonly EditInfoZ mbSordDoc = new EditInfoZ(4);
        public static readonly EditInfoZ mbSordDocAtt = new EditInfoZ(8);
    }
}
