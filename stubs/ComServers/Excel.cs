// Stand-in for the spreadsheet program's interop API (Microsoft.Office.Interop.Excel; ProgId Excel.Application):
// opens a workbook file and reads its cells through ClosedXML.
using System;
using System.Linq;
using System.Runtime.InteropServices;
using ClosedXML.Excel;

namespace Microsoft.Office.Interop.Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public bool Visible { get; set; }
        public Workbooks Workbooks { get; } = new Workbooks();
        /// <summary>Ends the program; the stand-in runs none, so there is nothing to end.</summary>
        public void Quit() { }
    }

    public class Workbooks
    {
        public Workbook Open(string Filename) => new Workbook(new XLWorkbook(Filename));
    }

    public class Workbook
    {
        private XLWorkbook book;
        internal Workbook(XLWorkbook book) { this.book = book; }

        public object ActiveSheet
        {
            get
            {
                var ws = book.Worksheets.FirstOrDefault(w => w.TabActive) ?? book.Worksheets.First();
                return new Worksheet(ws);
            }
        }

        public void Close()
        {
            book?.Dispose();
            book = null;
        }
    }

    public class Worksheets
    {
    }

    public class Worksheet
    {
        private readonly IXLWorksheet sheet;
        internal Worksheet(IXLWorksheet sheet) { this.sheet = sheet; }

        // Rows and columns count from 1, as in the spreadsheet.
        public Range Cells => new Range(sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, false);

        public Range UsedRange
        {
            get
            {
                var used = sheet.RangeUsed();
                if (used == null) return new Range(sheet, 1, 1, 1, 1, false);
                return new Range(sheet, used.FirstRow().RowNumber(), used.FirstColumn().ColumnNumber(),
                                 used.LastRow().RowNumber(), used.LastColumn().ColumnNumber(), false);
            }
        }
    }

    public class Range
    {
        private readonly IXLWorksheet sheet;
        private readonly int row1, col1, row2, col2;
        private readonly bool rows;

        internal Range(IXLWorksheet sheet, int row1, int col1, int row2, int col2, bool rows)
        {
            this.sheet = sheet; this.row1 = row1; this.col1 = col1; this.row2 = row2; this.col2 = col2; this.rows = rows;
        }

        public Range Rows => new Range(sheet, row1, col1, row2, col2, true);

        // Cells of a range, or rows of its Rows collection.
        public int Count => rows ? row2 - row1 + 1 : (row2 - row1 + 1) * (col2 - col1 + 1);

        // Item(row, column) counts from the range's top left cell.
        public Range this[object RowIndex, object ColumnIndex]
        {
            get
            {
                int r = row1 + Convert.ToInt32(RowIndex) - 1, c = col1 + Convert.ToInt32(ColumnIndex) - 1;
                return new Range(sheet, r, c, r, c, false);
            }
        }

        // The top left cell's value: a number as Double, text as String, an empty cell as Nothing.
        public object Value
        {
            get
            {
                var v = sheet.Cell(row1, col1).Value;
                if (v.IsBlank) return null;
                if (v.IsNumber) return v.GetNumber();
                if (v.IsBoolean) return v.GetBoolean();
                if (v.IsDateTime) return v.GetDateTime();
                if (v.IsText) return v.GetText();
                return v.ToString();
            }
        }
    }
}
