// Stand-in for the CAPICOM.Utilities COM object. DorvoNo only creates and releases it before the
// licence check, so it has no members.
namespace CAPICOM
{
    public class Utilities { }
}
