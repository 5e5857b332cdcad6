// Stand-in for Outlook's attachment list of a mail item. Add takes a file that must exist.
using System.Collections.Generic;
using System.IO;

namespace Microsoft.Office.Interop.Outlook
{
    public class Attachments
    {
        internal readonly List<Attachment> Items = new List<Attachment>();

        public int Count => Items.Count;

        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            string path = System.Convert.ToString(Source);
            if (!File.Exists(path)) throw new FileNotFoundException("Anlage nicht gefunden", path);
            var a = new Attachment(path, DisplayName == null || System.Convert.ToString(DisplayName) == "" ? Path.GetFileName(path) : System.Convert.ToString(DisplayName));
            Items.Add(a);
            return a;
        }
    }
}
