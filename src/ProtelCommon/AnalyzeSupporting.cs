/*
 * Reads an XML config that names attributes and table columns, then turns one schematic record
 * into the records to import. It looks for an .xls beside the schematic with the same base name.
 * If that file is present, blank-parent rows become new schematic records, and the other rows are
 * merged into the BOM items of the root whose part id they name. A PCB record is then added for
 * each schematic whose PCB id names an existing .pcb file in the same folder. Without a usable
 * table, only the original record is tagged and an optional PCB record is appended. Each public
 * call rebuilds the static instance, so config fields and the merged-Oid list start fresh.
 */
using System;
using System.Collections;
using DataFileProvider;
using System.IO;
using System.Xml;
using Selleno.DraveLio.PLL.Product2;
using System.Data;

namespace ProtelCommon
{
	/// <summary>
	/// Protel文档附表处理类
	/// </summary>
	public class AnalyzeSupporting
	{
		/// <summary>
		/// 单实例
		/// </summary>
		static AnalyzeSupporting instance;
		
		/// <summary>
		/// 配制文件中的图号属性
		/// </summary>
		string documentIdAttr = "";

		/// <summary>
		/// 处理后图的类型
		/// </summary>
		string documentType = "";

		/// <summary>
		/// 配制文件中的PCB图号属性
		/// </summary>
		string pcbDocumentIdAttr = "";

		/// <summary>
		/// 配制文件中的原理图号属性
		/// </summary>
		string schDocumentIdAttr = "";

		/// <summary>
		/// 配制文件中的汇总项名
		/// </summary>
		string unitAttrName = "";

		/// <summary>
		/// 配制文件中的不参加汇总项名集合
		/// </summary>
		ArrayList unUnitColumns = new ArrayList();

		/// <summary>
		/// 配制文件中的合并属性名
		/// </summary>
		string mergeAttr = "";

		/// <summary>
		/// 配制文件中的数量属性名
		/// </summary>
		string countAttr = "";

		/// <summary>
		/// 配制文件中的零件代号名
		/// </summary>
		string partIdAttr = "";

		/// <summary>
		/// 配制文件中的附表零件代号列名
		/// </summary>
		string tabPartIdAttr = "";

		/// <summary>
		/// 配制文件中的附表父件代号列名
		/// </summary>
		string tabParentIdAttr = "";

		/// <summary>
		/// 配制文件中的附表位置列名
		/// </summary>
		string tabPostionAttr = "";

		/// <summary>
		/// 附表项名集合
		/// </summary>
		ArrayList bomAttrs = new ArrayList();

		/// <summary>
		/// 附表列集合
		/// </summary>
		ArrayList excelBomColumns = new ArrayList();

		/// <summary>
		/// 已经合并过的明细项OID集合
		/// </summary>
		private ArrayList mergeBomOids = new ArrayList();

		/// <summary>
		/// 解析配制文件
		/// </summary>
		/// <param name="configFilePath">配制文件</param>
		public AnalyzeSupporting(string configFilePath)
		{
			// All attribute-name fields are filled here before any analysis method reads them;
			// each one stays "" when its tag is missing or empty.
			ParseConfigFile(configFilePath);
		}

		/// <summary>
		/// 解析config配制文件
		/// </summary>
		/// <param name="configFilePath">配制文件路径</param>
		private void ParseConfigFile(string configFilePath)
		{
			XmlDocument doc = new XmlDocument(); 
			// With no resolver, loading the config does not fetch external DTDs or entities.
			doc.XmlResolver = null;
						
			try
			{
				doc.Load(configFilePath);
				XmlElement ele = null;

				//合并项
				XmlNodeList list = doc.GetElementsByTagName("合并项");
				// Only the first element with this tag is used; when the tag is absent, list[0]
				// yields null, and the null check leaves the field at "".
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					mergeAttr = ele.InnerText.Trim();
				}

				//数量
				list = doc.GetElementsByTagName("数量");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					countAttr = ele.InnerText.Trim();
				}

