// Stand-in for the QuickPDF ActiveX engine (ProgId QuickPDFAX0816.PDFLibrary), which DorvoNo
// drives late-bound. It keeps documents in memory and does the PDF work through PDFsharp: load,
// save, page count, page text, extract, merge, insert and delete pages, information entries and
// a fitted text box. Page rendering is a plain stand-in: it gives a blank page of the right size.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Content;
using PdfSharp.Pdf.Content.Objects;
using PdfSharp.Pdf.IO;

namespace QuickPDFAX0816
{
    public class PDFLibrary
    {
        class Doc { public PdfDocument Pdf; public string Password = ""; public int Page = 1; }

        readonly Dictionary<int, Doc> docs = new Dictionary<int, Doc>();
        int selected, lastId;
        double unit = 1; // points per measurement unit
        static readonly Encoding Latin1 = Encoding.GetEncoding("ISO-8859-1");
        static readonly string[] InfoKeys = { null, "/Author", "/Title", "/Subject", "/Keywords", "/Creator", "/Producer" };

        public PDFLibrary() { NewDocument(); }

        Doc D => docs[selected];
        PdfPage P => D.Pdf.Pages[D.Page - 1];

        int Add(PdfDocument pdf, string password = "")
        {
            docs[++lastId] = new Doc { Pdf = pdf, Password = password ?? "" };
            selected = lastId;
            return lastId;
        }

        static byte[] Bytes(Doc d)
        {
            var ms = new MemoryStream();
            d.Pdf.Save(ms, false);
            var b = ms.ToArray();
            d.Pdf = PdfReader.Open(new MemoryStream(b), d.Password, PdfDocumentOpenMode.Modify);
            return b;
        }

        static PdfDocument ImportCopy(Doc d) => PdfReader.Open(new MemoryStream(Bytes(d)), d.Password, PdfDocumentOpenMode.Import);

        // ----- documents -----
        public int NewDocument()
        {
            var pdf = new PdfDocument();
            pdf.AddPage();
            return Add(pdf);
        }

        public int LoadFromFile(string FileName, string Password)
        {
            try { return LoadFromVariant(File.ReadAllBytes(FileName), Password); }
            catch { return 0; }
        }

        public int LoadFromVariant(object Data, string Password)
        {
            try
            {
                var pdf = PdfReader.Open(new MemoryStream((byte[])Data), Password ?? "", PdfDocumentOpenMode.Modify);
                Add(pdf, Password);
                return 1;
            }
            catch { return 0; }
        }

        public int SaveToFile(string FileName)
        {
            try { File.WriteAllBytes(FileName, Bytes(D)); return 1; }
            catch { return 0; }
        }

        public object SaveToVariant() => Bytes(D);

        public int SelectedDocument() => selected;
        public int DocumentCount() => docs.Count;
        public int SelectDocument(int DocumentID)
        {
            if (!docs.ContainsKey(DocumentID)) return 0;
            selected = DocumentID;
            return 1;
        }

        public int RemoveDocument(int DocumentID)
        {
            if (!docs.Remove(DocumentID)) return 0;
            if (docs.Count == 0) NewDocument();
            else if (selected == DocumentID) selected = docs.Keys.Max();
            return 1;
        }

        // Appends the pages of the other document to the selected one.
        public int MergeDocument(int DocumentID)
        {
            if (DocumentID == selected || !docs.ContainsKey(DocumentID)) return 0;
            var src = ImportCopy(docs[DocumentID]);
            foreach (var p in src.Pages) D.Pdf.AddPage(p);
            return 1;
        }

        // A new document with Count pages from StartPage; it is selected and its ID returned.
        public int ExtractPages(int StartPage, int PageCount)
        {
            if (StartPage < 1 || PageCount < 1 || StartPage + PageCount - 1 > D.Pdf.PageCount) return 0;
            var src = ImportCopy(D);
            var nd = new PdfDocument();
            for (int i = StartPage; i < StartPage + PageCount; i++) nd.AddPage(src.Pages[i - 1]);
            return Add(nd);
        }

        // Writes the pages of RangeList ("1-3,5") of a file into another file.
        public int ExtractFilePages(string InputFileName, string Password, string OutputFileName, string RangeList)
        {
            try
            {
                var src = PdfReader.Open(InputFileName, Password ?? "", PdfDocumentOpenMode.Import);
                var nd = new PdfDocument();
                foreach (var part in RangeList.Split(',', ';'))
                {
                    var r = part.Split('-');
                    int a = int.Parse(r[0]), b = r.Length > 1 ? int.Parse(r[1]) : a;
                    for (int i = a; i <= b; i++) nd.AddPage(src.Pages[i - 1]);
                }
                nd.Save(OutputFileName);
                return 1;
            }
            catch { return 0; }
        }

