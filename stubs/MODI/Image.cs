// Stand-in for a MODI image: one page of an opened document.
namespace MODI
{
    public class Image
    {
        public Layout Layout { get; } = new Layout();
    }
}
