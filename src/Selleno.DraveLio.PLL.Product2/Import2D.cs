/*
 * Turns extracted 2D drawing data into a DataSet of Item, Bom and ItemFile tables for import. The
 * static paths take a Result table from an add-in (IBatchImport) or from an Excel interop assembly
 * loaded by reflection, and apply merge and special-value rules to it. SplitResult or
 * SplitResultForOnlyDoc then fans each result row out into the three tables, which are linked by
 * generated import OIDs. The instance path runs Process2D on one drawing: it reads the title-block
 * and BOM text files written by the extraction library into CatchItem objects. FillItemData or
 * FillDocsItemData then appends those to the shared ds built by SetDataSet or SetDocsDataSet, and
 * lstItemId records the ids already added until ClearDataSet resets both.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Reflection;

using Selleno.DraveLio.Common;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Environment;

using Evvovo.DraveLio.Platform.PLL.Ecms;

using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.PLL.Common;
using System.Diagnostics;


namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// 二维导入类
	/// </summary>
	public class Import2D
	{
		private PLDataModel plDM = new PLDataModel();
		private DEImportOption option;
		private DEImportBom impBom = null;
		/// <summary>
		/// Table set the instance fill methods append to; SetDataSet or SetDocsDataSet disposes and
		/// replaces it, and ClearDataSet empties its rows.
		/// </summary>
		private DataSet ds = new DataSet();

		private DEMetaClass cls;
		private DEMetaAttribute atr;

		private static PLRule plEcmsV3 = new PLRule();

        public DataSet Ds
        {
            get { return ds; }
            set { ds = value; }
        }

        /// <summary>
        /// Licence text handed to CatchFile.SetPLMLicense before a .GWD file is loaded natively
        /// while ConstCommon.FUNCTION_SAFECAD is on.
        /// </summary>
        public string LicenceStr = "";

        /// <summary>
        /// Ids already written to ds by the fill methods, used to add each part or document row
        /// once; ClearDataSet empties it.
        /// </summary>
        public ArrayList lstItemId = new ArrayList();

		#region 构造函数
		/// <summary>
		/// option is assigned before SetDataSet runs because SetDataSet reads option.Import to
		/// decide whether ItemFile gets the FileItemId column.
		/// </summary>
		public Import2D(DEImportBom impBom,DEImportOption optoin,string Licence)
		{
			this.impBom = impBom;
			option = optoin;
            LicenceStr = Licence;
            SetDataSet();
            SetMdsCatchDefPath();
		}
		/// <summary>
		/// Builds the ItemFile-only set instead of the three-table set; the other steps match the
		/// first constructor.
		/// </summary>
		public Import2D(DEImportBom impBom,DEImportOption optoin,bool isDoc,string Licence)
		{
			this.impBom = impBom;
			option = optoin;
            LicenceStr = Licence;
            SetDocsDataSet();
            SetMdsCatchDefPath();
		}
		#endregion 构造函数

		#region 二维导入处理
		/// <summary>
		/// 将相对路径形式的源文件信息转换为完整路径
		/// </summary>
		/// <param name="strFileInfo">以分号分隔的源文件信息</param>
		/// <param name="fileDir">原始文件路径</param>
		/// <param name="errMsg">错误信息</param>
		/// <returns>以分号分隔的完整路径</returns>
		private static string GetProofFileName(string strFileInfo,string fileDir,ref string errMsg)
		{
			// An entry containing ":\" is kept as is; any other entry is resolved against fileDir,
			// with one trailing folder removed per "..\". Example: fileDir D:\a\b and entry
			// ..\c\d.dwg give upCount 1, fullPath D:\a and the result D:\a\c\d.dwg; while .\x.dwg
			// gives D:\a\b\x.dwg;. Every kept entry is followed by ";", and an empty input returns
			// an empty string.
			if( strFileInfo == "" )
				return "";

			string result = null;
			string[] files = strFileInfo.Split(new string[]{";"},StringSplitOptions.None);
			foreach( string file in files )
			{
				string fullPath = file;
				if( file.IndexOf(":\\") == -1 )
				{
					string[] parts = file.Split(new string[]{"..\\"},StringSplitOptions.None);
					// Splitting on "..\" yields one more part than there are occurrences, so
					// Length - 1 is the number of folders to climb.
					int upCount = parts.Length - 1;
					fullPath = fileDir;
					if( upCount > 0 )
					{
						int pos = fullPath.LastIndexOf("\\");
						for( int i=0; i<upCount; i++ )
						{
							// Climbing past the drive root reports the entry in errMsg, and
							// because the emptied path then fails the drive check below, the entry
							// is left out of the result.
							if( pos < 0 )
							{
								errMsg = errMsg + file + "相对路径不合法\r\n";
								fullPath = "";
								break;
							}
							fullPath = fullPath.Remove(pos);
							pos = fullPath.LastIndexOf("\\");
						}
						// After climbing, the path must still carry a drive colon; otherwise the
						// entry is dropped and noted in errMsg, which SplitResult throws once all
						// rows are built.
						if( fullPath.IndexOf(":") == -1 )
						{
							errMsg = errMsg + file + "相对路径不合法\r\n";
							continue;
						}
					}

					// Only the text after the last "..\" is appended, so ..\..\x.dwg keeps just
					// x.dwg on top of the climbed folder.
					int lastUp = file.LastIndexOf("..\\");
					if( lastUp != -1 )
						fullPath = fullPath + "\\" + file.Substring(lastUp + 3);
					else if( file.StartsWith(".\\") )
						fullPath = fullPath + "\\" + file.Substring(2);
					else
						fullPath = fullPath + "\\" + file;
				}
				result = result + fullPath + ";";
			}
			return result;
		}

		/// <summary>
		/// 将自动提取结果分配至对象关系DataSet内
		/// </summary>
		/// <param name="dsResult">自动提取结果集</param>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="folder">父文件夹</param>
		/// <param name="is2DDataImp">是否为二维图档数据导入</param>
		/// <param name="fileDir">原始文件路径</param>
		/// <returns>对象关系DataSet</returns>
		public static DataSet SplitResult(DataSet dsResult,
			DEImportBom impBom,DEFolder2 folder,
			bool is2DDataImp,string fileDir)
		{
			// Without a Result table the input is returned unchanged. Otherwise each Result row
			// becomes one Item row, one Bom row and one ItemFile row filled from its same-named
			// columns, each added only when its ids are non-blank. The Result table itself is
			// moved into the returned set.
			if( !dsResult.Tables.Contains("Result") )
				return dsResult;

			DataTable dtResult = dsResult.Tables["Result"];
			string errMsg = string.Empty;

			// Dropping a trailing backslash keeps GetProofFileName from climbing one folder too
			// few: with D:\a\b\ the first LastIndexOf would find the trailing separator and remove
			// nothing.
			if( fileDir != null && fileDir.EndsWith("\\") )
				fileDir = fileDir.Remove(fileDir.Length - 1);

			DataSet ret = new DataSet();
			DataTable dtItem = new DataTable("Item");
			DataTable dtBom = new DataTable("Bom");
			DataTable dtItemFile = new DataTable("ItemFile");

            //初始新数据行是默认值为空时避免对这类型数据进行分组
            dtItem.Columns.Add("FolderOid", typeof(string));
            dtBom.Columns.Add("FolderOid", typeof(string));
            dtItemFile.Columns.Add("FolderOid", typeof(string));					
			// ItemFile carries the owning part's id under FileItemId; it is filled from the
			// generated Item id of the same Result row.
			dtItemFile.Columns.Add(impBom.FileItemId,typeof(string));

			DataColumn column;
			// The import OID links rows across tables: Item and ItemFile rows built from the same
			// Result row share one value, and each Bom row gets its ParentImportOid from htOids
			// after the loop.
			column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
			dtItem.Columns.Add(column);

			column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
			dtBom.Columns.Add(column);
			column = new DataColumn( CatchFile.ParentImportOidColumnName, typeof(string));
			dtBom.Columns.Add(column);

			column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
			dtItemFile.Columns.Add(column);

			ret.Tables.Add(dtItem);
			ret.Tables.Add(dtBom);
			ret.Tables.Add(dtItemFile);

			bool hasFileAttr = false;
			// 源文件 stays a part attribute only if at least one Result row has a non-blank value in
			// it; otherwise its first entry is removed from impBom.lstPartAttr, which changes the
			// shared import definition for later callers as well.
			if( dtResult.Columns.Contains( "源文件" ) )
			{
				foreach( DataRow row in dtResult.Rows )
				{
					if( row["源文件"]!=null && row["源文件"].ToString().Trim()!="")
						hasFileAttr = true;
				}
			}
			if( !hasFileAttr )
			{
				for( int i=0; i<impBom.lstPartAttr.Count; i++)
				{
					AttrItem item = impBom.lstPartAttr[i] as AttrItem;
					if( item.Name == "源文件" )
					{
						impBom.lstPartAttr.RemoveAt(i);
						break;
					}					
				}
			}

			// Columns are created only for named attributes, and a name listed in both the part
			// and the link lists becomes one column.
			foreach( AttrItem ai in impBom.lstPartAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItem.Columns.Contains(ai.Name))
				{
					dtItem.Columns.Add(ai.Name,typeof(string));
				}
			}
			foreach( AttrItem ai in impBom.lstLinkAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItem.Columns.Contains(ai.Name))
				{
					dtItem.Columns.Add(ai.Name,typeof(string));
				}
			}

			// With no Bom child id column configured, the part id column is reused and inserted as
			// the second Bom attribute; Insert(1) needs at least one existing entry, which the
			// Count check guarantees.
			if( impBom.BIdName == "" && impBom.lstBomAttr.Count > 0 )
			{
				impBom.BIdName = impBom.IdName;
				impBom.lstBomAttr.Insert(1,new AttrItem(impBom.BIdName, AttrTypes.Common, "ID", "代号") );
			}

			foreach( AttrItem ai in impBom.lstBomAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtBom.Columns.Contains(ai.Name))
				{
					dtBom.Columns.Add(ai.Name,typeof(string));
				}
			}

			foreach( AttrItem ai in impBom.lstDocAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItemFile.Columns.Contains(ai.Name))
				{
					dtItemFile.Columns.Add(ai.Name,typeof(string));
				}
			}

			//零件代号与导入OID的对应关系
			Hashtable htOids = new Hashtable();

			foreach( DataRow row in dtResult.Rows )
			{
				// htOids maps the Result row's raw part id to this row's import OID, so a later
				// row with the same id overwrites the entry and Bom parents resolve to that later
				// row.
				Guid oid = Guid.NewGuid();
				htOids[row[impBom.IdName]] = oid.ToString();

				DataRow rowItem = dtItem.NewRow();
				DataRow rowBom = dtBom.NewRow();
				DataRow rowItemFile = dtItemFile.NewRow();

				// A non-empty FolderOid in the Result row wins; otherwise the Oid of the folder
				// passed in is used, or Guid.Empty when folder is null.
				if( dtResult.Columns.Contains("FolderOid") 
					&& row["FolderOid"] != System.DBNull.Value && row["FolderOid"].ToString()!="" )
					rowItem["FolderOid"] = rowBom["FolderOid"] = rowItemFile["FolderOid"] = row["FolderOid"].ToString();
				else
					rowItem["FolderOid"] = rowBom["FolderOid"] = rowItemFile["FolderOid"] = folder==null? 
						Guid.Empty.ToString() : folder.Oid.ToString();

				rowItem[CatchFile.ImportOidColumnName] = oid.ToString();

				// A Result column is copied into every table that has a column of the same name,
				// with DBNull becoming empty and other values trimmed; 源文件 is resolved to full
				// paths instead.
				foreach( DataColumn col in dtResult.Columns )
				{
					if( dtItem.Columns.Contains(col.ColumnName) )
					{
						if( col.ColumnName == "源文件" )
							rowItem["源文件"] = GetProofFileName(row["源文件"].ToString(),fileDir,ref errMsg);
						else
							rowItem[col.ColumnName] = 
								row[col.ColumnName]==System.DBNull.Value?"":
								row[col.ColumnName].ToString().Trim();
					}
					if( dtBom.Columns.Contains(col.ColumnName) )
					{
						rowBom[col.ColumnName] = 
							row[col.ColumnName]==System.DBNull.Value?"":
							row[col.ColumnName].ToString().Trim();
					}
					if( dtItemFile.Columns.Contains(col.ColumnName) )
					{
						if( col.ColumnName == "源文件" )
							rowItemFile["源文件"] = GetProofFileName(row["源文件"].ToString(),fileDir,ref errMsg);
						else
							rowItemFile[col.ColumnName] = 
								row[col.ColumnName]==System.DBNull.Value?"":
								row[col.ColumnName].ToString().Trim();
					}
				}

				// The part id is replaced by the normalized or generated value from
				// GetGenerateObjectId before the Bom child id is copied from it, so both tables
				// hold the same id.
				rowItem[impBom.IdName] = GetGenerateObjectId(impBom.GetPartType(rowItem),
					rowItem[impBom.IdName],"Item",impBom,rowItem);
				if( rowBom.Table.Columns.Contains(impBom.BIdName) )
					rowBom[impBom.BIdName] = rowItem[impBom.IdName];

				// A row whose final part id is blank is not added, but its htOids entry and its
				// ItemFile row can still be created.
				if( !IsInVaildString(rowItem[impBom.IdName]) )
				{
					dtItem.Rows.Add(rowItem);
				}

				// A Bom row needs both a child id and a parent id. A row whose child equals its
				// parent is kept only when DefPartClass differs from P2PRightClsName; for example,
				// child A1 with parent A1 and equal class names is skipped.
				if( impBom.BIdName != "" && impBom.PIdName != "" 
					&& !IsInVaildString(rowBom[impBom.BIdName])
					&& !IsInVaildString(rowBom[impBom.PIdName]) )
				{
					if( !rowBom[impBom.BIdName].ToString().Equals(rowBom[impBom.PIdName])
						|| impBom.DefPartClass != impBom.P2PRightClsName )
						dtBom.Rows.Add(rowBom);
				}

				rowItemFile[CatchFile.ImportOidColumnName] = oid.ToString();
				rowItemFile[impBom.FileItemId] = rowItem[impBom.IdName].ToString();
				// The document id is generated only when FIdName is configured, and without it no
				// ItemFile row is added.
				if( impBom.FIdName != "" )
					rowItemFile[impBom.FIdName] = GetGenerateObjectId(impBom.DocClass,
						rowItemFile[impBom.FIdName],"ItemFile",impBom,rowItemFile);
				if( impBom.FIdName != "" && !IsInVaildString(rowItemFile[impBom.FIdName]) )
				{
					rowItemFile[impBom.FileItemId] = rowItem[impBom.IdName].ToString();
					dtItemFile.Rows.Add(rowItemFile);
				}
			}

			// Parent OIDs can be resolved only after every row has its htOids entry; a parent id
			// that never appeared as a Result part id finds no entry in the Hashtable.
			foreach( DataRow row in ret.Tables["Bom"].Rows )
			{
				row[CatchFile.ParentImportOidColumnName] = htOids[row[impBom.PIdName]];
			}

			dtItem.AcceptChanges();
			dtBom.AcceptChanges();
			dtItemFile.AcceptChanges();
			// A DataTable can belong to only one DataSet at a time, so Result must leave dsResult
			// before it is added to ret.
			dsResult.Tables.Remove( dtResult );
			dsResult.AcceptChanges();
			ret.Tables.Add(dtResult);
			ret.AcceptChanges();

			// Path errors collected from every row are thrown together after the tables are built,
			// so every row's entries are still examined.
			if( errMsg != "" )
				throw new Exception(errMsg);

			return ret;
		}

		/// <summary>
		/// 纯文档类导入的结果集
		/// </summary>
		/// <param name="dsResult"></param>
		/// <param name="impBom"></param>
		/// <param name="folder"></param>
		/// <returns></returns>
		public static DataSet SplitResultForOnlyDoc(DataSet dsResult,
			DEImportBom impBom,DEFolder2 folder)
		{			
			// Doc-only counterpart of SplitResult: Item and Bom get their FolderOid column but no
			// rows, and each Result row yields at most one ItemFile row with a fresh import OID
			// and its own generated document id.
			if( !dsResult.Tables.Contains("Result") )
				return dsResult;
			DataTable dtResult = dsResult.Tables["Result"];
			DataSet ret = new DataSet();
			DataTable dtItem = new DataTable("Item");
			DataTable dtBom = new DataTable("Bom");
			DataTable dtItemFile = new DataTable("ItemFile");
			//初始新数据行是默认值为空时避免对这类型数据进行分组
            dtItem.Columns.Add("FolderOid", typeof(string));
            dtBom.Columns.Add("FolderOid", typeof(string));
            dtItemFile.Columns.Add("FolderOid", typeof(string));					
			ret.Tables.Add(dtItem);
			ret.Tables.Add(dtBom);
			ret.Tables.Add(dtItemFile);
			
			DataColumn column;
			if( !ret.Tables["ItemFile"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ret.Tables["ItemFile"].Columns.Add(column);
			}
			foreach( AttrItem ai in impBom.lstPartAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItem.Columns.Contains(ai.Name))
				{
					dtItem.Columns.Add(ai.Name,typeof(string));
				}
			}
			foreach( AttrItem ai in impBom.lstLinkAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItem.Columns.Contains(ai.Name))
				{
					dtItem.Columns.Add(ai.Name,typeof(string));
				}
			}

			foreach( AttrItem ai in impBom.lstBomAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtBom.Columns.Contains(ai.Name))
				{
					dtBom.Columns.Add(ai.Name,typeof(string));
				}
			}

			foreach( AttrItem ai in impBom.lstDocAttr )
			{
				if( ai.Name == null || ai.Name.Trim() == "" )
					continue;

				if( !dtItemFile.Columns.Contains(ai.Name))
				{
					dtItemFile.Columns.Add(ai.Name,typeof(string));
				}
			}

			foreach( DataRow row in dtResult.Rows )
			{
				DataRow rowItemFile = dtItemFile.NewRow();

				// The folder rule matches SplitResult: a non-empty FolderOid from the row, else
				// the folder's Oid, else Guid.Empty.
				if( !dtResult.Columns.Contains("FolderOid") )
					rowItemFile["FolderOid"] = folder==null? 
						Guid.Empty.ToString() : folder.Oid.ToString();
				else if( row["FolderOid"] != System.DBNull.Value && row["FolderOid"].ToString()!="" )
					rowItemFile["FolderOid"] = row["FolderOid"].ToString();
				else
					rowItemFile["FolderOid"] = folder==null?	Guid.Empty.ToString() : folder.Oid.ToString();

				foreach( DataColumn col in dtResult.Columns )
				{
					if( dtItemFile.Columns.Contains(col.ColumnName) )
					{
						rowItemFile[col.ColumnName] = 
							row[col.ColumnName]==System.DBNull.Value?"":
							row[col.ColumnName].ToString().Trim();                  
					}                    
				}
				if( impBom.FIdName != "" )
					rowItemFile[impBom.FIdName] = GetGenerateObjectId(impBom.DocClass,
						rowItemFile[impBom.FIdName],"ItemFile",impBom,rowItemFile);
				// Each document gets a new OID of its own, since no part row shares one with it
				// here.
				rowItemFile[CatchFile.ImportOidColumnName] = 
					Guid.NewGuid().ToString();
				if( impBom.FIdName!=null &&
					!IsInVaildString(rowItemFile[impBom.FIdName]) 
					)
				{
					dtItemFile.Rows.Add(rowItemFile);
				}
			}
			// Result moves to ret as in SplitResult; no paths are resolved here, so 源文件 values are
			// copied as trimmed text.
			dtItemFile.AcceptChanges();
			dsResult.Tables.Remove(dtResult);
			dsResult.AcceptChanges();
			ret.Tables.Add(dtResult);
			ret.AcceptChanges();
			return ret;
		}

		#region 文档类导入函数
		/// <summary>
		/// 稿照类，以配置文件添加属性的方式进行数据写入
		///  一条数据对应一个文档
		/// </summary>
		/// <param name="item"></param>
		/// <param name="fileName"></param>
		/// <param name="folder"></param>
		public void FillDocsItemData(CatchItem item,string fileName,DEFolder2 folder)
		{			
			//添加对应属性值
			if( item.AttrValues[impBom.FIdName] != null )
				item.Id= PSConvert.ToItemId(item.AttrValues[impBom.FIdName].ToString().Trim());

			// Adds one ItemFile row for a captured drawing in document mode. An item whose
			// normalized FIdName value is already in lstItemId returns early, before any row is
			// built.
			DataTable dtItemFile = ds.Tables["ItemFile"];
			DataColumn column;
			// The import OID column is added on first use because SetDocsDataSet does not create
			// it.
			if( !ds.Tables["ItemFile"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ds.Tables["ItemFile"].Columns.Add(column);
			}

			item.ClassName = impBom.DocClass;

			// An unknown document class stops the import with an exception before any row is
			// written.
			string classLabel = ModelContext.MetaModel.GetClassLabel( item.ClassName );
			if( classLabel == null || classLabel =="" )
				throw new Exception("\r\n文件对应的零件类型"+item.ClassName
					+"还没有定义，无法导入！");

			if(lstItemId.Contains(item.Id))
				return;

			lstItemId.Add(item.Id);
			//表格数值
			DataRow rowItemFile;
			rowItemFile = dtItemFile.NewRow();
			// Every ItemFile column is filled from the captured attributes: 源文件 takes the drawing
			// path, missing attributes become empty and the others are trimmed.
			foreach( DataColumn col in dtItemFile.Columns )
			{
				string name = col.ColumnName;
				if( name == "源文件" )
				{
					rowItemFile[name] = item.FileName;
				}
				else if( item.AttrValues[name] == null)
				{
					rowItemFile[name] = "";
				}
				else
				{
					rowItemFile[name] = 
						item.AttrValues[name].ToString().Trim();
				}
			}
			//对导入数据进行合并后再生成文档ID
			string strTempId = impBom.GetDocMergeAttrValue(impBom.FIdName,rowItemFile);
			if(strTempId != "") rowItemFile[impBom.FIdName] = strTempId;
			rowItemFile[impBom.FIdName] = item.Id = (string)GetGenerateObjectId(
				impBom.DocClass,
				rowItemFile[impBom.FIdName],
				"ItemFile",
				impBom,
				rowItemFile);
			
			if(lstItemId.Contains(item.Id))
			{
				lstItemId.Add( item.Id);
			}
			//处理OID
			rowItemFile[CatchFile.ImportOidColumnName] = item.Oid.ToString();
			rowItemFile["FolderOid"] = folder==null? 
				Guid.Empty.ToString() : folder.Oid.ToString();

			// A row whose final document id is blank is not added.
			if( impBom.FIdName!=""  && 
				!IsInVaildString(rowItemFile[impBom.FIdName]) )
			{
				dtItemFile.Rows.Add(rowItemFile);
			}
			dtItemFile.AcceptChanges();
		}
		#endregion 文档类导入函数
		#endregion

		#region 2维数据提取

		#region 应用插件对象关系DataSet填充
		/// <summary>
		/// 应用插件对象关系DataSet填充
		/// </summary>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="option">导入选项</param>
		/// <param name="folder">父文件夹</param>
		/// <param name="filePath">导入数据文件路径</param>
		/// <param name="AppPath">vc6文件路径</param>
		/// <param name="IImport">文件接口方法</param>
		/// <returns>对象关系DataSet</returns>
		public static DataSet GetImpAddinResult(DEImportOption option,
			DEImportBom impBom,DEFolder2 folder,
			string filePath,string AppPath,IBatchImport IImport,bool is2DDataImp)
		{
			// Runs the add-in extraction and then picks the splitter: SplitResult for part or BOM
			// imports, SplitResultForOnlyDoc when ConstCommon.FUNCTION_EDMS is on or the import is
			// DocOnly. A null or table-less add-in result returns null.
			DataSet tmpResult = GetAddinResult
				(option,impBom,folder,filePath,AppPath,IImport);

			if( tmpResult == null || tmpResult.Tables.Count == 0 )
				return null;

			DataSet dsResult;
			string fileDir = null;

			// fileDir is used only to resolve relative 源文件 entries; with no file path it stays
			// null.
			if( filePath != null && filePath != "" )
				fileDir = Path.GetDirectoryName(filePath);

			if( !ConstCommon.FUNCTION_EDMS && option.Import != ImportType.DocOnly )
				dsResult = SplitResult(tmpResult,impBom,folder,true,fileDir);
			else
				dsResult = SplitResultForOnlyDoc(tmpResult,impBom,folder);

			// Outside EDMS mode the set is trimmed to the import type: a Bom import drops
			// ItemFile, a DocOnly import drops Item, and other types keep all tables.
			if(
				!ConstCommon.FUNCTION_EDMS 
				&& dsResult.Tables.Contains("ItemFile") )

			{
				if( option.Import == ImportType.Bom )
				{
					dsResult.Tables.Remove("ItemFile");
					dsResult.AcceptChanges();
				}
				else if( option.Import == ImportType.DocOnly )
				{
					dsResult.Tables.Remove("Item");
					dsResult.AcceptChanges();
				}
			}
			return dsResult;
		}

		/// <summary>
		/// 获取数据文件中结果,并返回插件对象关系DataSet
		/// </summary>
		/// <param name="option">导入选项</param>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="folder">父文件夹</param>
		/// <param name="filePath">数据文件路径</param>
		/// <param name="AppPath">vc6插件文件路径</param>
		/// <param name="IImport">文件接口方法</param>
		/// <returns>插件处理的数据</returns>
		public static DataSet GetAddinResult
			(DEImportOption option,DEImportBom impBom,DEFolder2 folder,
			string filePath,string AppPath,IBatchImport IImport)
		{
			// Collects the distinct attribute names the add-in should return: part names for a Bom
			// import, document names otherwise or under EDMS, then link names and Bom names, in
			// first-seen order.
			ArrayList lstAttr = new ArrayList();

			if( !ConstCommon.FUNCTION_EDMS )
			{
				if( option.Import == ImportType.Bom )
				{
					foreach(AttrItem ai in impBom.lstPartAttr)
					{
						if(ai.Name == null || ai.Name.Trim() == "")
							continue;
						if(!lstAttr.Contains(ai.Name))
						{
							lstAttr.Add(ai.Name);
						}
					}
				}
				else
				{
					foreach(AttrItem ai in impBom.lstDocAttr)
					{
						if(ai.Name == null || ai.Name.Trim() == "")
							continue;
						if(!lstAttr.Contains(ai.Name))
						{
							lstAttr.Add(ai.Name);
						}
					}
				}
			}
			else
			{
				foreach(AttrItem ai in impBom.lstDocAttr)
				{
					if(ai.Name == null || ai.Name.Trim() == "")
						continue;
					if(!lstAttr.Contains(ai.Name))
					{
						lstAttr.Add(ai.Name);
					}
				}
			}

			foreach(AttrItem ai in impBom.lstLinkAttr)
			{
				if(ai.Name == null || ai.Name.Trim() == "")
					continue;
				if(!lstAttr.Contains(ai.Name))
				{
					lstAttr.Add(ai.Name);
				}
			}
			
			foreach(AttrItem ai in impBom.lstBomAttr)
			{
				if(ai.Name == null || ai.Name.Trim() == "")
					continue;
				if(!lstAttr.Contains(ai.Name))
				{
					lstAttr.Add(ai.Name);
				}
			}
			DataSet ds = null;
			//调用Addin结果
			try
			{
				// The key tells the add-in which attribute identifies a record: the part id
				// normally, the document id under EDMS or for a DocOnly import.
				string key = impBom.IdName;
				if( ConstCommon.FUNCTION_EDMS )
					key = impBom.FIdName;
				if( !ConstCommon.FUNCTION_EDMS 
					&& option.Import == ImportType.DocOnly )
					key = impBom.FIdName;
				ds = IImport.Import(filePath,lstAttr,key);				
			}
			catch(System.Exception e)
			{
				// Only the message of the add-in's exception is carried into the new exception.
				throw new Exception(e.Message);
			}
			if( ds == null || ds.Tables.Count == 0 )
			{
				return null;
			}
			// Only the first table is post-processed and renamed Result, the name SplitResult and
			// SplitResultForOnlyDoc look for.
			DataTable dt = ds.Tables[0];
			// A merge rule overwrites a column only when GetMergeAttrValue returns a non-empty
			// value, so an empty merge leaves the extracted text in place.
			if( impBom.lstMergeAttr.Count != 0 )
			{
				//字符串合并处理
				foreach( DataRow dr in dt.Rows )
				{
					foreach( string name in impBom.lstMergeAttr )
					{
						if( dr.Table.Columns.Contains(name))
						{
							string strValue=impBom.GetMergeAttrValue(name,dr);
							if(strValue != "") dr[name] = strValue;
						}
					}
				}
				dt.AcceptChanges();
			}
			if( impBom.lstSpecialAttrValue.Count != 0 )
			{
				//取出特殊属性值处理
				foreach( DataRow dr in dt.Rows )
				{
					foreach( string name in impBom.lstSpecialAttrValue )
					{
						// Special values are keyed by system attribute name; GetAttrName maps each
						// one to the part attribute's column, and names with no mapping or no such
						// column are skipped.
						string strTempName= GetAttrName(impBom.lstPartAttr,name);
						if( strTempName == "" ) continue;
						if( dr.Table.Columns.Contains(strTempName))
						{
							string strValue=impBom.GetSpeciAttrValue(name,dr);
							if(strValue == null || strValue == string.Empty){
								continue;
							}else{
								dr[strTempName] = strValue;
							}
						}
					}
				}
				dt.AcceptChanges();
			}

			//处理属性
			dt.TableName = "Result";

			return ds;
		}
		#endregion 应用插件数据处理

		#region 应用EXCEL-VBA处理程序填充对象关系DataSet
		
		/// <summary>
		/// 获取excel结果集合
		/// </summary>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="folder">伪文件夹</param>
		/// <param name="filePath">文件路径</param>
		/// <param name="AppPath">程序路径</param>
		/// <param name="vol">版本号</param>
		/// <returns>EXCEL处理的结果</returns>
		public static DataSet GetImpExcelResult
			(DEImportBom impBom,DEFolder2 folder,
			string filePath,string AppPath,string vol)
		{
			// Same flow as GetImpAddinResult for the Excel route, except that the splitter depends
			// only on FUNCTION_EDMS and, outside EDMS, ItemFile is always removed.
			DataSet tmpResult = GetExcelResult(impBom,folder,filePath,AppPath,vol);

			if( tmpResult == null || tmpResult.Tables.Count == 0 )
				return null;

			DataSet dsResult;
			string fileDir = null;
			
			if( filePath != null && filePath != "" )
				fileDir = Path.GetDirectoryName(filePath);

			if( !ConstCommon.FUNCTION_EDMS )
				dsResult = SplitResult(tmpResult,impBom,folder,false,fileDir);
			else
				dsResult = SplitResultForOnlyDoc(tmpResult,impBom,folder);

			if(
				!ConstCommon.FUNCTION_EDMS  
				&& dsResult.Tables.Contains("ItemFile") )
			{
				dsResult.Tables.Remove("ItemFile");
				dsResult.AcceptChanges();
			}
			return dsResult;
		}

		/// <summary>
		/// 获取EXCEL结果集合
		/// </summary>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="folder">虚文件夹</param>
		/// <param name="filePath">文件路径</param>
		/// <param name="AppPath">程序路径</param>
		/// <param name="vol">版本号</param>
		/// <returns>EXCEL接口方法</returns>
		public static DataSet GetExcelResult
			(DEImportBom impBom,DEFolder2 folder,
			string filePath,string AppPath,string vol)
		{
			
			// The attribute list is built as in GetAddinResult, except that part names are used
			// whenever EDMS is off, whatever the import type.
			ArrayList lstAttr = new ArrayList();

			if( !ConstCommon.FUNCTION_EDMS )
			{
				foreach(AttrItem ai in impBom.lstPartAttr)
				{
					if(ai.Name == null || ai.Name.Trim() == "")
						continue;
					if(!lstAttr.Contains(ai.Name))
					{
						lstAttr.Add(ai.Name);
					}
				}
			}
			else
			{
				foreach(AttrItem ai in impBom.lstDocAttr)
				{
					if(ai.Name == null || ai.Name.Trim() == "")
						continue;
					if(!lstAttr.Contains(ai.Name))
					{
						lstAttr.Add(ai.Name);
					}
				}
			}

			foreach(AttrItem ai in impBom.lstLinkAttr)
			{
				if(ai.Name == null || ai.Name.Trim() == "")
					continue;
				if(!lstAttr.Contains(ai.Name))
				{
					lstAttr.Add(ai.Name);
				}
			}
			
			foreach(AttrItem ai in impBom.lstBomAttr)
			{
				if(ai.Name == null || ai.Name.Trim() == "")
					continue;
				if(!lstAttr.Contains(ai.Name))
				{
					lstAttr.Add(ai.Name);
				}
			}

			
			// The interop assembly and type are found from the version string: with vol 12 the
			// path is AppPath\Office12\Selleno.DraveLio.UIL.Interop.Office12.dll and the type is
			// ImportExcel12. Its public Import method is then called with the file path, the
			// attribute names and the key column.
			Assembly asm = Assembly.LoadFrom
				(AppPath +"\\Office" + vol + "\\Selleno.DraveLio.UIL.Interop.Office" + vol + ".dll" );

			Type t = asm.GetType("Selleno.DraveLio.UIL.Interop.Office" + vol + ".ImportExcel" + vol);
			
			object obj = Activator.CreateInstance(t);
			MethodInfo mi = t.GetMethod("Import");

			DataSet ds = null;
			//调用Excel处理结果
			try
			{
				string key = impBom.IdName;
				if( ConstCommon.FUNCTION_EDMS )
					key = impBom.FIdName;
				// MethodInfo.Invoke wraps an exception thrown inside Import in a
				// TargetInvocationException, so the message rethrown below comes from that
				// wrapper.
				ds = (DataSet)mi.Invoke(obj,new object[]{filePath,lstAttr,key});				
			}
			catch(System.Exception e)
			{
				throw new Exception(e.Message);
			}
			if( ds == null || ds.Tables.Count == 0 )
			{
				
				return null;
			}
			// The merge and special-value passes below match those in GetAddinResult.
			DataTable dt = ds.Tables[0];

			if( impBom.lstMergeAttr.Count != 0 )
			{
				//字符串合并处理
				foreach( DataRow dr in dt.Rows )
				{
					foreach( string name in impBom.lstMergeAttr )
					{
						if( dr.Table.Columns.Contains(name))
						{
							string strValue=impBom.GetMergeAttrValue(name,dr);
							if(strValue != "") dr[name] = strValue;
						}
					}
				}
				dt.AcceptChanges();
			}
			if( impBom.lstSpecialAttrValue.Count != 0 )
			{
				//取出特殊属性值处理
				foreach( DataRow dr in dt.Rows )
				{
					foreach( string name in impBom.lstSpecialAttrValue )
					{
						string strTempName= GetAttrName(impBom.lstPartAttr,name);
						if( strTempName == "" ) continue;
						if( dr.Table.Columns.Contains(strTempName))
						{
							string strValue=impBom.GetSpeciAttrValue(name,dr);
							if(strValue == null || strValue == string.Empty){
								continue;
							}else{
								dr[strTempName] = strValue;
							}
						}
					}
				}
				dt.AcceptChanges();
			}
			
			//处理属性
			dt.TableName = "Result";

			return ds;
		}
		#endregion

		#region CATCH_CE部分数据处理函数
		/// <summary>
		/// 处理2D 数据文件
		/// </summary>
		/// <param name="fileName">文件路径</param>
		/// <param name="AppliPath">插件路径</param>
		/// <param name="error">错误</param>
		/// <param name="isMCInter">是否端子排</param>
		/// <returns>提取出来的一张图的对象体信息</returns>
		public CatchItem[] Process2D(string fileName, string AppliPath, out string error,bool isMCInter)
		{
			// Extracts title-block and BOM data from one drawing into CatchItems. The extraction
			// library writes text files at fixed CatchFile paths, which are then read back. Each
			// head line in the title file starts a CatchItem, and BOM rows from the BOM file are
			// attached to the item their locator selects. Returns null on an extraction or reading
			// failure, with error holding the reason when one is known.
			error = "";

			ArrayList lstFile = new ArrayList();
			// The template and initialization files for CatchProc are expected directly under
			// AppliPath.
			string ModPath = AppliPath +"\\structure.mod";
			string AllocPath=AppliPath +"\\ADINIT.dat";
			string str_Extension = System.IO.Path.GetExtension(fileName).ToUpper();
			string catchFileName = "";
			//GWD转换生成的临时DWG文件
			string tempFileName = "";
			int  ret = 0;
			//是否gwd转dwg
			bool GWDTODWG= PLSystemParam.ParameterGWDTODWG;

			try
			{
				try
				{
					// && binds tighter than ||, so this branch always takes .DWG and .KMG, and
					// takes .GWD only when the GWDTODWG parameter is on; with it off, .GWD falls
					// to the native branch below.
					if( GWDTODWG && str_Extension == ".GWD" || str_Extension == ".DWG" || str_Extension == ".KMG" )
					{
						// gwd to dwg
						if(str_Extension == ".GWD")
						{
							//获取当前有效地址
							string temp_dir = System.IO.Path.GetDirectoryName( fileName );
        
							// The converted copy is placed next to the source; if a file with that
							// name already exists, a GUID suffix keeps it from being overwritten.
							tempFileName = temp_dir + "\\" +System.IO.Path.GetFileNameWithoutExtension( fileName ) + ".DWG";  
							if( File.Exists( tempFileName ) )
								tempFileName = temp_dir + "\\" + System.IO.Path.GetFileNameWithoutExtension( fileName ) + "_" + Guid.NewGuid().ToString("N") + ".DWG";
        
							//调用转换器GWD转档
							int convertRet=0;
							convertRet = CatchFile.GWD2DWG(fileName,tempFileName);
        
							// A failed conversion returns null with an empty error, and the
							// finally block still deletes any temporary file.
							if (convertRet != 0)
							{
								return null;
							}
							catchFileName = tempFileName;
						}
						else
						{
							catchFileName = fileName;
						}

						ret = CatchFile.CatchProc(AllocPath,ModPath,catchFileName);

						// CatchProc returns 1 on success. For a .KMG file a failure falls back to
						// pickBomFromKmgFileToFile: a negative result means failure, zero means
						// the drawing has no title or BOM data, and a positive result continues
						// with the files it wrote.
						if(ret != 1)
						{
							error = GetErrorInfo(ret); 
							if(str_Extension == ".KMG")
							{
								//kmg向dwg转，需调转换器向文本文件中写图纸信息和明细表信息
								ret = CatchFile.pickBomFromKmgFileToFile(catchFileName,CatchFile.DWGTITLEFILENAME,CatchFile.DWGBOMFILENAME);
								if(ret < 0)
								{
									error = "文件操作失败，或者提取失败";
									return null;
								}
								if(ret == 0)
								{
									error = "表示图纸中没有填写图纸信息和明细表信息";
									return null;
								}
							}else
							{
								return null;
							}
						}
					}
					else if(str_Extension == ".PFM") 
					{
						// No extraction runs for .PFM; the title and BOM files at the CatchFile
						// paths are read as they are.
						catchFileName = fileName;
					}
					else if(str_Extension == ".EXB")
					{
						CaxaCatchFile.CatchProc(fileName);
						catchFileName = fileName;
					}
					else if(str_Extension == ".GWD")
					{
						long titleLen=0;
						long bomLen=0;
						//调用GWD.dll
						ret=0;
						// The licence is set before LoadFile when SAFECAD support is on; a failure
						// is logged to the event log and rethrown, which ends in the catch below
						// that returns null.
						if(ConstCommon.FUNCTION_SAFECAD)
						{
							try
							{
								CatchFile.SetPLMLicense(LicenceStr);
							}
							catch(Exception ex)
							{
								System.Diagnostics.EventLog.WriteEntry("CatchCAD",
									"SetPLMLicenseEX"+ex.ToString());
								throw ex;
							}
						}
						// A zero LoadFile result is only logged: OutPut and UnLoadFile still run,
						// and whatever title and BOM files exist are read afterwards.
						ret = CatchFile.LoadFile(fileName);

						if(ret ==0) 
						{
							System.Diagnostics.EventLog.WriteEntry("CatchCAD","catch failed");
						}
						CatchFile.OutPut(ref titleLen,ref bomLen);
						CatchFile.UnLoadFile();
						catchFileName = fileName;
					}
				}
				catch(System.Exception)
				{
					// Any exception during extraction returns null, and error keeps whatever
					// message was set before the exception, which is often empty.
					return null;
				}
			}
			finally
			{
				// Runs on every exit from the extraction step, including the early returns, so the
				// converted DWG is removed once the text files have been written.
				if(tempFileName != "") 
				{
					try
					{
						File.Delete(tempFileName);
					}
					catch
					{}
				}
			}

			string lineStr="";
			CatchItem item=null;

			try
			{
				//标题栏文件
				StreamReader Sr = null;
				try
				{
					// The output files are chosen by catchFileName, so a GWD converted to DWG is
					// read from the DWG paths and only a natively loaded GWD uses the GWD paths;
					// both are read with code page 936.
					if(catchFileName.ToUpper().EndsWith(".GWD"))
					{
						Sr = new StreamReader(CatchFile.GWDTITLEFILENAME,System.Text.Encoding.GetEncoding(936));
					}
					else
					{            
						Sr = new StreamReader(CatchFile.DWGTITLEFILENAME,System.Text.Encoding.GetEncoding(936));
					}

					// lineStr starts empty, so the first pass only reads the first line. A line
					// starting with head or HEAD opens a new CatchItem; any other line accepted by
					// IsVaildAttrName is an attribute name whose value is the following line. A
					// repeated name replaces the stored value only when that value is blank and
					// the new one is not.
					while(lineStr != null)
					{
						lineStr = lineStr.Trim();
						if(lineStr.StartsWith("head") || lineStr.StartsWith("HEAD"))
						{
							item = new CatchItem();
							item.FileName = fileName;
							lstFile.Add(item);
						}
						if(lineStr != string.Empty && IsVaildAttrName(lineStr))
						{
							string strValue = Sr.ReadLine();
							if( item.AttrValues[lineStr] != null )
							{
								string tempStr = (string)item.AttrValues[lineStr];
								if( tempStr.Trim() == "" && strValue!=null && strValue.Trim() != "")
									item.AttrValues[lineStr] = Encode(strValue.Trim());
							}
							else item.AttrValues.Add(lineStr,Encode(strValue.Trim()));
						}
						lineStr=Sr.ReadLine();
					}
				}
				finally
				{
					try
					{
						Sr.Close();
					}
					catch
					{}
				}

				//Bom明细数据
				StreamReader SrBom=null;
				// numberName is the Bom column whose values AddBomItem adds together for repeated
				// child ids.
				string numberName = GetNumberName();
				try
				{
					if(catchFileName.ToUpper().EndsWith(".GWD"))
					{
						// Without a BOM file, the title-block items are returned with no BOM rows.
						if(!File.Exists(CatchFile.GWDBOMFILENAME))
						{
							return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
						}

						SrBom = new StreamReader(CatchFile.GWDBOMFILENAME,System.Text.Encoding.GetEncoding(936)); 
					}
					else
					{
						if(!File.Exists(CatchFile.DWGBOMFILENAME))
						{
							return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
						}

						SrBom = new StreamReader(CatchFile.DWGBOMFILENAME,System.Text.Encoding.GetEncoding(936)); 
					}

					lineStr = SrBom.ReadLine();

					// An empty BOM file ends here unless isMCInter is set. In that case the file
					// is closed and the MDT component is asked to write BOM data, with its
					// failures ignored. The file is then reopened and read again, and the title
					// items are returned if it is still missing or empty.
					if(lineStr == null || lineStr.Length < 1)
					{
						if(!isMCInter)
						{
							return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
						}
						#region MDT二次开发接口
						try
						{
							if(SrBom != null)
								SrBom.Close();
						}
						catch{}
						MDTCatch.MDTIntegrationClass mdt = new MDTCatch.MDTIntegrationClass();
						string bom = CatchFile.DWGBOMFILENAME;
						try
						{
							mdt.GetMDTBomData(ref ModPath,ref bom);
						}
						catch{}

						if(catchFileName.ToUpper().EndsWith(".GWD"))
						{
							if(!File.Exists(CatchFile.GWDBOMFILENAME))
							{
								return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
							}

							SrBom = new StreamReader(CatchFile.GWDBOMFILENAME,System.Text.Encoding.GetEncoding(936)); 
						}
						else
						{
							if(!File.Exists(CatchFile.DWGBOMFILENAME))
							{
								return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
							}

							SrBom = new StreamReader(CatchFile.DWGBOMFILENAME,System.Text.Encoding.GetEncoding(936)); 
						}
						lineStr = SrBom.ReadLine();
						if(lineStr == null || lineStr.Length < 1)
						{
							return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
						}

						#endregion
					}

					//读取第一块属性组属性数量
					int altAttrCount = int.Parse(lineStr);
					// The BOM file is read in blocks: an attribute count N, N attribute names, a
					// locator line that picks the title item, a row count R, then R rows, each
					// made of a ----> marker and N value lines. Name positions are stored 1-based,
					// and only names that pass IsVaildAttrName are kept, so the values of all
					// other names are skipped.
					ArrayList lst_extAttr=new ArrayList();
					Hashtable ht_altAttr=new Hashtable();

					//读取第一个属性组属性名称
					for(int j=0;j < altAttrCount;j++)
					{
						lineStr=SrBom.ReadLine();
						lineStr.Trim();
						if(lineStr != string.Empty && IsVaildAttrName(lineStr))
						{
							lst_extAttr.Add(j+1);
							ht_altAttr.Add(j+1,lineStr);
						}
					}

					//读取标题栏对应关系
					string curkeyvalue=SrBom.ReadLine();

					// The first block must match a title item; an unmatched locator throws, and
					// the outer catch returns null.
					item = GetCurCathItem(lstFile,curkeyvalue);
					if(item == null) throw new Exception(curkeyvalue + "对应标题栏代号不存在！");
            
					//读取第二个属性块明细行数
					int detailRowCount = int.Parse(SrBom.ReadLine());						       
            				        
					// numline counts the markers seen in the current block and lineNo counts the
					// lines since the last marker, so lineNo equals a stored position exactly when
					// the current line holds that attribute's value.
					int numline=0;
					int lineNo=0;
					CatchBomItem itemBom=null;			

					while(lineStr != null)
					{
						// A block ends when R rows have been read and the current line follows the
						// Nth value. Example with N=2 and R=1: the marker and the two values take
						// lineNo 0, 1 and 2; the next line arrives with lineNo 3, so lineNo-1
						// equals N and that line is parsed as the next block's count.
						if(numline==detailRowCount && lineNo-1 == altAttrCount)
						{
							if( itemBom != null )   AddBomItem(ref item,itemBom,numberName);					
							itemBom = null;
							try
							{
								// A line that is not an integer ends BOM parsing, so any text
								// after the last block is ignored.
								altAttrCount = int.Parse(lineStr);
							}
							catch
							{
								break;
							}

							lst_extAttr=new ArrayList();
							ht_altAttr=new Hashtable();
							for(int j=0;j < altAttrCount ;j++)
							{
								lineStr=SrBom.ReadLine();
								lineStr.Trim();
								// Later blocks keep a name only when impBom.IsItemAttrDefined
								// accepts it, unlike the IsVaildAttrName test used for the first
								// block.
								if( impBom.IsItemAttrDefined(lineStr))
								{
									lst_extAttr.Add(j+1);
									ht_altAttr.Add(j+1,lineStr);
								}
							}

							//标题栏索引
							curkeyvalue=SrBom.ReadLine();					

							// In later blocks an unmatched locator leaves item null, and
							// AddBomItem then discards that block's rows.
							item = GetCurCathItem(lstFile,curkeyvalue);

							//每个明细表的行数
							detailRowCount= int.Parse(SrBom.ReadLine());					

							numline=0;

						}

						// Each marker closes the previous row by handing it to AddBomItem and
						// starts a new CatchBomItem.
						if(lineStr.StartsWith("---->"))
						{
							lineNo=0;
							if( itemBom != null )
							{ AddBomItem(ref item,itemBom,numberName);}					

							itemBom = new CatchBomItem();
							numline++;
						}
						foreach(int attrLineNo in lst_extAttr)
						{
							if(lineNo == attrLineNo)
							{
								try
								{
									// A repeated attribute within one row throws from
									// Hashtable.Add and is ignored, so the first value wins.
									itemBom.AttrValues.Add(ht_altAttr[lineNo],Encode(lineStr.Trim()));
								}
								catch{}
								break;
							}
						}
						lineStr=SrBom.ReadLine();
						lineNo++;
					}	
					// The last row has no marker after it, so it is added after the loop.
					if( itemBom != null ) 
					{            
						AddBomItem(ref item,itemBom,numberName);					
					}
				}
				finally
				{
					try
					{
						if(SrBom != null)
							SrBom.Close();
					}
					catch
					{}
				}
			}
			catch(Exception e)
			{		
				// Any reading or parsing failure, such as a non-numeric count in the first block,
				// returns null with the exception message; writing to the event log is best
				// effort.
				error = e.Message;
				try
				{
					System.Diagnostics.EventLog.WriteEntry("DraveLio",e.ToString());
				}
				catch{} 
				return null;
			}

			return (CatchItem[])lstFile.ToArray(typeof(CatchItem));
		}

      private bool IsVaildAttrName(string attrName)
      {
         // Rejects lines that contain head in any case, name an existing file, or parse as a
         // 32-bit integer, because such lines are item markers, paths or counts rather than
         // attribute names. Example: 12 is rejected and 12a is accepted.
         if( attrName.ToLower().IndexOf("head") != -1 )
            return false;
         if( System.IO.File.Exists(attrName))
            return false;

         try
         {
            int i = Convert.ToInt32(attrName);
            return false;
         }
         catch
         {}
         return true;
      }

      //取得当前的明细表，若标题中无法找到定位标记，将所有数据判定为第一个标题栏
      private Selleno.DraveLio.PLL.Product2.CatchItem GetCurCathItem(ArrayList catchItems,string locator)
      {
         // With no < in the locator, every block belongs to the first title item. Otherwise the
         // locator is split on >, the attribute name is the second part without its first
         // character, and the value is the trimmed third part. For example, <k>#Code> A1 gives the
         // name Code and the value A1, and the first title item whose value matches is returned.
         if( catchItems.Count == 0 ) return null;
         if( locator.IndexOf("<") == -1 ) return catchItems[0] as CatchItem;
         string[] arrs = locator.Split(new char[]{'>'});
         string attrName = arrs[1].Substring(1,arrs[1].Length-1);
         string svalue = arrs[2].Trim();
         foreach( CatchItem item in catchItems)
         {
            string itemValue = item.AttrValues[attrName] as string;
            if(itemValue!=null && itemValue.Equals(svalue))
               return item;                        
         }
         return null;
      }

      /// <summary>
      /// 添加明细项，相同代号的明细项数量累加
      /// </summary>
      /// <param name="item"></param>
      /// <param name="addBomItem"></param>
      /// <param name="numberName"></param>
      private void AddBomItem(ref CatchItem item,CatchBomItem addBomItem,string numberName)
      {
         // Rows for a missing title item are dropped.
         if (item == null)
            return;

         // When a quantity column exists, a row whose child id normalizes to the same value as an
         // existing row's is folded into it by adding the quantities as decimals: existing 2 and
         // new 3 become 5. This is skipped when the child id is a merge attribute, and a quantity
         // that does not convert falls through to adding a separate row.
         if(numberName != "")
         {

            string strTempValue = addBomItem.AttrValues[impBom.BIdName] == null ? "" : addBomItem.AttrValues[impBom.BIdName].ToString() ;
            foreach(CatchBomItem bomItem in item.BomItems)
            {
               string strCompValue = bomItem.AttrValues[impBom.BIdName] == null ? "" : bomItem.AttrValues[impBom.BIdName].ToString() ;
               if(strTempValue != "" && strCompValue != "" && PSConvert.ToItemId(strCompValue) == PSConvert.ToItemId(strTempValue))
               {
                  if(!impBom.lstMergeAttr.Contains(impBom.BIdName))
                  {
						try
						{
						decimal tempValue1 = Convert.ToDecimal(bomItem.AttrValues[numberName]);
						decimal tempValue2 = Convert.ToDecimal(addBomItem.AttrValues[numberName]);							
						decimal temp = tempValue1 + tempValue2;
						bomItem.AttrValues[numberName] = temp.ToString();
						return;
						}
						catch
						{}
                  }
               }
            }
         }
         item.BomItems.Add(addBomItem);
      }

		private string GetNumberName()
		{
			// Returns the first Bom attribute whose system attribute is NUMBER in any case, or an
			// empty string when none is, which turns quantity summing off.
			foreach( AttrItem ai in impBom.lstBomAttr )
			{
				if(ai.SysAttr.ToUpper() == "NUMBER")
				{
					return ai.Name;
				}
			}
			return "";
		}

		
		private string Encode( string src )
		{
			// Replaces fixed drawing-text sequences with display symbols, accepting both cases for
			// C, D and P; the %%% replacement runs last and leaves a single %.
			string encodestr = src;
			encodestr = encodestr.Replace("%%007","[A]");
			encodestr = encodestr.Replace("%%008","[B]");
			encodestr = encodestr.Replace("%%009","δ");
			encodestr = encodestr.Replace("%%C","φ");
			encodestr = encodestr.Replace("%%c","φ");
			encodestr = encodestr.Replace("%%D","°");
			encodestr = encodestr.Replace("%%d","°");
			encodestr = encodestr.Replace("%%P","±");
			encodestr = encodestr.Replace("%%p","±");
			encodestr = encodestr.Replace("%%%","%");
			return encodestr;
		}

		private  string GetErrorInfo(int RetValue)
		{
			// Maps a CatchProc return code to its message; codes without a case, such as 0 or 6,
			// get the generic template message.
			switch(RetValue)
			{
				//提取成功
				case 1 :
					return "提取成功";				
				case 2:
					return "为AutoCAD文件读取工具分配内存失败，一般是ADINIT.DAT版本不对，或路径不对。";
				case 3 :
					return "初始化AutoCAD文件读取工具失败，一般是ADINIT.DAT版本不对，或路径不对。";
				case 4 :
					return "读取模板文件失败。";
				case 5:
					return "定位信息不足，模板文件中定位信息项只能是2（无明细表）或5条（有明细表），或模板文件中，关键字没有或不对。";				
				case 7:
					return "读入被提取文件strFileName失败。";
				case 8 :
					return "没有找到标题栏，一般模板中标题栏定位文本不合适。";
				case 9:
					return "内存不够。";
				case 10:
					return "提取文件名为空。";
				case 11:
					return "标题栏定位文本1坐标值个数不匹配或定位文本总组数超过10。";
				case 12:
					return "标题栏定位文本2坐标值个数不匹配。";
				case 13:
					return "标题栏定位文本2坐标值个数与标题栏定位文本1坐标值个数不一样。";
				case 14:
					return "明细栏定位文本1坐标值个数不匹配或定位文本总组数超过10。";
				case 15:
					return "明细栏定位文本2坐标值个数不匹配。";
				case 16:
					return "明细栏定位文本2坐标值个数与明细栏定位文本1坐标值个数不一样。";
				case 17:
					return "没有明细栏项高信息或没有标题栏项高信息。" ;
				case 18:
					return "标题栏回写项目坐标值个数不匹配或定位文本总组数超过10。" ;
				case 19:
					return "标题栏回写项目坐标值总组数与定位文本总组数不匹配。";
				case 20:
					return "标题栏项目坐标值个数不匹配或定位文本总组数超过10。";
				case 21 :
					return "标题栏项目坐标值总组数与定位文本总组数不匹配。";
				case 22:
					return "明细栏回写项目坐标值个数不匹配或定位文本总组数超过10。" ;
				case 23:
					return "明细栏回写项目坐标值总组数与定位文本总组数不匹配。";
				case 24 :
					return "没有标题栏定位信息或关键字不对。";
				case 25:
					return "没有标题栏项目或关键字不对。";
				case 26 :
					return "打开文件或读取提取文件信息时出错。";
				case 27:
					return "提取文件内容时出错。";
				case 28:
					return "加载提取动态库时出错。";
				case 29:
					return "标题栏合并项定义不是由三段组成。";
				case 30:
					return "明细栏合并项定义不是由三段组成。";
				case 31:
					return "浮动标题栏定位文本1坐标值个数不匹配。";
				case 32:
					return "浮动标题栏定位文本2坐标值个数不匹配。";
				case 33 :
					return "浮动标题栏定位文本2坐标值个数与浮动标题栏定位文本1坐标值个数不匹配。";
				case 34:
					return "浮动标题栏高、宽信息的组数与浮动标题栏组数不匹配。";
				case 35:
					return "浮动标题栏项目坐标值个数不匹配或浮动标题栏定位文本1坐标值个数不匹配。";
				case 36 :
					return "浮动标题栏项目坐标值个数不匹配。";
				case 37:
					return "浮动标题栏没有提取项。";
				case 38:
					return "提取范围项不对。";
				case 39 :
					return "读入回写字型时加载模板出错。";
				case 40:
					return "明细栏可变宽项不对。";
				case 41 :
					return "明细表要求属性块提取且要求属性块可见，但提取项中没有可见属性项。";
				case 42 :
					return "回写字体项不对。";
				case 43:
					return "签字时出错。";
				case 44 :
					return "打开签字图片时出错，可能文件不存在或文件格式不对。";
				default:
					return "不确定错误,请检查模板文件!";
			}
		}

      /// <summary>
      /// 设定mds-catchComponent Def文件的路径，依赖于CATCH.dll的下
      /// </summary>
      private void SetMdsCatchDefPath()
      {
         // Points the extraction library's DEF search path at the folder holding this assembly;
         // failures are ignored, so construction still succeeds.
         try
         {
            string dllDir = System.Reflection.Assembly.GetExecutingAssembly().Location;
            dllDir = System.IO.Path.GetDirectoryName(dllDir);

            // 设定搜索路径
            CatchFile.SetDEFPath(dllDir);
         }
         catch
         { }
      }
		#endregion

		#endregion 2维数据提取

		#region 文档类辅助函数
		/// <summary>
		/// 处理是否为空
		/// </summary>
		/// <param name="oStr">任意字串</param>
		/// <returns>bool值</returns>
		private static bool IsInVaildString(object oStr)
		{
			// Null, DBNull and whitespace-only values count as blank; callers use this to decide
			// whether a row is added.
			if( oStr == null 
				|| oStr == System.DBNull.Value 
				|| oStr.ToString().Trim() == string.Empty )
				return true;
			else
				return false;
		}

		private static string GetAttrName(ArrayList lstAttr,string sysName)
		{
			//取出系统值对应的属性名
			foreach(AttrItem tempItem in lstAttr)
			{
				// sysName is compared as given with the upper-cased SysAttr, so a sysName
				// containing lower-case letters never matches; the first match wins, and an empty
				// string means none matched.
				if(tempItem.SysAttr.ToUpper() == sysName)return tempItem.Name;
			}
			return "";
		}

		/// <summary>
		/// 根据类名，值，表名，导入定义原型和一条记录生成对用的Id号
		/// </summary>
		/// <param name="className">Dot Name</param>
		/// <param name="itemId">Item ID</param>
		/// <param name="tableName">TableName like 'Bom,Item,ItemFile'</param>
		/// <param name="impBom">一组导入定义格式集合</param>
		/// <param name="row">一行行体</param>
		/// <returns></returns>
		private static object GetGenerateObjectId(string className,object itemId,
			string tableName,DEImportBom impBom,DataRow row)
		{
			// A new id is requested only when the value is blank, or for any value under EDMS, and
			// only if the import definition enables generation for that table. Generation errors
			// are swallowed and leave the original value. The result is normalized with
			// PSConvert.ToItemId, and null becomes an empty string.
			if( itemId==null || 
                itemId.Equals("") || 
                itemId==System.DBNull.Value || 
                itemId.ToString().Trim()==string.Empty || 
                ConstCommon.FUNCTION_EDMS )
			{
				if(
					(tableName == "Item" && impBom.IsGenIDForTitleNull )
					||(tableName == "Bom" && impBom.IsGenIDForBomNull )
					||(tableName == "ItemFile" && impBom.IsGenIDForDocTitleNull)
					)				    
				{
					//对一行数据根据制定名称的方案生成代号编号
					try
					{
						Hashtable ht = GetAttributesByDataRow(tableName,impBom,row);												
						itemId = PLItem.GetIDAtNew(className,ht);						
					}
					catch
					{}								
				}
			}
			return itemId == null ? "" : PSConvert.ToItemId( itemId.ToString() );
		}
		
        /// <summary>
		/// 获取属性集合
		/// </summary>
		/// <param name="tableName">表名</param>
		/// <param name="impBom">导入Bom定义</param>
		/// <param name="row">一条记录</param>
		/// <returns>哈希表</returns>
		private static Hashtable GetAttributesByDataRow(string tableName,DEImportBom impBom,DataRow row)
		{
			// Builds the attribute set handed to PLItem.GetIDAtNew. Document, Edoc, Link and Right
			// attributes are skipped, and Item keys by Name while Bom and ItemFile key by CName.
			// Hashtable.Add throws on a repeated key, which GetGenerateObjectId turns into no
			// generated id.
			Hashtable ht = new Hashtable();
			AttrItem item;

			if( tableName == "Item" )
			{
				foreach( object o in impBom.lstPartAttr )
				{
					item = (AttrItem)o;                    
					if ( item.TheType == AttrTypes.Document || item.TheType == AttrTypes.Edoc || item.TheType == AttrTypes.Link 
						||	item.TheType == AttrTypes.Right )
						continue;
					
					if( row.Table.Columns.Contains(item.Name))
					{
						ht.Add(item.Name,row[item.Name]);
					}
				}	
			}

			if( tableName == "Bom" )
			{
				foreach( object o in impBom.lstBomAttr )
				{
					item = (AttrItem)o;
					if ( item.TheType == AttrTypes.Document || item.TheType == AttrTypes.Edoc || item.TheType == AttrTypes.Link
						||	item.TheType == AttrTypes.Right )
						continue;

					if( row.Table.Columns.Contains(item.Name))
						ht.Add(item.CName,row[item.Name]);
				}
			}

			if( tableName == "ItemFile" )
			{
				//修复个性化规则，绑定零件信息时候无法调用零件信息问题
				string itemId = row[impBom.FileItemId] as string;
				if( itemId == null )
					return ht;

				DataRow rowPart = GetPartRow(itemId,impBom,row.Table.DataSet);
				if( rowPart == null )
					return ht;
				foreach( object o in impBom.lstDocAttr )
				{
					item = (AttrItem)o;
					if ( item.TheType == AttrTypes.Document || item.TheType == AttrTypes.Edoc || item.TheType == AttrTypes.Link
						||	item.TheType == AttrTypes.Right )
						continue;

					if( rowPart.Table.Columns.Contains(item.Name))
						ht.Add(item.CName,rowPart[item.Name]);
				}
			}
			return ht;
		}
		//获取零件行
		private static DataRow GetPartRow(string partId,DEImportBom impBom,DataSet ds)
		{
			DataRow row;
			// Item rows are searched before Bom rows, and both tables must exist in the DataSet; a
			// failure here also ends in GetGenerateObjectId's catch.
			foreach( object o in ds.Tables["Item"].Rows )
			{
				row = (DataRow)o;
				if( row[impBom.IdName] != null && row[impBom.IdName].Equals(partId) )
					return row;

			}
			foreach( object o in ds.Tables["Bom"].Rows )
			{
				row = (DataRow)o;
				if( row[impBom.BIdName] != null && row[impBom.BIdName].Equals(partId) )
					return row;
			}
			return null;
		}
		#endregion

		/// <summary>
		/// 设置二维册程用数据集
		/// </summary>
		/// <returns></returns>
		public DataSet SetDataSet()
		{
			// The old set is disposed and replaced, so any DataSet obtained earlier through Ds is
			// no longer the one being filled.
			if( ds != null ) ds.Dispose();
            ds = new DataSet();
			DataTable dtItem = new DataTable("Item");
			DataTable dtBom = new DataTable("Bom");
			DataTable dtItemFile = new DataTable("ItemFile");

            //初始新数据行是默认值为空时避免对这类型数据进行分组
            dtItem.Columns.Add("FolderOid", typeof(string));
            dtBom.Columns.Add("FolderOid", typeof(string));
            dtItemFile.Columns.Add("FolderOid", typeof(string));
            bool hasNumberAttr = false;

			// hasNumberAttr is set when any Bom attribute is of Link type.
			foreach( object o in impBom.lstBomAttr )
			{
				AttrItem bomAttr = (AttrItem)o;
				if(bomAttr.TheType == AttrTypes.Link)
					hasNumberAttr = true;
			}			

			foreach( AttrItem ai in impBom.lstPartAttr )
			{
				if( !dtItem.Columns.Contains(ai.Name))
				{
					dtItem.Columns.Add(ai.Name,typeof(string));
				}
			}
			
			// With no Link attribute and at least two Bom attributes, 父件代号 is registered through
			// impBom.AddItem before the Bom columns are built, so the column loop sees whatever
			// AddItem adds.
			if(!hasNumberAttr && impBom.lstBomAttr.Count >= 2)
			{
				impBom.AddItem("父件代号",AttrTypes.Link);
			}

			foreach( object o in impBom.lstBomAttr )
			{
				AttrItem bomAttr = (AttrItem)o;
				if( !dtBom.Columns.Contains(bomAttr.Name))
					dtBom.Columns.Add(bomAttr.Name,typeof(string));
			}
			// 源文件 is registered before the ItemFile columns are built. ItemFile gets attribute
			// columns only when there are at least two document attributes, and the FileItemId
			// column only for an All import.
			impBom.AddItem("源文件",AttrTypes.File);
			if( impBom.lstDocAttr.Count >= 2)
			{
				if(option != null && option.Import == ImportType.All)
					dtItemFile.Columns.Add(impBom.FileItemId,typeof(string));
				foreach( AttrItem ai in impBom.lstDocAttr )
				{
					if( !dtItemFile.Columns.Contains(ai.Name))
						dtItemFile.Columns.Add(ai.Name,typeof(string));
				}
			}
			ds.Tables.AddRange(new DataTable[]{dtItem,dtBom,dtItemFile});

			return ds;
		}

		/// <summary>
		/// 为文档导入设置数据集
		/// </summary>
		/// <returns></returns>
		public DataSet SetDocsDataSet()
		{
			// Builds a set that holds only ItemFile; Item and Bom are absent, so methods that read
			// those tables cannot work with this set.
			if( ds != null ) ds.Dispose();
			ds = new DataSet();
			DataTable dtItemFile = new DataTable("ItemFile");

            //初始新数据行是默认值为空时避免对这类型数据进行分组

            dtItemFile.Columns.Add("FolderOid", typeof(string));

			impBom.AddItem("源文件",AttrTypes.File);
			if( impBom.lstDocAttr.Count >= 2)
			{				
				foreach( AttrItem ai in impBom.lstDocAttr )
				{
					if( !dtItemFile.Columns.Contains(ai.Name))
						dtItemFile.Columns.Add(ai.Name,typeof(string));
				}
			}
			ds.Tables.AddRange(new DataTable[]{dtItemFile});
			return ds;

		}

		/// <summary>
		/// 清空数据集
		/// </summary>
		public void ClearDataSet()
		{
            //清空已经导入的Id号数据
            lstItemId.Clear();
			//数据集支持追加数据模式，但在连接提取零件时需将数据集清除后重写。
			ds.Relations.Clear();

			// Rows are cleared but columns are kept, so the set can be refilled with the same
			// layout; relations are dropped first.
			if( ds.Tables.Contains("Item"))
			{
                ds.Tables["Item"].Rows.Clear();
				ds.Tables["Item"].AcceptChanges();
			}
			if( ds.Tables.Contains("Bom"))
			{
                ds.Tables["Bom"].Rows.Clear();
				ds.Tables["Bom"].AcceptChanges();
			}
			if( ds.Tables.Contains("ItemFile"))
			{
                ds.Tables["ItemFile"].Rows.Clear();
				ds.Tables["ItemFile"].AcceptChanges();
			}
		}

		/// <summary>
		/// 二维异步数据源
		/// </summary>
		/// <param name="item">提取项</param>
		/// <param name="fileName">插件文件</param>
		/// <param name="folder">虚拟文件</param>
		public void FillItemData(CatchItem item,string fileName,DEFolder2 folder)
		{
			//添加对应属性值
			if( item.AttrValues[impBom.IdName] != null )
			{
				// Adds one captured drawing: its part row (once per id), its document row plus one
				// per related file, and one Bom row per captured BOM item. item.Id starts as the
				// normalized raw id and is later replaced by the generated id.
				item.Id = PSConvert.ToItemId( item.AttrValues[impBom.IdName].ToString().Trim() );
			}
			string docMainAttrName = "";
			ArrayList lstBom = new ArrayList();
			foreach(CatchBomItem bomItem in item.BomItems)
			{
				lstBom.Add(bomItem.AttrValues);				
			}			
			// Merge rules may rewrite the title values and every BOM row's values in place,
			// through the shared hashtables.
			impBom.GetMergeAttrValue(ref item.AttrValues,ref lstBom);

			// When merging changed the part id, docMainAttrName holds the merged id, and the part
			// row uses it in place of item.Id.
			if( item.AttrValues[impBom.IdName] != null && PSConvert.ToItemId(item.AttrValues[impBom.IdName].ToString()).Equals(item.Id) == false )
				docMainAttrName = PSConvert.ToItemId(item.AttrValues[impBom.IdName].ToString().Trim());

			DataTable dtItem = ds.Tables["Item"];
			DataTable dtBom = ds.Tables["Bom"];
			DataTable dtItemFile = ds.Tables["ItemFile"];

			DataColumn column;
			if( !ds.Tables["Item"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ds.Tables["Item"].Columns.Add(column);
			}
			if( !ds.Tables["Bom"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ds.Tables["Bom"].Columns.Add(column);
			}
			if( !ds.Tables["Bom"].Columns.Contains(CatchFile.ParentImportOidColumnName ) ) 
			{
				column = new DataColumn( CatchFile.ParentImportOidColumnName, typeof(string));
				ds.Tables["Bom"].Columns.Add(column);
			}
			if( !ds.Tables["ItemFile"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ds.Tables["ItemFile"].Columns.Add(column);
			}

			DataRow rowItem;
			DataRow nameRow;
			rowItem = dtItem.NewRow();
			// nameRow mirrors rowItem but keeps the pre-merge id; it is never added to the table
			// and is the source for the document merge and the document id.
			nameRow = dtItem.NewRow();
			foreach(DataColumn attrCol in dtItem.Columns)
			{
				string name = attrCol.ColumnName;
				if(name == impBom.IdName)
				{
					nameRow[name] = item.Id==null?"":item.Id;
					rowItem[name] = docMainAttrName == "" ? item.Id : docMainAttrName;
				}
				else if( item.AttrValues[name] == null || item.AttrValues[name].ToString().Trim() == "")
				{
					nameRow[name] = rowItem[name] = "";
				}
				else
				{
					nameRow[name] = rowItem[name] = item.AttrValues[name].ToString().Trim();
				}
			}

			rowItem["FolderOid"] = nameRow["FolderOid"] = folder==null? 
				Guid.Empty.ToString() : folder.Oid.ToString();
			foreach( string strSpValue in impBom.lstSpecialAttrValue )
			{
				string strName = GetAttrName(impBom.lstPartAttr,strSpValue);
				if( strName == "" ) continue;
				string strValue = impBom.GetSpeciAttrValue(strSpValue,rowItem);
				if( strValue == null || strValue == string.Empty ){
					continue;
				}
				else{
					nameRow[strName] = rowItem[strName] = strValue;
				}
			}
			// The part class is chosen from the filled row, and an unknown class stops the import
			// with an exception.
			item.ClassName = impBom.GetPartType(rowItem);			
			string label = ModelContext.MetaModel.GetClassLabel(item.ClassName);
			if( label == null || label =="" )
				throw new Exception("\r\n文件对应的零件类型"+item.ClassName
					+"还没有定义，无法导入！");
			rowItem[impBom.IdName] = item.Id = (string)GetGenerateObjectId(item.ClassName,
				rowItem[impBom.IdName],"Item",impBom,rowItem);

			// A blank final id means nothing is added for this drawing, and item.Id becomes null.
			if( IsInVaildString(item.Id) )
			{
				item.Id = null;
			}
			else
			{
				if(item.Id != null)
				{
					// Only the part row is deduplicated by id; the document and Bom rows below are
					// added on every call.
					if( !lstItemId.Contains(item.Id))
					{
						lstItemId.Add(item.Id);
						rowItem[CatchFile.ImportOidColumnName] = item.Oid.ToString();
						dtItem.Rows.Add(rowItem);					
						dtItem.AcceptChanges();
					}					
				}

				//名称属性支持
				docMainAttrName = impBom.GetDocMergeAttrValue(impBom.FIdName,nameRow);
				
				// docMainAttrName now holds the merged document name from nameRow, or is empty. It
				// supplies FileItemId and the FIdName value, and falls back to item.Id and to
				// nameRow's value when empty.
				DataRow rowItemFile = dtItemFile.NewRow();
				foreach( DataColumn col in dtItemFile.Columns )
				{
					string name = col.ColumnName;
					if( name == "源文件" )
					{
						rowItemFile["源文件"] = item.FileName;
					}
					else if( impBom.FileItemId == name )
					{
						rowItemFile[impBom.FileItemId] = docMainAttrName == "" ? item.Id : docMainAttrName;
					}
					else if( item.AttrValues[name] == null)
					{
						rowItemFile[name] = "";
					}
					else
					{
						if(name == impBom.FIdName)
						{
							rowItemFile[name] = docMainAttrName == "" ? nameRow[name].ToString().Trim() : 
								PSConvert.ToItemId( docMainAttrName.Trim() );
						}
						else
						{
							rowItemFile[name] = 
								item.AttrValues[name].ToString().Trim();
						}
					}
				}

				foreach( string strSpValue in impBom.lstSpecialAttrValue )
				{
					string strName = GetAttrName(impBom.lstDocAttr,strSpValue);
					if( strName == "" ) continue;
					string strValue = impBom.GetSpeciAttrValue(strSpValue,rowItemFile);
					if( strValue == null || strValue == string.Empty ){
						continue;
					}
					else{
						rowItemFile[strName] = strValue;
					}
				}
				rowItemFile["FolderOid"] = folder==null? 
					Guid.Empty.ToString() : folder.Oid.ToString();
				//处理OID
				rowItemFile[CatchFile.ImportOidColumnName] = item.Oid.ToString();
				// From here on docMainAttrName holds the generated document id, so the
				// related-file rows and the Bom parent id below use it, falling back to item.Id
				// only when it is empty.
				rowItemFile[impBom.FIdName] = docMainAttrName = (string)GetGenerateObjectId(impBom.DocClass,
					rowItemFile[impBom.FIdName],"ItemFile",impBom,rowItemFile);
				if( impBom.FIdName!="" &&  
					!IsInVaildString(rowItemFile[impBom.FIdName]) )
				{
					dtItemFile.Rows.Add(rowItemFile);
				}
				// Each related file gets its own ItemFile row with the same document id and the
				// same import OID as the main document row.
				if( item.RelaFilePaths != null )
				{
					//处理附加文件
					foreach(string fp in item.RelaFilePaths)
					{
						rowItemFile = dtItemFile.NewRow();
						foreach( DataColumn col in dtItemFile.Columns )
						{
							string name = col.ColumnName;
							if( name == "源文件" )
							{
								rowItemFile[name] = fp;
							}
							else if( impBom.FileItemId == name )
							{
								rowItemFile[impBom.FileItemId] = docMainAttrName == "" ? item.Id : docMainAttrName;
							}
							else if( item.AttrValues[name] == null)
							{
								rowItemFile[name] = "";
							}
							else
							{
								if(name == impBom.FIdName)
								{
									rowItemFile[name] = docMainAttrName;
								}
								else
								{
									rowItemFile[name] = 
										item.AttrValues[name].ToString().Trim();
								}
							}
						}
						rowItemFile["FolderOid"] = folder==null? 
							Guid.Empty.ToString() : folder.Oid.ToString();
						//处理OID
						rowItemFile[CatchFile.ImportOidColumnName] = item.Oid.ToString();
						if( impBom.FIdName!="" &&  
							!IsInVaildString(rowItemFile[impBom.FIdName]) )
						{
							dtItemFile.Rows.Add(rowItemFile);
						}
					}				
				}

				dtItemFile.AcceptChanges();

				DataRow rowBom;
				foreach( CatchBomItem bomItem in item.BomItems)
				{
					rowBom = dtBom.NewRow();
					foreach( DataColumn col in dtBom.Columns )
					{
						string name = col.ColumnName;
						// The parent id column gets the document id or item.Id; the other Bom
						// values are copied untrimmed from the captured row.
						if( name == impBom.PIdName )
						{
							rowBom[name] = docMainAttrName==""? item.Id : docMainAttrName;
						}
						else if( bomItem.AttrValues[name] == null )
						{
							rowBom[name] = "";
						}
						else
						{
							rowBom[name] = bomItem.AttrValues[name].ToString();
						}
					}
					foreach( string strSpValue in impBom.lstSpecialAttrValue )
					{
						string strName = GetAttrName(impBom.lstBomAttr,strSpValue);
						if( strName == "" ) continue;
						string strValue = impBom.GetSpeciAttrValue(strSpValue,rowBom);
						if( strValue == null || strValue == string.Empty ){
							continue;
						}
						else{
							rowBom[strName] = strValue;
						}
					}
					// Bom rows are added only when a child id column is configured; each one gets
					// its own Oid as its import OID and the drawing's Oid as its parent import
					// OID.
					if(impBom.BIdName!=string.Empty)
					{
						rowBom[impBom.BIdName] = 
							GetGenerateObjectId(impBom.GetPartType(rowBom),
							rowBom[impBom.BIdName],"Bom",impBom,rowBom);
						rowBom["FolderOid"] = folder==null ? 
							Guid.Empty.ToString() : folder.Oid.ToString();
						rowBom[CatchFile.ImportOidColumnName] = bomItem.Oid.ToString();
						rowBom[CatchFile.ParentImportOidColumnName ] = item.Oid.ToString();
						dtBom.Rows.Add(rowBom);
					}
				}
				dtBom.AcceptChanges();
			}
		}

		/// <summary>
		/// 插件模式-文档类
		/// </summary>
		/// <param name="fileName">文件名路径</param>
		/// <param name="folder">父文件夹</param>
		public void FillDocsItemData(string fileName,DEFolder2 folder)
		{			
			// Adds one ItemFile row per call for a file in add-in document mode, with no lstItemId
			// check.
			DataTable dtItemFile = ds.Tables["ItemFile"];
			DataColumn column;
			if( !ds.Tables["ItemFile"].Columns.Contains(CatchFile.ImportOidColumnName) )
			{
				column = new DataColumn( CatchFile.ImportOidColumnName, typeof(string));
				ds.Tables["ItemFile"].Columns.Add(column);
			}

			DataRow rowItemFile;
			rowItemFile = dtItemFile.NewRow();
			// Every column other than 源文件 and FIdName gets the file name without its extension:
			// D:\x\plan.v2.dwg gives plan.v2.
			foreach( DataColumn col in dtItemFile.Columns )
			{
				string name = col.ColumnName;
				if( name == "源文件" )
				{
					rowItemFile[name] = fileName;
				}
				else if( name != impBom.FIdName )
				{
					string strTemp = System.IO.Path.GetFileName(fileName);
					string strExt = System.IO.Path.GetExtension(fileName);
					string strName = strTemp.Substring(0,strTemp.Length - strExt.Length);
					rowItemFile[name] = strName;
				}
			}
			//对导入数据进行合并后再生成文档ID
			string strTempId = impBom.GetDocMergeAttrValue(impBom.FIdName,rowItemFile);
			if(strTempId != "") rowItemFile[impBom.FIdName] = strTempId;
			rowItemFile[impBom.FIdName] = (string)GetGenerateObjectId(
				impBom.DocClass,
				rowItemFile[impBom.FIdName],
				"ItemFile",
				impBom,
				rowItemFile);
			// If generation leaves the id blank, the file name without its extension is used, so
			// the row is always added.
			if (IsInVaildString(rowItemFile[impBom.FIdName]))
			{
				rowItemFile[impBom.FIdName] = Path.GetFileNameWithoutExtension(fileName);
			}
			rowItemFile["FolderOid"] = folder==null? 
				Guid.Empty.ToString() : folder.Oid.ToString();
			// A new OID is used because no CatchItem supplies one.
			rowItemFile[CatchFile.ImportOidColumnName] = Guid.NewGuid().ToString();
			dtItemFile.Rows.Add(rowItemFile);
			dtItemFile.AcceptChanges();
		}

       
	}

}
