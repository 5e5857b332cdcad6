// Stand-in for the PDFCreatorPilot engine (ProgId PDFCreatorPilot.PDFDocument4). Its licence
// check always refuses, so DorvoNo takes its own second RTF renderer instead.
namespace PDFCreatorPilot
{
    public class PDFDocument4
    {
        // Any code other than 0 (no error): no licence is accepted.
        public int SetLicenseData(string Name, string Key) => 1;
    }
}
