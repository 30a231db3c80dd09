using System;
using System.Collections;

using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;

using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Product;

using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.LifeCycle;
using Selleno.DraveLio.PLL.Product2;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PSConvert 的摘要说明。
	/// </summary>
	public class PSConvert
	{
		public PSConvert()
		{
		}

		/// <summary>
		/// Trims the id and, unless Environment.PLSystemParam.ParameterIDCaseSensitive is set,
		/// upper-cases it: " ab1 " becomes "AB1". Null passes through as null.
		/// </summary>
		public static string ToItemId(string str_id)
		{
			if(str_id==null)
				return null;
			else if(Environment.PLSystemParam.ParameterIDCaseSensitive)
				return (str_id.Trim());
			else
				return (str_id.Trim().ToUpper());
		}
		
		/// <summary>
		/// Accepts Y, y or 1 as true and N, n or 0 as false; any other character throws.
		/// </summary>
		public static bool ToBoolean(char ch)
		{
			if(ch=='Y'||ch=='y'||ch=='1')
				return true;
			else if(ch=='N'||ch=='n'||ch=='0')
				return false;
			else
				throw new Exception("非法参数");
		}

		public static bool ToBoolean(string str)
		{
			// Matching is done after trimming and upper-casing, so " yes " and "True" both give
			// true; a null string throws from Trim.
			str=str.Trim().ToUpper();
			if(str=="Y"||str=="T"||str=="1"||str=="TRUE"||str=="YES")
				return true;
			else if(str=="N"||str=="F"||str=="0"||str=="FALSE"||str=="NO")
				return false;
			else
				throw new Exception("非法参数");
		}

		public static bool ToBoolean(object obj)
		{
			// Dispatches on the exact runtime type, so only string and char are accepted; other
			// types throw, and null throws from GetType.
			if(obj.GetType()==typeof(string))
				return ToBoolean((string)obj);
			else if(obj.GetType()==typeof(char))
				return ToBoolean((char)obj);
			else
				throw new Exception("非法参数");
		}

   

		/// <summary>
		/// Only the four listed states have labels; any other state returns null.
		/// </summary>
		public static string ToString(ItemState state)
		{
			switch(state)
			{
				case ItemState.InBox:
					return "检入";

				case ItemState.OutBox:
					return "检出";

				case ItemState.Released:
					return "定版";

				case ItemState.Riped:
					return "废弃";

			}

			return null;
		}


		/// <summary>
		/// Lenient parse: null or whitespace-only text gives null and an unknown attribute throws
		/// ProductException, but bad values fall back to defaults instead of throwing.
		/// </summary>
		public static object String2Attribute(string str,string className,string attrName)
		{
			if(str==null)
				return null;
			str=str.Trim();
			if(str=="")
				return null;
			DEMetaAttribute attr=ModelContext.MetaModel.GetAttribute(className,attrName);
			if(attr==null)
				throw new ProductException("无法找到类"+className+"的属性"+attrName);
			switch(attr.DataType)
			{
				case DataType.String:
					return str;
				case DataType.FixString:
				case DataType.ByteArray:
					// Over-long FixString or ByteArray text is cut to attr.Size: with Size 4,
					// "ABCDEF" becomes "ABCD".
					if(str.Length>attr.Size)
						return str.Substring(0,attr.Size);
					return str;						
				case DataType.DateTime:
					try
					{
						return DateTime.Parse(str);
					}
					catch
					{
						// Unparsable dates become the current time.
						return DateTime.Now;
					}
				case DataType.Decimal:
					try
					{
						return decimal.Parse(str);
					}
					catch
					{
						// Unparsable decimals give 0.
						return 0;
					}
				case DataType.Guid:
					try
					{
						Guid guid=new Guid(str);
						// Valid Guid text is returned as the 16-byte array from ToByteArray; text
						// that won't parse yields Guid.Empty.
						return guid.ToByteArray();
					}
					catch
					{
						return Guid.Empty;
					}
				case DataType.Int16:
					try
					{
						return short.Parse(str);
					}
					catch
					{
						return 0;
					}
				case DataType.Int32:
					try
					{
						return int.Parse(str);
					}
					catch
					{
						return 0;
					}
				case DataType.Int64:
					try
					{
						return long.Parse(str);
					}
					catch
					{
						return 0;
					}
				default:
					return str;
			}
		}

		/// <summary>
		/// Strict parse: only trailing white-space is removed, since TrimEnd with an empty array
		/// trims white-space; over-long FixString or ByteArray text and any parse error end in an
		/// Exception naming attr.Label.
		/// </summary>
		public static object String2Attribute(string str,DEMetaAttribute attr)
		{
			if(str==null)
				return null;
			str=str.TrimEnd(new char[0]);
			if(str=="")
				return null;
			try
			{
				switch(attr.DataType)
				{
					case DataType.String:
						return str;
					case DataType.FixString:					
						if(str.Length>attr.Size)						
							throw new ProductException();
						return str;	
					case DataType.ByteArray:
						if(str.Length>attr.Size)						
							throw new ProductException();
						return str;					
					case DataType.DateTime:
						return DateTime.Parse(str);
					case DataType.Decimal:						
						return decimal.Parse(str);
					case DataType.Guid:
						Guid guid=new Guid(str);
						return guid.ToByteArray();
					case DataType.Int16:						
						return short.Parse(str);
					case DataType.Int32:						
						return int.Parse(str);
					case DataType.Int64:						
						return long.Parse(str);
					default:
						return str;
				}
			}
			catch
			{
				throw new Exception(attr.Label+"的类型错误");
			}
		}

		/// <summary>
		/// Guid attributes arrive as byte arrays and are shown as Guid text; a value that is not a
		/// 16-byte array shows the empty Guid text. Null gives an empty string.
		/// </summary>
		public static string Attribute2String(object obj,DEMetaAttribute attr)
		{
			if(obj==null)
				return "";
			switch(attr.DataType)
			{				
				case DataType.Guid:
					try
					{
						Guid g=new Guid((byte[])obj);
						return g.ToString();										
					}
					catch
					{
						Guid g=Guid.Empty;
						return g.ToString();										
					}
				default:
					return obj.ToString();
			}
		}

		public static string Attribute2String(object obj)
		{
			if(obj==null)
				return "";
			return obj.ToString();
		}

		public static string ToString(string attrClass,string attrName,object attrValue)
		{
			if(attrValue==null || attrValue.Equals(System.DBNull.Value) )
				return "";
			
			switch(attrClass)
			{
				case "M":
					// attrName is prefixed with the class code so "CLASS" under "M" matches
					// "M.CLASS".
					attrName=attrClass+"."+attrName;
					switch(attrName)
					{
						case "M.CLASS":
							return ModelContext.MetaModel.GetClassLabel(attrValue.ToString());
						case "M.HOLDER":
							// The holder oid is parsed from the value's text; the empty Guid shows
							// as an empty string, any other resolves to a principal name.
							Guid holder=new Guid(attrValue.ToString());
							if(holder!=Guid.Empty)
								return PrincipalRepository.GetPrincipalName(holder);
							return "";
						case "M.PHASE":
							Guid phase=new Guid(attrValue.ToString());
							if(phase!=Guid.Empty)
								return PLLifeCycle.GetPhaseName(phase);
							return "";
						default:
							if(attrValue is DateTime)
								return ((DateTime)attrValue).ToShortDateString();
							return Convert.ToString(attrValue);
					}
				case "R":
					attrName=attrClass+"."+attrName;
					switch(attrName)
					{
						case "R.CREATOR":
						case "R.RELEASER":
							Guid creator=new Guid(attrValue.ToString());
							if(creator!=Guid.Empty)
								return PrincipalRepository.GetPrincipalName(creator);
							return "";
						default:
							if(attrValue is DateTime)
								return ((DateTime)attrValue).ToShortDateString();
							return Convert.ToString(attrValue);
					}
				case "I":
					attrName=attrClass+"."+attrName;
					switch(attrName)
					{
						case "I.CREATOR":
							Guid creator=new Guid(attrValue.ToString());
							if(creator!=Guid.Empty)
								return PrincipalRepository.GetPrincipalName(creator);
							return "";
						default:
							if(attrValue is DateTime)
								return ((DateTime)attrValue).ToShortDateString();
							return Convert.ToString(attrValue);
					}
				case "S":
					attrName=attrClass+"."+attrName;
					switch(attrName)
					{
						case "S.RIGHTREVISION":
							// A right revision of 0 shows the latest-version label; 3 shows "3".
							int rev=Convert.ToInt32(attrValue);
							if(rev==0)
								return "最新版本";
							return rev.ToString();
						default:
							if(attrValue is DateTime)
								return ((DateTime)attrValue).ToShortDateString();
							return Convert.ToString(attrValue);
					}
				default:					
					if(attrValue is DateTime)
						return ConvertDateTimeToString(attrClass,attrName,attrValue);
					return Convert.ToString(attrValue);				
			}
		}

		#region 转换之BizItem
		public static DESmartBizItem ToSmartBizItem(IBizItem item)
		{			
			return item.ToSmartBizItem();
		}

		/// <summary>
		/// Keeps the input order and length, one smart item per element.
		/// </summary>
		public static DESmartBizItem[] ToSmartBizItems(IBizItem[] items)
		{			
			DESmartBizItem[] sitems=new DESmartBizItem[items.Length];
			int i=0;
			foreach(IBizItem item in items)
				sitems[i++]=item.ToSmartBizItem();
			return sitems;
		}

		/// <summary>
		/// A DEBusinessItem is returned as is, a DERelationBizItem yields its wrapped BizItem, and
		/// a DESmartBizItem is fetched by master, revision and iteration oid in Normal mode; any
		/// other type gives null.
		/// </summary>
		public static DEBusinessItem ToBizItem(IBizItem item,Guid viewOid,Guid userOid)
		{
			if(item is DEBusinessItem)
				return item as DEBusinessItem;
			else if(item is DESmartBizItem)
			{
				return PLItem.Agent.GetBizItem(((DESmartBizItem)item).MasterOid,((DESmartBizItem)item).RevOid,((DESmartBizItem)item).IterOid,viewOid,userOid,BizItemMode.Normal) as DEBusinessItem;
			}
			else if(item is DERelationBizItem)
			{
				return (item as DERelationBizItem).BizItem;
			}
			return null;
		}

		/// <summary>
		/// Result order differs from input: business and relation items come first in input order,
		/// then all smart items fetched in one batch call. The three oid lists are filled in step,
		/// so index i of each belongs to the same item. Items of other types are dropped.
		/// </summary>
		public static DEBusinessItem[] ToBizItems(IBizItem[] items,Guid viewOid,Guid userOid)
		{
			if( items==null||items.Length==0 )
				return new DEBusinessItem[]{};

			ArrayList master=new ArrayList();
			ArrayList revision=new ArrayList();
			ArrayList iteration=new ArrayList();
			ArrayList biz=new ArrayList();
			foreach(IBizItem item in items)
			{
				if(item is DEBusinessItem)
				{
					biz.Add(item);
				}
				else if(item is DESmartBizItem)
				{
					master.Add(((DESmartBizItem)item).MasterOid);
					revision.Add(((DESmartBizItem)item).RevOid);
					iteration.Add(((DESmartBizItem)item).IterOid);
				}
				else if(item is DERelationBizItem)
				{
					biz.Add((item as DERelationBizItem).BizItem);
				}
			}
			if(master.Count>0)
			{
				ArrayList bizItems=PLItem.Agent.GetBizItems(master,revision,iteration,viewOid,userOid,BizItemMode.Normal);
				if(bizItems!=null)
					biz.AddRange(bizItems);
			}
			// ToArray with typeof(DEBusinessItem) needs every collected element to be that type.
			return (DEBusinessItem[])biz.ToArray(typeof(DEBusinessItem));


		}
		#endregion

		/// <summary>
		/// Carries the master oid and class name, with the revision number as text in OptionalStr1.
		/// </summary>
		public static ObjectInfoForBPM ToBPMObject(IBizItem item)
		{
			ObjectInfoForBPM obj = new ObjectInfoForBPM(item.MasterOid,item.ClassName);
			obj.OptionalStr1 = item.RevNum.ToString();
			return obj;
		}

		/// <summary>
		/// 不要轻易改动这个函数
		/// </summary>
		private static string ConvertDateTimeToString(string clsname,string attrname,object o_value)
		{		
			DEMetaAttribute ex_attr = null;
			if(o_value == null)
				return "";

			string str_value="";
			// This year-month-day pattern is used unless the extended attribute supplies a
			// non-empty editor format.
			string str_formate = "yyyy年MM月dd日";			
			//取得属性,拿到Oid.
			DEMetaAttribute attr = ModelContext.MetaModel.GetAttribute(clsname,attrname);

			// Without attribute metadata the value's own ToString is returned.
			if(attr == null)
				return o_value.ToString();

			ex_attr = ModelContext.GetExAttributeByOid(clsname,attr.Oid);
						
			if(ex_attr!=null&&ex_attr.GetEditorSetup().format!=null&&ex_attr.GetEditorSetup().format.Length>0)
			{
				str_formate = ex_attr.GetEditorSetup().format;
				//早期的代码是调用C#函数进行格式化。
				//"y年m月d日"被修改为“YYYY年mm月dd日”，但是为了兼容旧数据，
				//暂时不修改程序代码中的格式化代码。
				str_formate = str_formate.Replace("Y","y");
				// Upper-case Y, D and S are lowered so the .NET custom format reads year, day and
				// second, while M stays upper as month: "YYYY-MM-DD" becomes "yyyy-MM-dd".
				str_formate = str_formate.Replace("D","d");
				str_formate = str_formate.Replace("S","s");
			}

			System.DateTime dt_value = System.DateTime.Now;
			try
			{
				// A value that cannot convert to DateTime gives an empty string.
				dt_value = System.Convert.ToDateTime(o_value);
			}
			catch
			{
				return "";
			}
			
			try
			{				
				str_value = dt_value.ToString(str_formate);
			}
			catch
			{
				// A format string that ToString rejects falls back to the default DateTime text.
				str_value = dt_value.ToString();
			}

			return str_value;
		}
	}
}