        // ----- pages -----
        public int PageCount() => D.Pdf.PageCount;
        public int SelectedPage() => D.Page;
        public int CurrentPage() => D.Page;
        public int SelectPage(int PageNumber)
        {
            if (PageNumber < 1 || PageNumber > D.Pdf.PageCount) return 0;
            D.Page = PageNumber;
            return 1;
        }

        public int NewPage()
        {
            D.Pdf.AddPage();
            D.Page = D.Pdf.PageCount;
            return D.Page;
        }

        public int InsertPages(int StartPage, int PageCount)
        {
            for (int i = 0; i < PageCount; i++) D.Pdf.InsertPage(StartPage - 1);
            return D.Pdf.PageCount;
        }

        // Returns the pages left; 0 when the range is wrong or would leave no page.
        public int DeletePages(int StartPage, int PageCount)
        {
            if (StartPage < 1 || PageCount < 1 || StartPage + PageCount - 1 > D.Pdf.PageCount || PageCount >= D.Pdf.PageCount) return 0;
            for (int i = 0; i < PageCount; i++) D.Pdf.Pages.RemoveAt(StartPage - 1);
            D.Page = Math.Min(D.Page, D.Pdf.PageCount);
            return D.Pdf.PageCount;
        }

        // Moves the selected page so that it becomes page NewPosition.
        public int MovePage(int NewPosition)
        {
            if (NewPosition < 1 || NewPosition > D.Pdf.PageCount) return 0;
            D.Pdf.Pages.MovePage(D.Page - 1, NewPosition - 1);
            D.Page = NewPosition;
            return 1;
        }

        public double PageWidth() => P.Width.Point / unit;
        public double PageHeight() => P.Height.Point / unit;
        public int PageRotation() => P.Rotate;
        public int SetPageDimensions(double NewPageWidth, double NewPageHeight)
        {
            P.Width = PdfSharp.Drawing.XUnit.FromPoint(NewPageWidth * unit);
            P.Height = PdfSharp.Drawing.XUnit.FromPoint(NewPageHeight * unit);
            return 1;
        }

        // Box 1 media, 2 crop, 3 bleed, 4 trim, 5 art; dimension 0 left, 1 top, 2 width, 3 height, 4 right, 5 bottom.
        public double GetPageBox(int BoxType, int Dimension)
        {
            // Read without creating: a missing crop box is the media box, the others the crop box.
            PdfRectangle Box(string key) => P.Elements.ContainsKey(key) ? P.Elements.GetRectangle(key) : null;
            var crop = Box("/CropBox") ?? P.MediaBox;
            var b = BoxType == 1 ? P.MediaBox : BoxType == 2 ? crop : BoxType >= 3 && BoxType <= 5 ? Box(new[] { "/BleedBox", "/TrimBox", "/ArtBox" }[BoxType - 3]) ?? crop : crop;
            double[] v = { b.X1, b.Y2, b.Width, b.Height, b.X2, b.Y1 };
            return Dimension >= 0 && Dimension < v.Length ? v[Dimension] / unit : 0;
        }

        // Text of the selected page, one line per text line of its content.
        public string GetPageText(int ExtractOptions)
        {
            var sb = new StringBuilder();
            Collect(ContentReader.ReadContent(P), sb);
            return sb.ToString();
        }

        static void Collect(CSequence seq, StringBuilder sb)
        {
            foreach (var o in seq)
            {
                if (o is CSequence s) Collect(s, sb);
                if (!(o is COperator op)) continue;
                var name = op.OpCode.Name;
                foreach (var x in op.Operands)
                {
                    if (x is CString str && (name == "Tj" || name == "'" || name == "\"")) sb.Append(str.Value);
                    if (x is CArray arr && name == "TJ") foreach (var y in arr) if (y is CString s2) sb.Append(s2.Value);
                }
                bool down = (name == "Td" || name == "TD") && op.Operands.Count == 2 && op.Operands[1] is CNumber n
                    && (n is CInteger i ? i.Value != 0 : n is CReal r && r.Value != 0);
                if (down || name == "'" || name == "\"" || name == "T*" || name == "ET") sb.AppendLine();
            }
        }

