// Stand-in for Infragistics.Shared.SubObjectBase (Infragistics assembly, not served): the base of the
// library's settings objects; Tag carries the program's own value.
namespace Infragistics.Shared
{
    public abstract class SubObjectBase
    {
        public object Tag { get; set; }
    }
}
