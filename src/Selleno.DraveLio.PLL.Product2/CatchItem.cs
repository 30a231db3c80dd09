using System;
using System.Collections;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.View;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.PLL.Environment;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// CatchItem ,即本次导入的目标对象
	/// </summary>
	/// ==============  CatchItem ==============
	public class CatchItem
	{
		public CatchItemType itemType = CatchItemType.Item;

		/// <summary>
		/// PartItem 赋于 OID ，是比较条件，唯一性
		/// </summary>
		public Guid Oid =  Guid.NewGuid();

		/// <summary>
		/// 是否是新建的PartItem
		/// </summary>
		public bool newItem = false;

		/// <summary>
		/// 对象的类型
		/// </summary>
		public string ClassName ="PART";

		/// <summary>
		/// 赋于 没有用，标识 哪个关联文件的 ，后面添加文件中用到
		/// </summary>
		public string Id;

	
		/// <summary>
		/// 如果是新对象，要有文件，该字段代表新对象附件的名称
		/// </summary>
		public string FileName = null;


		/// <summary>
		/// 对象需要增加的附加文件
		/// </summary>
		public string[] RelaFilePaths =null;

		/// <summary>
		/// 装配件中的 Bom  CatchBomItem  组合而成
		/// </summary>
		public ArrayList BomItems = new ArrayList();

		/// <summary>
		/// 每一个属性的值
		/// </summary>
		public Hashtable AttrValues = new Hashtable();


		/// <summary>
		/// 每一个属性的值
		/// </summary>
		public Hashtable SysAttrValues = new Hashtable();

		#region ---------- Clone ----------

		/// <summary>
		/// Clone 函数
		/// </summary>
		public CatchItem Clone()
		{
			// The clone gets a fresh Oid from the field initializer. Id and newItem are not
			// copied, so the copy compares as a different item and starts out as not new.
			CatchItem tmpObj = new CatchItem();
			tmpObj.itemType = itemType;
			tmpObj.ClassName = ClassName;
			tmpObj.FileName = FileName;
			// The array is shared rather than copied, so changing an element through either object
			// changes both.
			tmpObj.RelaFilePaths = this.RelaFilePaths;
			// This is a shallow copy. The list is new, but the CatchBomItem objects in it are the
			// same instances as in the source.
			tmpObj.BomItems =  (ArrayList)BomItems.Clone();
			// The tables are new, but the values in them are the same references as in the source.
			tmpObj.AttrValues = (Hashtable)AttrValues.Clone();
			tmpObj.SysAttrValues = (Hashtable)SysAttrValues.Clone();

			return tmpObj;
		}
		#endregion
	}

	/// <summary>
	/// 部件所属的 Bom
	/// </summary>
	public class CatchBomItem
	{		
		public string Id;

		/// <summary>
		/// 子项的oid
		/// </summary>
		public Guid Oid = Guid.NewGuid();

		/// <summary>
		/// 子项的class
		/// </summary>
		public string ClassName = "PART";

		/// <summary>
		/// 子项的属性
		/// </summary>
		public Hashtable AttrValues = new Hashtable();


		/// <summary>
		/// 系统的属性
		/// </summary>
		public Hashtable SysAttrValues = new Hashtable();
		#region Clone

		/// <summary>
		/// Clone
		/// </summary>
		public CatchBomItem Clone()
		{			
			// The Oid is not copied and comes fresh from the initializer, so a cloned child line
			// never matches its source by Oid.
			CatchBomItem tmpObj = new CatchBomItem();

			tmpObj.Id = this.Id;
			tmpObj.ClassName = this.ClassName;
			// Number is a Decimal value type, so it is copied outright and the two objects stay
			// independent.
			tmpObj.Number = this.Number;

			tmpObj.AttrValues = (Hashtable)AttrValues.Clone();
			tmpObj.SysAttrValues = (Hashtable)SysAttrValues.Clone();

			return tmpObj;
		}

		#endregion

		/// <summary>
		/// 子项数目
		/// </summary>
		public Decimal Number;
	}
}
