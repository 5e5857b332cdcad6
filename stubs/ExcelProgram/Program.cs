// Stand-in for the Excel program (excel.exe) that the screens start with a workbook file. Excel is
// a host program: the stand-in opens each workbook it is given through the Excel.Application
// stand-in (a file it cannot read ends with the reader's error) and shows no window.
using ExcelCom;

namespace ExcelProgram
{
    public static class Program
    {
        public static void Main(string[] args)
        {
            var excel = new ApplicationClass();
            foreach (var datei in args)
                excel.Workbooks.Open(datei);
        }
    }
}
