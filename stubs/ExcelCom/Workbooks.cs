// Stand-in for Excel's workbook list: Open reads a workbook file (.xls, .xlsx, .xlsm).
namespace ExcelCom
{
    public class Workbooks
    {
        private readonly ApplicationClass application;

        internal Workbooks(ApplicationClass application) { this.application = application; }

        public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null, object Format = null, object Password = null)
        {
            var book = new Workbook(Filename);
            application.ActiveWorkbook = book;
            return book;
        }
    }
}
