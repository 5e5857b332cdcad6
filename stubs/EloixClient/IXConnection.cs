// Stand-in for the ELO index server connection: hands out the service port and moves document
// files in and out of the local store.
using System;
using System.IO;

namespace EloixClient.IndexServer
{
    public class IXConnection
    {
        internal IXConnection(IXServicePortIFAuth ix) { Ix = ix; }

        public IXServicePortIFAuth Ix { get; private set; }

        // Copies the file to the upload address that checkinDocBegin gave; the result names it.
        public string Upload(string url, string file)
        {
            File.Copy(file, url, true);
            return url;
        }

        public void Download(string url, string file) { File.Copy(url, file, true); }

        public string GetFileExt(string file) => Path.GetExtension(file ?? "").TrimStart('.');

        public string DateToIso(DateTime date) => date.ToString("yyyyMMddHHmmss");

        public DateTime IsoToDate(string iso) =>
            DateTime.ParseExact(iso.PadRight(14, '0').Substring(0, 14), "yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture);

        public void Logout() { Ix = null; }
    }
}
