/*
 * Reads .xls worksheets into DataTables or a DataSet through an OLE DB connection, and writes
 * DataTables back to .xls files with MyXls. GetExcelSchema lists each sheet that has columns,
 * along with its column names. The index-based and whole-file readers use that list to pick sheet
 * names, query each sheet with "select * from [name]", then strip rows whose every cell is DBNull.
 * The writers delete any existing file, build the workbook in memory with column names in row 1
 * and data from row 2, and write the bytes out. The DataSet overloads collect per-sheet failures
 * as "name:message" strings instead of throwing.
 */
using System;
using System.IO;
using System.Data;
using Jet.OleDb;
using System.Collections;
using System.Collections.Generic;
using org.in2bits.MyXls;

namespace DataFileProvider
{
	/// <summary>
	/// Excel文档处理类
	/// </summary>
	public class ExcelProvider
	{
		#region 添加于2011-3-9
		/// <summary>
		/// 读取Excel文档
		/// </summary>
		/// <param name="filePath">文档路径</param>
		/// <param name="sheetName">工作薄名称</param>
		/// <param name="table">返回读取的数据表</param>
		public static void GetExcelData(string filePath, string sheetName, out DataTable table)
		{
			table = null;
			// The extension check ignores case: "a.xls" and "A.XLS" pass, while ".xlsx" returns
			// with table left null.
			if(Path.GetExtension(filePath).ToUpper() != ".XLS")return;//不是Excel文档
			// A ']' would close the bracketed identifier in the select below early, so such names
			// are rejected; a null name is not caught here.
			if(sheetName != null && sheetName.IndexOf(']') >= 0)return;//工作薄名称不能包含']'
			// HDR=Yes takes the first sheet row as column names; IMEX=1 reads mixed-type columns
			// as text.
			string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + filePath + ";Extended Properties='Excel 8.0;HDR=Yes;IMEX=1;'";
			OleDbConnection conn = new OleDbConnection(connString);
			OleDbDataAdapter myCommand = new OleDbDataAdapter("", conn);
			table = new DataTable();
			myCommand.SelectCommand.CommandText = "select * from [" + sheetName + "] ";
			myCommand.Fill(table);
			//删除数据表中的空行
			DeleteNullRow(table);
		}
		
		/// <summary>
		/// 读取Excel文档
		/// </summary>
		/// <param name="filePath">文档路径</param>
		/// <param name="tableIndex">工作薄编号，从0开始</param>
		/// <param name="table">返回读取的数据表</param>
		public static void GetExcelData(string filePath, int tableIndex, out DataTable table)
		{
			table = null;
			if(Path.GetExtension(filePath).ToUpper() != ".XLS")return;//不是Excel文档
			// The index counts entries in the schema list, which only holds sheets whose probe
			// produced columns, not every sheet in the file.
			ArrayList schema = ExcelProvider.GetExcelSchema(filePath);//读取Excel文档模式
			if (schema == null || schema.Count == 0)return;//读取Excel文档模式失败
			// Valid indices are 0 to Count-1: with 3 listed sheets, index 3 leaves table null.
			if(tableIndex<0 || schema.Count<=tableIndex)return;
			object[] tabInfo = schema[tableIndex] as object[];
			if(tabInfo==null)return;
			// Element 0 of a schema entry is the sheet name; element 1 is its string[] of column
			// names.
			string sheetName = tabInfo[0] as string;
			if(sheetName == null || sheetName == "" || sheetName.Trim() =="" )return;
			string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + filePath + ";Extended Properties='Excel 8.0;HDR=Yes;IMEX=1;'";
			OleDbConnection conn = new OleDbConnection(connString);
			OleDbDataAdapter myCommand = new OleDbDataAdapter("", conn);
			table = new DataTable();
			myCommand.SelectCommand.CommandText = "select * from [" + sheetName + "] ";
			myCommand.Fill(table);
			//删除数据表中的空行
			DeleteNullRow(table);
		}

