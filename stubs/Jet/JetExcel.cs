// Jet's Excel 8.0 driver (Extended Properties 'Excel 8.0;HDR=Yes'): the workbook is read through NPOI into an SQLite
// database in memory, one table per sheet named as Jet names it ("Sheet1$"), the first row giving the column names
// (F1, F2... where blank) and every cell read as text (IMEX=1). Also the System.Data.OleDb names that DataFileProvider ExcelProvider
// opens such a connection with, since Mono's OleDb provider can't.
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;
using NPOI.SS.UserModel;

namespace Jet
{
    internal static class JetExcel
    {
        internal static SqliteConnection Load(string file)
        {
            var lite = new SqliteConnection("Data Source=:memory:;Version=3");
            lite.Open();
            IWorkbook book;
            using (var stream = File.OpenRead(file)) book = WorkbookFactory.Create(stream);
            for (int s = 0; s < book.NumberOfSheets; s++)
            {
                ISheet sheet = book.GetSheetAt(s);
                IRow head = sheet.GetRow(sheet.FirstRowNum);
                int width = head == null ? 0 : Math.Max((int)head.LastCellNum, 0);
                var names = new string[width];
                for (int c = 0; c < width; c++)
                {
                    ICell cell = head.GetCell(c);
                    string name = cell == null ? "" : cell.ToString().Trim();
                    names[c] = "[" + (name == "" ? "F" + (c + 1) : name) + "]";
                }
                Run(lite, "create table [" + sheet.SheetName + "$] (" + string.Join(",", names) + ")", null);
                for (int r = sheet.FirstRowNum + 1; width > 0 && r <= sheet.LastRowNum; r++)
                {
                    var values = new object[width];
                    IRow row = sheet.GetRow(r);
                    for (int c = 0; c < width; c++)
                    {
                        ICell cell = row == null ? null : row.GetCell(c);
                        values[c] = cell == null || cell.ToString() == "" ? (object)DBNull.Value : cell.ToString();
                    }
                    Run(lite, "insert into [" + sheet.SheetName + "$] values (@p" + string.Join(",@p", System.Linq.Enumerable.Range(0, width)) + ")", values);
                }
            }
            return lite;
        }

        private static void Run(SqliteConnection lite, string sql, object[] values)
        {
            using (var cmd = lite.CreateCommand())
            {
                cmd.CommandText = sql;
                for (int i = 0; values != null && i < values.Length; i++) cmd.Parameters.AddWithValue("@p" + i, values[i]);
                cmd.ExecuteNonQuery();
            }
        }
    }
}

namespace Jet.OleDb
{
    public static class OleDbSchemaGuid
    {
        public static readonly Guid Tables = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
    }

    public class OleDbConnection : JetConnection
    {
        public OleDbConnection(string connectionString) { ConnectionString = connectionString; }

        // The tables as OLE DB lists them: catalog, schema, name, type.
        public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions)
        {
            var table = new DataTable("Tables");
            foreach (string column in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE" }) table.Columns.Add(column);
            using (var cmd = Inner.CreateCommand())
            {
                cmd.CommandText = "select name from sqlite_master where type='table'";
                using (var reader = cmd.ExecuteReader())
                    while (reader.Read()) table.Rows.Add(null, null, reader.GetString(0), "TABLE");
            }
            return table;
        }
    }

    public class OleDbDataAdapter : JetDataAdapter
    {
        public OleDbDataAdapter(string selectCommandText, OleDbConnection connection)
        {
            SelectCommand = new JetCommand { Connection = connection, CommandText = selectCommandText };
        }
    }
}