        // Draws Text in Helvetica, as large as fits, centred in the box (Top is measured from the bottom).
        public int FitTextBox(double Left, double Top, double Width, double Height, string Text, int Options)
        {
            // This stub always draws in Helvetica and ignores Options, whereas QuickPDF draws with
            // the font selected in the library.
            double l = Left * unit, t = Top * unit, w = Width * unit, h = Height * unit;
            double size = Math.Min(h, w / (0.55 * Math.Max(1, Text.Length)));
            double x = l + (w - 0.55 * size * Text.Length) / 2, y = t - h / 2 - size / 3;
            var fonts = P.Resources.Elements.GetDictionary("/Font");
            if (fonts == null) { fonts = new PdfDictionary(D.Pdf); P.Resources.Elements["/Font"] = fonts; }
            var font = new PdfDictionary(D.Pdf);
            font.Elements.SetName("/Type", "/Font");
            font.Elements.SetName("/Subtype", "/Type1");
            font.Elements.SetName("/BaseFont", "/Helvetica");
            font.Elements.SetName("/Encoding", "/WinAnsiEncoding");
            fonts.Elements["/FTB"] = font;
            var text = Text.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)");
            P.Contents.PrependContent().CreateStream(Latin1.GetBytes("q\n"));
            P.Contents.AppendContent().CreateStream(Latin1.GetBytes(string.Format(System.Globalization.CultureInfo.InvariantCulture,
                "Q\nq BT /FTB {0:0.##} Tf {1:0.##} {2:0.##} Td ({3}) Tj ET Q\n", size, x, y, text)));
            return 1;
        }

        public int AddLinkToWeb(double Left, double Top, double Width, double Height, string Link, int Options)
        {
            double l = Left * unit, t = Top * unit;
            P.AddWebLink(new PdfRectangle(new PdfSharp.Drawing.XPoint(l, t - Height * unit), new PdfSharp.Drawing.XPoint(l + Width * unit, t)), Link);
            return 1;
        }

        // ----- document entries -----
        public string GetInformation(int Key)
        {
            if (Key == 0) return (D.Pdf.Version / 10) + "." + (D.Pdf.Version % 10);
            return Key > 0 && Key < InfoKeys.Length ? D.Pdf.Info.Elements.GetString(InfoKeys[Key]) : "";
        }

        public int SetInformation(int Key, string NewValue)
        {
            if (Key < 1 || Key >= InfoKeys.Length) return 0;
            D.Pdf.Info.Elements.SetString(InfoKeys[Key], NewValue ?? "");
            return 1;
        }

        public string GetCatalogInformation(string Key) => D.Pdf.Internals.Catalog.Elements.GetString("/" + Key);

        public int SetCatalogInformation(string Key, string NewValue)
        {
            D.Pdf.Internals.Catalog.Elements.SetString("/" + Key, NewValue ?? "");
            return 1;
        }

        public int EncryptionStatus() => D.Pdf.SecuritySettings.IsEncrypted ? 1 : 0;

        public int RemoveUsageRights()
        {
            D.Pdf.Internals.Catalog.Elements.Remove("/Perms");
            return 1;
        }

        public int SetPageMode(int NewPageMode)
        {
            string[] modes = { "/UseNone", "/UseThumbs", "/UseOutlines", "/FullScreen" };
            if (NewPageMode < 0 || NewPageMode >= modes.Length) return 0;
            D.Pdf.Internals.Catalog.Elements.SetName("/PageMode", modes[NewPageMode]);
            return 1;
        }

        public int CompressContent() { D.Pdf.Options.CompressContentStreams = true; return 1; }
        public int CompressPage() => CompressContent();

        // ----- settings -----
        // 0 points, 1 millimetres, 2 inches.
        public int SetMeasurementUnits(int MeasurementUnits)
        {
            unit = MeasurementUnits == 1 ? 72 / 25.4 : MeasurementUnits == 2 ? 72 : 1;
            return 1;
        }

        // Documents are kept in memory; the engine needs no temporary files.
        public int SetTempPath(string NewTempPath) => 1;
        public int SetTempFile(string FileName) => 1;

        // ----- rendering (plain stand-in: a blank page of the page's size) -----
        Bitmap Blank(double DPI, int Page)
        {
            var p = D.Pdf.Pages[Page - 1];
            var bmp = new Bitmap(Math.Max(1, (int)(p.Width.Point * DPI / 72)), Math.Max(1, (int)(p.Height.Point * DPI / 72)));
            using (var g = Graphics.FromImage(bmp)) g.Clear(Color.White);
            return bmp;
        }

        // The one renderer takes every renderer choice and option.
        public int SelectRenderer(int RendererID) => 1;
        public int SetGDIPlusOptions(int OptionID, int NewValue) => 1;

        public int RenderPageToFile(double DPI, int Page, int Options, string FileName)
        {
            try
            {
                var fmt = Options == 0 ? ImageFormat.Bmp : Options == 1 ? ImageFormat.Jpeg : Options == 6 ? ImageFormat.Gif : Options == 7 ? ImageFormat.Tiff : ImageFormat.Png;
                using (var bmp = Blank(DPI, Page)) bmp.Save(FileName, fmt);
                return 1;
            }
            catch { return 0; }
        }

        public int RenderPageToDC(double DPI, int Page, IntPtr DC)
        {
            try
            {
                // The Graphics over the caller's DC is not disposed: the caller releases the DC.
                using (var bmp = Blank(DPI, Page)) Graphics.FromHdc(DC).DrawImageUnscaled(bmp, 0, 0);
                return 1;
            }
            catch { return 0; }
        }
    }
}