		/// <summary>
		/// 读取Excel文档
		/// </summary>
		/// <param name="filePath">文档路径</param>
		/// <param name="ds">返回的数据集</param>
		/// <param name="errInfo">返回错误信息</param>
		public static void GetExcelData(string filePath, out DataSet ds, out ArrayList errInfo)
		{
			ds = null;
			errInfo = null;
			// Both outs stay null here and on an empty schema, so callers must treat null apart
			// from an empty errInfo.
			if(Path.GetExtension(filePath).ToUpper() != ".XLS")return;//不是Excel文档
			ArrayList schema = ExcelProvider.GetExcelSchema(filePath);//读取Excel文档模式
			if(schema == null || schema.Count == 0)return;//读取Excel文档模式失败
			string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + filePath + ";Extended Properties='Excel 8.0;HDR=Yes;IMEX=1;'";
			OleDbConnection conn = new OleDbConnection(connString);
			OleDbDataAdapter myCommand = new OleDbDataAdapter("", conn);
			ds = new DataSet();
			errInfo = new ArrayList();
			// One adapter serves every sheet; only its CommandText changes per pass.
			foreach(object[] tabInfo in schema)
			{
				if(tabInfo == null)continue;
				string tableName = tabInfo[0] as string;
				if(tableName == null || tableName == "" || tableName.Trim() =="" )continue;
				myCommand.SelectCommand.CommandText = "select * from [" + tableName + "] ";
				try
				{
					// The table is named after the sheet so the following lookup by that name
					// finds it.
					myCommand.Fill(ds, tableName);
					//删除数据表中的空行
					DeleteNullRow(ds.Tables[tableName]);
				}
				catch(Exception ex)
				{
					// A failing sheet is recorded and the loop goes on, so ds can hold fewer
					// tables than the schema lists.
					errInfo.Add(tableName + ":" + ex.Message);
				}
			}
		}
		
		/// <summary>
		/// 删除数据表中的空行
		/// </summary>
		private static void DeleteNullRow(DataTable tab)
		{
			// Rows.Count is read on each pass because RemoveAt shrinks the collection.
			for(int i=0;i<tab.Rows.Count;i++)
			{
				DataRow dr = tab.Rows[i];
				bool isBlankRow = true;
				for(int j=0;j<tab.Columns.Count;j++)
				{
					// Any non-DBNull value, even an empty string, keeps the row.
					if(!dr[j].Equals(System.DBNull.Value))isBlankRow = false;
				}
				if(isBlankRow)
				{
					tab.Rows.RemoveAt(i);
					// Stepping back rechecks the row that shifted into slot i. Rows [A, blank,
					// blank, B]: i=1 is removed, i returns to 0, and the next pass at i=1 catches
					// the second blank.
					i--;
				}
			}
			// Marks the remaining rows as Unchanged, so the table reports no pending edits.
			tab.AcceptChanges();
		}
		
		/// <summary>
		/// 获取Excel工作薄的架构
		/// </summary>
		/// <param name="filePath">Excel文件路径</param>
		/// <returns>返回工作薄名称（表名称）与列名称数组组成的ArrayList</returns>
		public static ArrayList GetExcelSchema(string filePath)
		{
			ArrayList list = new ArrayList();
			string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=\"Excel 8.0\";Data Source=" + filePath;
			OleDbConnection conn = new OleDbConnection(connString);
			// The connection is open only long enough to fetch the table list.
			conn.Open();
			System.Data.DataTable schemaTable = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, null);
			conn.Close();
			OleDbDataAdapter myCommand = new OleDbDataAdapter("", conn);
			foreach(DataRow dr in schemaTable.Rows)
			{
				// Column 2 of the OLE DB tables rowset is TABLE_NAME.
				string tableName = dr[2].ToString().Trim();
				// "where 1=0" matches no rows, so Fill builds only the column set.
				myCommand.SelectCommand.CommandText = "select * from [" + tableName + "] where 1=0";
				DataTable tab2 = new DataTable();
				myCommand.Fill(tab2);
				// Sheets without columns get no entry, which shifts the indices used by the int
				// overload.
				if (tab2.Columns.Count == 0) continue;
				ArrayList columnNames = new ArrayList(tab2.Columns.Count);
				foreach (System.Data.DataColumn col in tab2.Columns)
				{
					columnNames.Add(col.ColumnName.Trim());
				}
				list.Add(new object[] { tableName, columnNames.ToArray(typeof(string)) });
			}
			return list;
		}