				//图号
				list = doc.GetElementsByTagName("图号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					documentIdAttr = ele.InnerText.Trim();
				}

				//附表原理图号
				list = doc.GetElementsByTagName("附表原理图号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					schDocumentIdAttr = ele.InnerText.Trim();
				}

				//附表Pcb图号
				list = doc.GetElementsByTagName("附表PCB图号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					pcbDocumentIdAttr = ele.InnerText.Trim();
				}

				//图档类型名
				list = doc.GetElementsByTagName("图档类型");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					documentType = ele.InnerText.Trim();
				}

				//零件代号
				list = doc.GetElementsByTagName("零件代号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					partIdAttr = ele.InnerText.Trim();
				}

				//附表零件代号列名
				list = doc.GetElementsByTagName("附表零件代号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					tabPartIdAttr = ele.InnerText.Trim();
				}

				//附表父件代号列名
				list = doc.GetElementsByTagName("附表父件代号");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					tabParentIdAttr = ele.InnerText.Trim();
				}

				//附表列合并项
				list = doc.GetElementsByTagName("附表列合并项");
				ele = (XmlElement)list[0];
				// This element is read through its attributes rather than its text: 合并值列名 names
				// the attribute that receives the concatenated column text.
				if (ele != null && ele.HasAttribute("合并值列名"))
				{
                    unitAttrName = ele.GetAttribute("合并值列名");
				}

				if (ele != null && ele.HasAttribute("非合并列"))
				{
                    // The value is split on ';' without trimming, so "A;B" gives ["A","B"], while
                    // "A; B" keeps " B" and a trailing ';' adds an empty entry.
                    unUnitColumns = new ArrayList(ele.GetAttribute("非合并列").Split(new string[] { ";" }, StringSplitOptions.None));
				}
                
				//附表位置
				list = doc.GetElementsByTagName("附表位置");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					tabPostionAttr = ele.InnerText.Trim();
				}

				//明细表项与附表列对应关系
				list = doc.GetElementsByTagName("明细表项与附表列对应关系");
				ele = (XmlElement)list[0];
				if (ele != null && ele.InnerText != "")
				{
					string corr = ele.InnerText.Trim();
					if (corr == "")
					{
						return;
					}
					// The text is a list of pairs, e.g. "位号,Designator;型号,Model" gives bomAttrs
					// ["位号","型号"] and excelBomColumns ["Designator","Model"].
					string[] corrs = corr.Split(new string[]{";"},StringSplitOptions.None);
					if (corrs == null || corrs.Length == 0)
					{
						return;
					}

					// Both lists are cleared and filled together, and entries without exactly two
					// non-blank parts are dropped, so index i in one always matches index i in the
					// other for MergeBom.
					bomAttrs.Clear();
					excelBomColumns.Clear();
					foreach (string temp in corrs)
					{
						string[] entry = temp.Split(new string[]{","},StringSplitOptions.None);
						if (entry.Length == 2 && entry[0].Trim() != "" && entry[1].Trim() != "")
						{
							bomAttrs.Add(entry[0].Trim());
							excelBomColumns.Add(entry[1].Trim());
						}
					}
				}
			}
			catch (Exception e)
			{
				// Any load or parse error is rethrown as a plain Exception whose message names
				// ImportAddin.xml; only the inner Message text is kept.
				throw new Exception("解析Protel提取配置文件（ImportAddin.xml）出错。\n请检查是否正确部署该文件。\n错误的具体原因为：" + e.Message);
			}
		}

		/// <summary>
		/// 解析并返回附表内容
		/// </summary>
		/// <returns></returns>
		private CatchItem[] Analyze(DataTable tab, CatchItem schInfo)
		{
			// Rows are handled in table order: a root row becomes a new schematic record, and a
			// child row looks for its root only among records already built, so a child row above
			// its root row finds no root and is skipped.
			ArrayList catchItems = new ArrayList();

			//获取附表文件全路径
			string supporingFile = Path.GetDirectoryName(schInfo.FileName)
				+ "\\" + Path.GetFileNameWithoutExtension(schInfo.FileName) + ".xls";
			// The schematic and its .xls table are attached as related files to every root record
			// built from this table.
			ArrayList schRelaFiles = new ArrayList(2);
			schRelaFiles.Add(schInfo.FileName);
			schRelaFiles.Add(supporingFile);

            CatchItem catchItem;
			for (int i = 0; i < tab.Rows.Count; i++)
			{
				DataRow row = tab.Rows[i];
				//根器件记录
				if (IsRootRow(row))
				{
					catchItem = CreateSchInfo(schInfo, row, schRelaFiles);
					catchItems.Add(catchItem);
				}
				//明细表中的项
				else
				{
					// The child row's parent-id cell is matched against the part-id attribute of
					// earlier root records.
					CatchItem rootCatchItem = GetRootSchInfo(
						GetRowValue(tabParentIdAttr, row), catchItems);
					if (rootCatchItem != null)
					{
						SetBomItem(rootCatchItem, row);
					}
				}
			}

			// PCB records are appended after all schematic records, so every root's BOM merging is
			// done before any root is cloned into a PCB record.
			CatchItem[] pcbCatchItems = CreatePcbInfos(catchItems);
			if (pcbCatchItems != null)
			{
				catchItems.AddRange(pcbCatchItems);
			}
			return (CatchItem[])catchItems.ToArray(typeof(CatchItem)); 
		}

		/// <summary>
		/// 获取DataRow行中列值的字符串
		/// </summary>
		/// <param name="row">表的DataRow行</param>
		/// <param name="attrName">属性名</param>
		/// <returns></returns>
		private string GetRowValue(string attrName, DataRow row)
		{
			// Blank cells hold DBNull, whose ToString is "", so empty cells and whitespace-only
			// cells both come back as "".
			if (row[attrName] != null)
			{
				return row[attrName].ToString().Trim();
			}
			return "";
		}

		/// <summary>
		/// 判断附表中的行是否为根器件项
		/// </summary>
		/// <param name="row"></param>
		/// <returns></returns>
		private bool IsRootRow(DataRow row)
		{
			// A row counts as a root device exactly when its parent-id cell is blank.
			return GetRowValue(tabParentIdAttr, row) == "";
		}

		/// <summary>
		/// 设置原理图品信息记录
		/// </summary>
		/// <param name="schInfo">原理图品信息记录</param>
		/// <returns></returns>
		private CatchItem SetSchInfo(CatchItem schInfo)
		{
			// The record is tagged only when the schematic-id attribute has a non-empty value;
			// otherwise it is returned untouched. The same object is changed and returned.
			if (schDocumentIdAttr != "" 
				&& schInfo.AttrValues[schDocumentIdAttr] != null
				&& schInfo.AttrValues[schDocumentIdAttr].ToString() != "")
			{
				if (documentIdAttr != "")
				{
					schInfo.AttrValues[documentIdAttr] = 
						schInfo.AttrValues[schDocumentIdAttr] == null ? "" : schInfo.AttrValues[schDocumentIdAttr].ToString();
				}
				if (documentType != "")
				{
					schInfo.AttrValues[documentType] = "原理图";
				}
			}
			return schInfo;
		}

		/// <summary>
		/// 解析附表结果创建原理图记录
		/// </summary>
		/// <param name="schInfo">原来原理图记录</param>
		/// <param name="row">表记录</param>
		/// <returns></returns>
		private CatchItem CreateSchInfo(CatchItem schInfo, DataRow row, ArrayList schFiles)
		{
			// After the clone, the attributes are cleared, so the new root's attribute values come
			// only from the table row plus the tags set below.
			CatchItem item = schInfo.Clone();
			item.AttrValues.Clear();
			string attrValue = "";
			foreach (DataColumn col in row.Table.Columns)
			{
				//不合并列
				if (unUnitColumns.Contains(col.ColumnName))
				{
					item.AttrValues[col.ColumnName] = row[col.ColumnName] == null ? "" : row[col.ColumnName];
				}
				else
				{
					// Each column not in the non-merge list adds "name:value\r\n", e.g. 代号=X, 名称=Y
					// gives "代号:X\r\n名称:Y\r\n"; a DBNull cell still adds "name:" because DBNull is
					// not null.
					attrValue += (row[col.ColumnName] != null ? col.ColumnName + ":" + row[col.ColumnName] + "\r\n" : "");
				}
			}
			if (unitAttrName != "")
			{
				item.AttrValues[this.unitAttrName] = attrValue;
			}
			if (documentIdAttr != "")
			{
				// Because the attributes were cleared above, the schematic id is found only if a
				// table column with that name is in the non-merge list and was copied
				// individually.
				item.AttrValues[documentIdAttr] = 
					item.AttrValues[schDocumentIdAttr] == null ? "" : item.AttrValues[schDocumentIdAttr].ToString();
			}
			if (documentType != "")
			{
				item.AttrValues[documentType] = "原理图";
			}
            item.RelaFilePaths = (string[])schFiles.ToArray(typeof(string));
			return item;
		}

		/// <summary>
		/// 解析附表结果创建印制板记录
		/// </summary>
		/// <param name="schInfo">原理图记录</param>
		/// <returns></returns>
		private CatchItem CreatePcbInfo(CatchItem schInfo)
		{
			// The PCB path is the schematic folder plus the PCB-id value plus ".pcb", e.g. id
			// "P01" beside C:\d\a.sch gives C:\d\P01.pcb; no record is made unless that file
			// exists.
			CatchItem pcbInfo = null;

			if (pcbDocumentIdAttr != "" 
				&& schInfo.AttrValues[pcbDocumentIdAttr] != null
				&& schInfo.AttrValues[pcbDocumentIdAttr].ToString() != "")
			{
				string pcbFilePath = Path.GetDirectoryName(schInfo.FileName)
					+ "\\" + schInfo.AttrValues[pcbDocumentIdAttr].ToString() + ".pcb";

				if (File.Exists(pcbFilePath))
				{
					pcbInfo = schInfo.Clone();
					pcbInfo.FileName = pcbFilePath;

					// A PCB record carries no related files, its document id is taken from the
					// PCB-id attribute, and its BOM list is emptied.
					pcbInfo.RelaFilePaths = null;
					if (documentIdAttr != "")
					{
						pcbInfo.AttrValues[documentIdAttr] = 
							pcbInfo.AttrValues[pcbDocumentIdAttr] == null ? "" : pcbInfo.AttrValues[pcbDocumentIdAttr].ToString();
					}
					if (documentType != "")
					{
						pcbInfo.AttrValues[documentType] = "Pcb图";
					}
					//印制板记录不包括明细表
					if (pcbInfo.BomItems != null)
					{
						pcbInfo.BomItems.Clear();
					}
				}
			}
			return pcbInfo;
		}

		/// <summary>
		/// 解析附表结果创建印制板记录
		/// </summary>
		/// <param name="schInfos">附表处理后原理图记录集合</param>
		/// <returns></returns>
		private CatchItem[] CreatePcbInfos(ArrayList schInfos)
		{
			// Returns null for a null or empty input; otherwise it returns an array that may be
			// empty when no PCB file is found.
			if (schInfos == null || schInfos.Count == 0)
			{
				return null;
			}

			ArrayList temps = new ArrayList();
			foreach (CatchItem schInfo in schInfos)
			{
				if (schInfo == null)
				{
					continue;
				}
                CatchItem pcbInfo = CreatePcbInfo(schInfo);
                if (pcbInfo != null)
                {
                    temps.Add(pcbInfo);
                }
			}
			return (CatchItem[])temps.ToArray(typeof(CatchItem));
		}

		/// <summary>
		/// 根据零件代号获取原理图记录
		/// </summary>
		/// <param name="parentId">父件零件代号</param>
		/// <param name="schInfos">已解析的原理图记录集合</param>
		/// <returns></returns>
		private CatchItem GetRootSchInfo(string parentId, ArrayList schInfos)
		{
			// The first root whose trimmed part id equals parentId wins; roots with a blank part
			// id never match, so an empty parentId finds nothing.
			for (int i = 0; i < schInfos.Count; i++)
			{
				CatchItem sch = (CatchItem)schInfos[i];
				if (sch.AttrValues[partIdAttr] != null 
					&& sch.AttrValues[partIdAttr].ToString().Trim() != ""
					&& sch.AttrValues[partIdAttr].ToString().Trim() == parentId)
				{
					return sch;
				}
			}
			return null;
		}

		/// <summary>
		/// 为原理图记录创建明细表项
		/// </summary>
		/// <param name="schInfo">原理图记录</param>
		/// <param name="row">表示的行</param>
		private void SetBomItem(CatchItem schInfo, DataRow row)
		{
			// A row without a position value merges into nothing.
			string tabPostion = GetRowValue(tabPostionAttr, row);
			if (tabPostion == "")
			{
				return;
			}
			// Positions are split on single spaces, so "R1  R2" yields an empty entry that must
			// also match for a comparison to succeed.
			string[] tabPostions = tabPostion.Split(new string[] { " " }, StringSplitOptions.None);
				
			// Every BOM item whose position set matches is merged, so one row can update several
			// items; MergeBom puts any replacement back at the same index, so the count and this
			// loop's index stay valid.
			for (int i = 0; i < schInfo.BomItems.Count; i++)
			{
				CatchBomItem bomInfo = schInfo.BomItems[i] as CatchBomItem;
				if (bomInfo == null)
				{
					continue;
				}
				string bomPostion = bomInfo.AttrValues[mergeAttr] == null ? "" : bomInfo.AttrValues[mergeAttr].ToString();
				if (bomPostion == "")
				{
					continue;
				}
				
				string[] bomPostions = bomPostion.Split(new string[] { " " }, StringSplitOptions.None);
					
				//如果位置信息相匹配
				if (ComparePostion(tabPostions, bomPostions))
				{
					MergeBom(schInfo, bomInfo, row);
				}
			}
		}

		/// <summary>
		/// 合并数据到明细项中
		/// </summary>
		/// <param name="schInfo">原理图记录</param>
		/// <param name="bomInfo">明细项</param>
		/// <param name="row">表示的行</param>
		private void MergeBom(CatchItem schInfo, CatchBomItem bomInfo, DataRow row)
		{
			// The first merge of an item writes into it directly; when its Oid is already listed,
			// the item is taken out and cloned, and the clone is written and reinserted at the
			// same index.
			CatchBomItem temp = null;
			int index = -1;
			//合并多个位号每个位号对应的项时，需要克隆原始记录
			if (mergeBomOids.Contains(bomInfo.Oid))
			{
				index = schInfo.BomItems.IndexOf(bomInfo);
				schInfo.BomItems.Remove(bomInfo);
				temp = bomInfo.Clone();
				bomInfo = temp;
			}
			string attrValue = "";
			foreach (DataColumn col in row.Table.Columns)
			{
				//不合并列
				if (unUnitColumns.Contains(col.ColumnName))
				{
					bomInfo.AttrValues[col.ColumnName] = row[col.ColumnName] == null ? "" : row[col.ColumnName];
				}
				else
				{
					attrValue += (row[col.ColumnName] != null ? col.ColumnName + ":" + row[col.ColumnName] + "\r\n" : "");
				}
			}
			// The concatenated text of the merged columns is stored under the configured
			// merge-value attribute name.
			bomInfo.AttrValues[unitAttrName] = attrValue;

			// For each configured pair, a non-blank table cell overwrites the mapped BOM
			// attribute; blank or DBNull cells leave the existing value in place.
			for (int i = 0; i < excelBomColumns.Count; i++)
			{
				if (row[excelBomColumns[i].ToString()] != null
					&& row[excelBomColumns[i].ToString()].ToString() != "")
				{
					bomInfo.AttrValues[bomAttrs[i].ToString()] = row[excelBomColumns[i].ToString()];
				}
			}
			if (temp != null)
			{
				schInfo.BomItems.Insert(index, temp);
			}
			
			// Recording the Oid sends any later matching row for this item through the clone path
			// above; the list lives in the instance, so it resets on each public call.
			mergeBomOids.Add(bomInfo.Oid);
		}

		/// <summary>
		/// 比较附表记录与明细项中的位置信息
		/// </summary>
		/// <param name="tabPositons">附表记录的位置</param>
		/// <param name="bomPostions">明细项中位置信息</param>
		/// <returns></returns>
		private bool ComparePostion(string[] tabPositons, string[] bomPostions)
		{
			//数目不相等返回false
			if (tabPositons.Length != bomPostions.Length)
			{
				return false;
			}

			// Order is ignored: "R1 R2" matches "R2 R1", but "R1" never matches "R1 R2" because
			// the counts differ.
			ArrayList tabs = new ArrayList(tabPositons);
			foreach (string bom in bomPostions)
			{
				if (!tabs.Contains(bom))
				{
					return false;
				}
			}
			
			return true;
		}

		/// <summary>
		/// 无法解析附表时解析并返回附表内容
		/// </summary>
		/// <returns></returns>
		private CatchItem[] AnalyzeNoTableInfo( CatchItem schInfo)
		{
            // Used when there is no table or the table yields no records; it returns [schematic]
            // or [schematic, PCB].
            CatchItem[] items = null;

            //设置原理图信息
            schInfo = instance.SetSchInfo(schInfo);

			//判断印制板记录
			CatchItem pcbInfo = instance.CreatePcbInfo(schInfo);
			if (pcbInfo != null)
			{
				items = new CatchItem[2];
                items[0] = schInfo;
				items[1] = pcbInfo;
			}
			else
			{
				items = new CatchItem[1];
                items[0] = schInfo;
			}
			return items;
		}

		/// <summary>
		/// 解析附表
		/// </summary>
		/// <param name="schInfo">原理图记录</param>
		/// <returns></returns>
        public static CatchItem[] AnalyzeSupportingTable(CatchItem schInfo, string configFilePath)
		{
			// A null record returns null before the config is read.
			if (schInfo == null)
			{
				return null;
			}

			try
			{
				//初始化各变量
                instance = new AnalyzeSupporting(configFilePath);

				//配制文件中图号必须存在
				if (instance.documentIdAttr == "")
				{
					return null;
				}

				string schFilePath = schInfo.FileName;
                //获取附表信息
                string supporingFile = Path.GetDirectoryName(schFilePath)
                    + "\\" + Path.GetFileNameWithoutExtension(schFilePath) + ".xls";
				// A missing .xls is not an error; the record falls back to plain schematic/PCB
				// tagging.
				if (!File.Exists(supporingFile))
				{
					return instance.AnalyzeNoTableInfo(schInfo);
				}

				DataTable tab = null;
				// The table is read with sheet index 0 and returned through the out parameter.
				ExcelProvider.GetExcelData(supporingFile, 0, out tab);
                CatchItem[] catchItems = instance.Analyze(tab, schInfo);
				// A table with no root rows, such as one with only child rows, gives an empty
				// result and takes the same fallback as a missing table.
				if (catchItems == null || catchItems.Length == 0)
				{
					return instance.AnalyzeNoTableInfo(schInfo);
                }
				return catchItems;
			}
			catch (Exception e)
			{
				// Any failure, including config errors, is rethrown with the schematic file name
				// in front of the message.
				throw new Exception(schInfo.FileName + "附表提取:" + e.Message);
			}
		}
	}
}
