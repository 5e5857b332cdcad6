// Stand-in for the alosecurcom.AloSymmetric COM object. DorvoNo only creates and releases it
// before the licence check, so it has no members.
namespace alosecurcom
{
    public class AloSymmetric { }
}
