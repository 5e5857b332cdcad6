// Stand-in for a MODI layout: the recognised text of an image (empty without an OCR engine).
namespace MODI
{
    public class Layout
    {
        public string Text { get; } = "";
    }
}
