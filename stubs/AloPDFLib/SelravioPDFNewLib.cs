// Stand-in for AloPDFLib's loader, which hands DorvoNo a ready PDF engine object.
namespace AloPDFLib.AloPDFLib
{
    public static class SelravioPDFNewLib
    {
        // A new engine with its blank start document.
        public static object Load_PDFCOM(string Key) => new QuickPDFAX0816.PDFLibrary();
    }
}
