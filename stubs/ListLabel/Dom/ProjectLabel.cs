// Stand-in for List & Label's DOM ProjectLabel (see ProjectBase).
namespace combit.Reporting.Dom
{
    public class ProjectLabel : ProjectBase
    {
        public ProjectLabel(ListLabel listLabel) : base(listLabel) { }
    }
}