		/// <summary>
		/// 判断一个工作薄（表）是否存在
		/// </summary>
		/// <param name="tableName">工作薄（表名称）</param>
		/// <param name="schema">Excel文档的架构，从 ExcelProvider.GetExcelSchema 返回的值</param>
		private static bool IsExistTable(string tableName, ArrayList schema)
		{
			foreach (object[] objs in schema)
			{
				if (objs == null || objs.Length == 0) continue;
				if (objs[0] == null) continue;
				// Equals on a string is an exact, case-sensitive comparison.
				if (objs[0].Equals(tableName)) return true;
			}
			return false;
		}

		/// <summary>
		/// 写入EXCEL文档
		/// </summary>
		/// <param name="filePath">文档路径</param>
		/// <param name="ds">要写入的数据集</param>
		/// <param name="errInfo">返回错误信息</param>
		public static void SetExcelData(string filePath, DataSet ds, out ArrayList errInfo)
		{
			errInfo = new ArrayList();
			// The output replaces any existing file entirely.
			if (System.IO.File.Exists(filePath))
				System.IO.File.Delete(filePath);
			XlsDocument xls = new XlsDocument();
			for (int i = 0; i < ds.Tables.Count; i++)
			{
				DataTable src = ds.Tables[i];
				try
				{
					org.in2bits.MyXls.Workbook wb = xls.Workbook;
					org.in2bits.MyXls.Worksheet ws = wb.Worksheets.Add(src.TableName);
					// m runs through Rows.Count inclusive. m=0 writes the headers, and m=k writes
					// data row k-1 to sheet row k+1, because MyXls cells are 1-based. Two data
					// rows fill sheet rows 1 to 3.
					for (int m = 0; m <= src.Rows.Count; m++)
					{
						for (int j = 0; j < src.Columns.Count; j++)
						{
							if (m == 0)
							{
								ws.Cells.Add(m + 1, j + 1, src.Columns[j].ColumnName);
							}
							else
							{
								// DBNull is passed as null instead of as the DBNull object.
								ws.Cells.Add(m + 1, j + 1, src.Rows[m - 1][j]==System.DBNull.Value?null: src.Rows[m - 1][j]);
							}
						}
					}
				}
				catch (Exception ex)
				{
					// A sheet already added before the failure stays in the workbook.
					errInfo.Add(src.TableName + ":" + ex.Message);
				}
			}
			// The workbook is written even when errInfo holds entries.
			byte[] buffer = xls.Bytes.ByteArray;
			System.IO.FileStream fs = new System.IO.FileStream(filePath, System.IO.FileMode.Create);
			fs.Write(buffer, 0, buffer.Length);
			fs.Flush();
			fs.Close();
		}

		/// <summary>
		/// 写入EXCEL文档
		/// </summary>
		/// <param name="filePath">文档路径</param>
		/// <param name="tab">要写入的数据表</param>
		public static void SetExcelData(string filePath, DataTable tab)
		{
			if (System.IO.File.Exists(filePath))
				System.IO.File.Delete(filePath);
			XlsDocument xls = new XlsDocument();
			org.in2bits.MyXls.Workbook wb = xls.Workbook;
			// The sheet takes the table's name, as in the DataSet overload; a table without a
			// name (a new DataTable's default) gets Excel's first sheet name.
			string name = tab.TableName.Length > 0 ? tab.TableName : "Sheet1";
			org.in2bits.MyXls.Worksheet ws = wb.Worksheets.Add(name);
			// Same layout as the DataSet overload: header at sheet row 1, data row k at row k+2.
			for (int m = 0; m <= tab.Rows.Count; m++)
			{
				for (int j = 0; j < tab.Columns.Count; j++)
				{
					if (m == 0)
					{
						ws.Cells.Add(m + 1, j + 1, tab.Columns[j].ColumnName);
					}
					else
					{
						// Unlike the DataSet overload, DBNull values are passed as they are.
						ws.Cells.Add(m + 1, j + 1, tab.Rows[m - 1][j]);
					}
				}
			}
			// The bytes are produced only after every cell has been added.
			byte[] buffer = xls.Bytes.ByteArray;
			System.IO.FileStream fs = new System.IO.FileStream(filePath, System.IO.FileMode.Create);
			fs.Write(buffer, 0, buffer.Length);
			fs.Flush();
			fs.Close();
		}
		#endregion
	}
}
