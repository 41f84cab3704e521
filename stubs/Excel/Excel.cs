// Stands in for Excel's automation object (ProgId "Excel.Application"): .xls workbooks read and written through NPOI.
using System;
using System.Collections;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace Excel
{
    /// <summary>Mono's CreateObject finds this class by its ProgId in a .dll beside the program.</summary>
    [ComVisible(true), ProgId("Excel.Application")]
    public class Application
    {
        public Workbooks Workbooks { get; } = new Workbooks();

        /// <summary>Workbooks live in memory until saved, so there is nothing left to release.</summary>
        public void Quit() { }
    }

    public class Workbooks
    {
        public Workbook Open(string Filename)
        {
            using (var fs = File.OpenRead(Filename))
                return new Workbook(new HSSFWorkbook(fs), Filename);
        }

        /// <summary>Template -4167 (xlWBATWorksheet): a workbook of one worksheet.</summary>
        public Workbook Add(object Template)
        {
            var wb = new HSSFWorkbook();
            wb.CreateSheet("Sheet1");
            return new Workbook(wb, null);
        }
    }

    public class Workbook
    {
        readonly IWorkbook wb;
        string path;

        internal Workbook(IWorkbook wb, string path) { this.wb = wb; this.path = path; }

        public Sheets Worksheets => new Sheets(wb);

        public Worksheet ActiveSheet => new Worksheet(wb.GetSheetAt(wb.ActiveSheetIndex));

        public void SaveAs(string Filename) { path = Filename; Save(); }

        public void Save()
        {
            using (var fs = File.Create(path))
                wb.Write(fs);
        }

        /// <summary>Unsaved changes are dropped with the workbook.</summary>
        public void Close(object SaveChanges) => wb.Close();
    }

    public class Sheets : IEnumerable
    {
        readonly IWorkbook wb;

        internal Sheets(IWorkbook wb) { this.wb = wb; }

        public Worksheet Item(string Name)
            => new Worksheet(wb.GetSheet(Name) ?? throw new ArgumentException("No worksheet named " + Name));

        /// <summary>The new sheet takes the first free name SheetN.</summary>
        public Worksheet Add()
        {
            int n = wb.NumberOfSheets + 1;
            while (wb.GetSheet("Sheet" + n) != null) n++;
            return new Worksheet(wb.CreateSheet("Sheet" + n));
        }

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < wb.NumberOfSheets; i++)
                yield return new Worksheet(wb.GetSheetAt(i));
        }
    }

    public class Worksheet
    {
        readonly ISheet sheet;

        internal Worksheet(ISheet sheet) { this.sheet = sheet; }

        public string Name
        {
            get => sheet.SheetName;
            set => sheet.Workbook.SetSheetName(sheet.Workbook.GetSheetIndex(sheet), value);
        }

        /// <summary>All the sheet's cells (65536 rows by 256 columns in an .xls file).</summary>
        public Range Cells => new Range(sheet, 1, 1, 65536, 256);

        /// <summary>From A1 to the last row and column holding a cell; A1 alone on an empty sheet.</summary>
        public Range UsedRange
        {
            get
            {
                int cols = 1;
                foreach (IRow r in sheet) cols = Math.Max(cols, (int)r.LastCellNum);
                return new Range(sheet, 1, 1, Math.Max(1, sheet.LastRowNum + 1), cols);
            }
        }
    }

    /// <summary>A block of cells; row and column numbers count from 1, as in Excel.</summary>
    public class Range
    {
        readonly ISheet sheet;
        readonly int row, col, rows, cols;

        internal Range(ISheet sheet, int row, int col, int rows, int cols)
        {
            this.sheet = sheet; this.row = row; this.col = col; this.rows = rows; this.cols = cols;
        }

        public int Count => rows * cols;
        public Range Rows => new Range(sheet, row, col, rows, 1);
        public Range Columns => new Range(sheet, row, col, 1, cols);
        public Range Cells => this;

        /// <summary>Cells(r, c) is the cell at r, c inside this range; setting it sets that cell's Value.</summary>
        public object this[object RowIndex, object ColumnIndex]
        {
            get => new Range(sheet, row + Convert.ToInt32(RowIndex) - 1, col + Convert.ToInt32(ColumnIndex) - 1, 1, 1);
            set => ((Range)this[RowIndex, ColumnIndex]).Value = value;
        }

        ICell Cell(bool create)
        {
            IRow r = sheet.GetRow(row - 1) ?? (create ? sheet.CreateRow(row - 1) : null);
            ICell c = r?.GetCell(col - 1);
            if (c == null && create)
            {
                c = r.CreateCell(col - 1);
                if (sheet.GetColumnStyle(col - 1) != null) c.CellStyle = sheet.GetColumnStyle(col - 1);
            }
            return c;
        }

        /// <summary>Numbers come back as Double; a leading apostrophe only marks a text and is not stored.</summary>
        public object Value
        {
            get
            {
                ICell c = Cell(false);
                CellType t = c == null ? CellType.Blank : c.CellType == CellType.Formula ? c.CachedFormulaResultType : c.CellType;
                switch (t)
                {
                    case CellType.Numeric: return c.NumericCellValue;
                    case CellType.String: return c.StringCellValue;
                    case CellType.Boolean: return c.BooleanCellValue;
                    default: return null;
                }
            }
            set
            {
                ICell c = Cell(true);
                if (value == null) c.SetBlank();
                else if (value is string s) c.SetCellValue(s.StartsWith("'") ? s.Substring(1) : s);
                else if (value is bool b) c.SetCellValue(b);
                else c.SetCellValue(Convert.ToDouble(value, CultureInfo.InvariantCulture));
            }
        }

        /// <summary>The cell's value as the sheet shows it.</summary>
        public string Text => Cell(false) == null ? "" : new DataFormatter(CultureInfo.CurrentCulture).FormatCellValue(Cell(false));

        /// <summary>Removes the range's rows; the add-in clears only a whole sheet's Cells.</summary>
        public void Clear()
        {
            for (int i = Math.Min(sheet.LastRowNum, row + rows - 2); i >= row - 1; i--)
                if (sheet.GetRow(i) != null) sheet.RemoveRow(sheet.GetRow(i));
        }

        /// <summary>xlLeft (-4131) left-aligns the range's columns, the cells in them and those written later.</summary>
        public int HorizontalAlignment
        {
            set
            {
                ICellStyle style = sheet.Workbook.CreateCellStyle();
                style.Alignment = value == -4131 ? NPOI.SS.UserModel.HorizontalAlignment.Left : NPOI.SS.UserModel.HorizontalAlignment.General;
                for (int c = col - 1; c < col - 1 + cols; c++) sheet.SetDefaultColumnStyle(c, style);
                foreach (IRow r in sheet)
                    foreach (ICell c in r)
                        if (c.ColumnIndex >= col - 1 && c.ColumnIndex < col - 1 + cols) c.CellStyle = style;
            }
        }
    }
}
