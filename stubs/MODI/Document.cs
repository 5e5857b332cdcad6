// Stand-in for the MODI OCR document (ProgId MODI.Document). An OCR engine is not rebuilt: the
// image is opened and its recognised text stays empty.
using System.Collections.Generic;

namespace MODI
{
    public class Document
    {
        readonly List<Image> images = new List<Image>();

        public void Create(string FileName)
        {
            using (var img = System.Drawing.Image.FromFile(FileName)) images.Add(new Image());
        }

        public void OCR() { }

        public Image Images(int Index) => images[Index];

        public void Close() => images.Clear();
    }
}
