// Stand-in for Outlook's item type enumeration (the stand-in makes mail items only).
namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType
    {
        olMailItem = 0
    }
}
