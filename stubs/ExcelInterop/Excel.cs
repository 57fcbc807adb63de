// Stand-in for Microsoft.Office.Interop.Excel (the COM interop assembly of Microsoft Excel, which
// needs Excel itself and is not served by any registry). It keeps the namespace and the members
// the program calls: a new Application, Workbooks.Add(), Sheets(1) as a Worksheet, Cells(row,
// column) = value, SaveAs(path), Close() and Quit(). The workbook is kept in ClosedXML 0.95.4
// (MIT), and SaveAs writes a real .xlsx file.
using System.Runtime.CompilerServices;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();

        public void Quit() { }
    }

    public class Workbooks
    {
        // Like Excel, a new workbook starts with one empty sheet.
        public Workbook Add() => new Workbook();
    }

    public class Workbook
    {
        private readonly XLWorkbook book = new XLWorkbook();

        internal Workbook()
        {
            book.Worksheets.Add("Sheet1");
            Sheets = new Sheets(book);
        }

        public Sheets Sheets { get; }

        public void SaveAs(object Filename) => book.SaveAs((string)Filename);

        public void Close(object SaveChanges = null)
        {
            book.Dispose();
        }
    }

    public class Sheets
    {
        private readonly XLWorkbook book;

        internal Sheets(XLWorkbook book) { this.book = book; }

        // Sheets are numbered from 1, as in Excel.
        [IndexerName("Item")]
        public object this[object Index] => new Worksheet(book.Worksheet(System.Convert.ToInt32(Index)));
    }

    public class Worksheet
    {
        internal Worksheet(IXLWorksheet sheet) { Cells = new Range(sheet); }

        public Range Cells { get; }
    }

    public class Range
    {
        private readonly IXLWorksheet sheet;

        internal Range(IXLWorksheet sheet) { this.sheet = sheet; }

        // Rows and columns are numbered from 1, as in Excel.
        [IndexerName("Item")]
        public object this[object RowIndex, object ColumnIndex]
        {
            set => sheet.Cell(System.Convert.ToInt32(RowIndex), System.Convert.ToInt32(ColumnIndex)).Value = value;
        }
    }
}
