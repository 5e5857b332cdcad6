// Stand-in for the Excel application (ProgId Excel.Application), found by CreateObject. Excel is
// a host program: the stand-in opens workbooks for reading their cells; it shows no window and
// runs no macros (Run does nothing).
using System.Runtime.InteropServices;

namespace ExcelCom
{
    [ProgId("Excel.Application")]
    public class ApplicationClass
    {
        public ApplicationClass() { Workbooks = new Workbooks(this); }

        public bool Visible { get; set; }
        public bool DisplayAlerts { get; set; } = true;
        public int HWnd => 0;
        public ApplicationClass Application => this;
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook { get; internal set; }

        public object Run(string Macro, object Arg1 = null, object Arg2 = null, object Arg3 = null, object Arg4 = null) => null;

        public void Quit() { ActiveWorkbook = null; }
    }
}
