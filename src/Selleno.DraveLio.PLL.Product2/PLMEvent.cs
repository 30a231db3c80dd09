/*
 * Defines the argument objects passed with client operations. PLMEventArgs is a bag of public
 * fields; each constructor fills only the fields for one kind of call (a single item, a folder, a
 * multi-object selection, a relation, or an effectivity) and sets ItemType from its input so
 * handlers can branch on it. Constructors taking items look up ItemType through
 * ModelContext.MetaModel by class name. PLMEventArgs2 and ISelection are abstract bases holding
 * only Sender, and PLMEventArgs does not derive from them.
 */
using System;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.BPM;



namespace Selleno.DraveLio.PLL.Product2
{
	#region PLMEventArgs2
	/// <summary>
	/// 事件参数
	/// </summary>
	public abstract class PLMEventArgs2
	{
		public object Sender;//事件触发者
		protected PLMEventArgs2(){}		
	}
    #endregion


	#region ISelection：被操作对象类型
	public abstract class ISelection : PLMEventArgs2
	{
		/// <summary>
		/// 构造函数
		/// </summary>
		protected ISelection():base(){}
	}
	#endregion

	#region ItemEventArgs：PLMEventArgs			
	public class PLMEventArgs
	{		
		#region Public Members
		/// <summary>
		/// No constructor sets Terminal or TreePosition, so every instance starts as TiDesk and
		/// Single unless a caller assigns them.
		/// </summary>
		public PLMTerminal Terminal=PLMTerminal.TiDesk;//客户端类型
		public PSLocation Location;//触发者位置
		public TreePosition TreePosition=TreePosition.Single;
		public IBizItem Item;
		public string RelName;
		public BusinessItemType ItemType;
		public DEFolder2 Folder;
		public char FolderType;
		public DEFolder2 Parent;
		public CLCopyData Objects;
		public RelationStructType RSType;
		public DELProcessInfoForCLT ProcessArg;
		public object FromQuryProcess;
		public int DisabledGroup=0;
		public bool IsUpdateMode=false;
		public bool IsUpdateMode2=false;
		public DEEffectivitySet EffectivitySet;
		public DERevEffectivityItem EffectivityItem;
		public DEPSOption PSOption;
		public object Tag;
		public DEObjectAttachFile FileObj;
		public object Session;
		#endregion
		#region 构造函数定义
		public PLMEventArgs()
		{			
		}
		/// <summary>
		/// 从顶层单独编辑对象，用于“更新”、“废弃”、“恢复”操作
		/// Location=PSLocation.WorkSpace
		/// </summary>
		/// <param name="item"></param>
		/// <param name="parent"></param>
		/// <param name="processArg"></param>
		/// <param name="location"></param>
		public PLMEventArgs(IBizItem item,DEFolder2 parent,DELProcessInfoForCLT processArg,PSLocation location)
		{
			Item=item;
			ProcessArg=processArg;
			Parent=parent;
			Location=location;

			// className stays empty when item is neither DEBusinessItem nor DESmartBizItem, null
			// included, and that empty name is still passed to GetItemType; a DEBusinessItem
			// supplies the name from its Master.
			string className="";
			if(item is DEBusinessItem)
				className=(item as DEBusinessItem).Master.ClassName;
			else if (item is DESmartBizItem)
				className=(item as DESmartBizItem).ClassName;
			ItemType=ModelContext.MetaModel.GetItemType(className);
		}
		/// <summary>
		/// 工作区右键菜单，面包屑菜单
		/// Location=PSLocation.WorkSpace或Catalog
		/// </summary>		
		public PLMEventArgs(IBizItem item,DEFolder2 parent,PSLocation location)
		{
			Item=item;
			Parent=parent;
			Location=location;

			// Same class-name lookup as the four-argument item constructor, without a process
			// argument.
			string className="";
			if(item is DEBusinessItem)
				className=(item as DEBusinessItem).Master.ClassName;
			else if (item is DESmartBizItem)
				className=(item as DESmartBizItem).ClassName;
			ItemType=ModelContext.MetaModel.GetItemType(className);
		}
		/// <summary>
		/// 文件夹操作,Item们的工作区右键菜单，Location=PSLocation.Folder
		/// </summary>
		/// <param name="folder"></param>
		/// <param name="folderType"></param>
		/// <param name="parent"></param>
		public PLMEventArgs(DEFolder2 folder,char folderType,DEFolder2 parent)
		{
			Folder=folder;
			FolderType=folderType;
			Parent=parent;
			// A folder action carries no item, so ItemType is NA.
			ItemType=BusinessItemType.NA;
			Location=PSLocation.Folder;
		}
		
