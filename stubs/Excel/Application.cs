// Stand-in for the COM class Excel.Application: opens .xlsx workbooks with EPPlus and reads the text of their cells.
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using OfficeOpenXml;

namespace Excel
{
    [ProgId("Excel.Application")]
    public class Application
    {
        public Workbooks Workbooks = new Workbooks();

        public void Quit()
        {
            Workbooks.Close();
        }
    }

    public class Workbooks
    {
        private readonly List<ExcelPackage> packages = new List<ExcelPackage>();

        public Workbook Open(string Filename)
        {
            // Excel raises an error for a missing file, but EPPlus gives an empty package instead,
            // so the failure shows only when a sheet is asked for; old .xls files, which Excel
            // opens, EPPlus cannot read.
            var package = new ExcelPackage(new FileInfo(Filename));
            packages.Add(package);
            return new Workbook(package.Workbook);
        }

        internal void Close()
        {
            foreach (var package in packages) package.Dispose();
            packages.Clear();
        }
    }

    public class Workbook
    {
        private readonly ExcelWorkbook workbook;

        internal Workbook(ExcelWorkbook workbook)
        {
            this.workbook = workbook;
        }

        public Worksheet Worksheets(string Index)
        {
            var sheet = workbook.Worksheets[Index];
            if (sheet == null) throw new COMException("Subscript out of range", unchecked((int)0x8002000B));
            return new Worksheet(sheet);
        }
    }

    public class Worksheet
    {
        private readonly ExcelWorksheet sheet;

        internal Worksheet(ExcelWorksheet sheet)
        {
            this.sheet = sheet;
        }

        public void Activate()
        {
            sheet.Select();
        }

        public Range Range(string Cell1)
        {
            return new Range(sheet.Cells[Cell1]);
        }
    }

    public class Range
    {
        private readonly ExcelRange cells;

        internal Range(ExcelRange cells)
        {
            this.cells = cells;
        }

        public string Text
        {
            get { return cells.Text; }
        }
    }
}
