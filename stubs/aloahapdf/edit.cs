// Stand-in for the aloahapdf editor component (ProgId aloahapdf.edit): text files to PDF and
// document signing, done through PDFsharp.
using System;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using PdfSharp.Pdf.Signatures;

namespace aloahapdf
{
    public class edit
    {
        // The component answers once it is loaded.
        public int info => 1;

        // Writes the text file as A4 pages of Courier lines, 90 characters to a line.
        public bool Ascii2PDF(string InputFile, string OutputFile)
        {
            try
            {
                var lines = File.ReadAllLines(InputFile, Encoding.Default)
                    .SelectMany(l => Enumerable.Range(0, Math.Max(1, (l.Length + 89) / 90)).Select(i => l.Substring(i * 90, Math.Min(90, l.Length - i * 90)))).ToList();
                var doc = new PdfDocument();
                for (int start = 0; start == 0 || start < lines.Count; start += 60)
                {
                    var page = doc.AddPage();
                    page.Width = XUnit.FromPoint(595);
                    page.Height = XUnit.FromPoint(842);
                    var font = new PdfDictionary(doc);
                    font.Elements.SetName("/Type", "/Font");
                    font.Elements.SetName("/Subtype", "/Type1");
                    font.Elements.SetName("/BaseFont", "/Courier");
                    font.Elements.SetName("/Encoding", "/WinAnsiEncoding");
                    var fonts = new PdfDictionary(doc);
                    fonts.Elements["/F1"] = font;
                    page.Resources.Elements["/Font"] = fonts;
                    var sb = new StringBuilder("BT /F1 10 Tf 12 TL 30 800 Td\n");
                    foreach (var l in lines.Skip(start).Take(60))
                        sb.Append('(').Append(l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                    page.Contents.AppendContent().CreateStream(Encoding.GetEncoding("ISO-8859-1").GetBytes(sb.Append("ET\n").ToString()));
                }
                doc.Save(OutputFile);
                return true;
            }
            catch { return false; }
        }

        // Signs Source into Target with the first certificate of the user's store that has a private
        // key. The box is in per cent of the first page, Top above Bottom; all 0 signs invisibly.
        public bool Sign_PDF_EML(string Source, string Target, int Page, int Flags, int Left, int Top, int Right, int Bottom,
            string Reason, string Location, string Contact, string Password)
        {
            try
            {
                X509Certificate2 cert;
                using (var store = new X509Store(StoreName.My, StoreLocation.CurrentUser))
                {
                    store.Open(OpenFlags.ReadOnly);
                    cert = store.Certificates.OfType<X509Certificate2>().FirstOrDefault(c => c.HasPrivateKey);
                }
                if (cert == null) return false;
                var doc = PdfReader.Open(Source, PdfDocumentOpenMode.Modify);
                double w = doc.Pages[0].Width.Point / 100, h = doc.Pages[0].Height.Point / 100;
                var options = new DigitalSignatureOptions { PageIndex = 0, Reason = Reason, Location = Location, ContactInfo = Contact,
                    Rectangle = new XRect(Left * w, (100 - Top) * h, (Right - Left) * w, (Top - Bottom) * h) };
                DigitalSignatureHandler.ForDocument(doc, new PdfSharpDefaultSigner(cert, PdfMessageDigestType.SHA256, null), options);
                doc.Save(Target);
                return true;
            }
            catch { return false; }
        }
    }
}
