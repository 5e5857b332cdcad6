// Stand-in for the Outlook application (ProgId Outlook.Application). Outlook is a host program:
// the stand-in makes mail items that keep what the caller fills in.
using System.Runtime.InteropServices;

namespace Microsoft.Office.Interop.Outlook
{
    [ProgId("Outlook.Application")]
    public class Application : _Application
    {
        public object CreateItem(OlItemType ItemType) => new MailItem();
    }
}
