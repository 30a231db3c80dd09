/*
 * Declares multi-tree reference settings of a resource class. It reads defined attributes per
 * emTreeType, related classes in the class tree and the node tree, and sort attributes. It also
 * declares setters and deleters for these settings.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Common;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.Foundation;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface IResReference
	{
        /// <summary>
        /// 多树形关系，获得定义属性
        /// </summary>
		ArrayList GetDefAttrLst(Guid ClsOid, emTreeType emType);
        /// <summary>
        /// 获取多树形关系中的类资源关系（包括自身）
        /// </summary>
        ArrayList GetClsTreeCls(Guid ClsOid);
        /// <summary>
        /// 多树形关系，获得节点树中类资源关系
        /// </summary>
        ArrayList GetNodeTreeCls(Guid ClsOid);

        ArrayList GetSortAttrLst(Guid ClsOid);

		/// <summary>
		/// The setters return a bool, while the deletions return void. DelDefAttrLst removes either
		/// a given attribute list or everything for a class Oid.
		/// </summary>
		bool SetRefCls(DEDefCls deRef);
        bool SetDefAttrLst(ArrayList al_attrs);
        bool SetSortAttrLst(ArrayList al_attrs);

		void DelRefCls(Guid ClsOid);
        void DelDefAttrLst(ArrayList al_attrs);
        void DelDefAttrLst(Guid g_clsOid);
        void DelSortAttrLst(Guid g_clsOid);
    }
}
