// Stand-in for List & Label's DOM ProjectList (see ProjectBase).
namespace combit.Reporting.Dom
{
    public class ProjectList : ProjectBase
    {
        public ProjectList(ListLabel listLabel) : base(listLabel) { }
    }
}
