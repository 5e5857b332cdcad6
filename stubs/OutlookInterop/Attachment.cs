// Stand-in for an Outlook attachment: the file and the name it is shown under.
namespace Microsoft.Office.Interop.Outlook
{
    public class Attachment
    {
        internal Attachment(string pathName, string displayName)
        {
            PathName = pathName;
            DisplayName = displayName;
        }

        public string PathName { get; }
        public string DisplayName { get; }
    }
}
