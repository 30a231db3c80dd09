// Stands in for MyXls (org.in2bits.MyXls) as DataFileProvider ExcelProvider uses it: a document with named
// worksheets whose cells are added by 1-based row and column, and its bytes as an .xls file. The
// file is written by NPOI's HSSF.
using System;
using System.IO;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace org.in2bits.MyXls
{
    public class XlsDocument
    {
        internal readonly HSSFWorkbook book = new HSSFWorkbook();
        public XlsDocument() { Workbook = new Workbook(this); }
        public Workbook Workbook { get; private set; }

        /// <summary>The document as the bytes of an .xls file.</summary>
        public Bytes Bytes
        {
            get
            {
                if (book.NumberOfSheets == 0) book.CreateSheet("Sheet1");
                using (var ms = new MemoryStream()) { book.Write(ms); return new Bytes(ms.ToArray()); }
            }
        }
    }

    public class Bytes
    {
        internal Bytes(byte[] data) { ByteArray = data; }
        public byte[] ByteArray { get; private set; }
    }

    public class Workbook
    {
        internal Workbook(XlsDocument doc) { Worksheets = new Worksheets(doc); }
        public Worksheets Worksheets { get; private set; }
    }

    public class Worksheets
    {
        private readonly XlsDocument doc;
        internal Worksheets(XlsDocument doc) { this.doc = doc; }
        public Worksheet Add(string name) { return new Worksheet(doc.book.CreateSheet(name)); }
    }

    public class Worksheet
    {
        internal Worksheet(ISheet sheet) { Cells = new Cells(sheet); }
        public Cells Cells { get; private set; }
    }

    public class Cells
    {
        private readonly ISheet sheet;
        internal Cells(ISheet sheet) { this.sheet = sheet; }

        /// <summary>Writes value at (row, column), both from 1: numbers as numbers, null as an empty cell, the rest as text.</summary>
        public ICell Add(int row, int column, object value)
        {
            IRow r = sheet.GetRow(row - 1) ?? sheet.CreateRow(row - 1);
            ICell c = r.GetCell(column - 1) ?? r.CreateCell(column - 1);
            if (value == null) c.SetBlank();
            else if (value is bool) c.SetCellValue((bool)value);
            else if (value is DateTime) c.SetCellValue(((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss"));
            else if (value is string || value is char || !(value is IConvertible)) c.SetCellValue(value.ToString());
            else c.SetCellValue(Convert.ToDouble(value));
            return c;
        }
    }
}