		/// <summary>
		/// Location=PSLocation.WorkSpace
		/// </summary>
		/// <param name="objects"></param>
		/// <param name="itemType"></param>
		/// <param name="parent"></param>
		public PLMEventArgs(CLCopyData objects,BusinessItemType itemType,DEFolder2 parent,PSLocation location)
		{
			// Only multi-object selections are accepted: null, empty or a single object throw
			// PLMException. For example Count 1 throws while Count 2 passes.
			if(objects==null||objects.Count<=1)
				throw new PLMException();//不允许单一操作
			Objects=objects;
			ItemType=itemType;
			Parent=parent;
			Location=location;
		}
		/// <summary>
		/// 文件夹操作,信息中心工作区右键菜单，Location=PSLocation.Folder
		/// </summary>
		/// <param name="folder"></param>
		/// <param name="folderType"></param>
		/// <param name="parent"></param>
		public PLMEventArgs(DEFolder2 folder,char folderType,DEFolder2 parent,bool inListBlank)
		{
			Folder=folder;
			FolderType=folderType;
			Parent=parent;
			Location=PSLocation.Folder;
			// inListBlank separates a click on empty list space, marked Blank, from a folder
			// target, marked NA.
			if(inListBlank)
				ItemType=BusinessItemType.Blank;
			else
				ItemType=BusinessItemType.NA;
				
		}
		/// <summary>
		/// 关系操作，Location=WorkSpace、BillOfMaterial、Followup
		/// </summary>		
		public PLMEventArgs(CLCopyData objects,IBizItem parent,string relName,RelationStructType rs,PSLocation location)
		{				
			Objects=objects;
			Item=parent;
			RelName=relName;
			RSType=rs;
			Location=location;

			// ItemType follows the object count: null or 0 gives Blank, 2 or more gives
			// MoreThanOne, and exactly 1 takes the meta-model type of that object's class; if that
			// single object is not an IBizItem, ItemType is left unset.
			if(objects==null||objects.Count==0)
				ItemType=BusinessItemType.Blank;
			else if (objects.Count==1)
			{				
				if(objects[0] is IBizItem)
					ItemType=ModelContext.MetaModel.GetItemType((objects[0] as IBizItem).ClassName);
			}
			else
				ItemType=BusinessItemType.MoreThanOne;
		}

		public PLMEventArgs(DEEffectivitySet effectivitySet, PSLocation location)
		{
			Location = location;
			EffectivitySet = effectivitySet;
			// A null set still yields an argument, marked Blank instead of EffectivitySet.
			if(effectivitySet == null)
				ItemType = BusinessItemType.Blank;
			else
				ItemType = BusinessItemType.EffectivitySet;
		}

		public PLMEventArgs(DERevEffectivityItem effectivityItem, PSLocation location)
		{
			Location = location;
			// As with the set constructor, a null item is marked Blank.
			EffectivityItem = effectivityItem;
			if(effectivityItem == null)
				ItemType = BusinessItemType.Blank;
			else
				ItemType = BusinessItemType.EffectivityItem;
		}
		#endregion		
	}
	#endregion		
}
