// Stand-in for Outlook's application interface.
namespace Microsoft.Office.Interop.Outlook
{
    public interface _Application
    {
        object CreateItem(OlItemType ItemType);
    }
}
