// Stand-in for the SelravioLic licence component (ProgId SelravioLic.Licensing). It holds no
// licence and takes none: every count is 0, so DorvoNo stays an evaluation version.
using System;
using System.IO;

namespace SelravioLic
{
    public class Licensing
    {
        // The component answers once it is loaded.
        public int info => 1;

        public bool AnaCalled { get; set; }

        public string LicenseFolder { get; set; } = "";

        // Per-user folder the licence files would go to.
        public string WriteableAppFolder => Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Selravio") + Path.DirectorySeparatorChar;

        // Keys are refused.
        public void save_key(string Key) { }

        public int HighestLicenseCount => 0;
    }
}
