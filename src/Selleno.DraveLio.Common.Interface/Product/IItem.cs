using System;
using System.Collections;
using System.Data;
using System.Drawing.Design;

using Selleno.DraveLio.DEL.Product;
namespace Selleno.DraveLio.Common.Interface.Product
{
    /// <summary>
    /// Service contract for engineering items: their masters, revisions and iterations, and the
    /// work done on them. Many members come as a single form and a batch form. Overloads often
    /// differ only in parameter types, such as Guid against ArrayList or string against Guid, so
    /// changing a parameter type can quietly move existing callers to another overload.
    /// </summary>
    public interface IItem
    {
        #region Init
        /// <summary>
        /// Finds a master by its id string plus its class name. GetMastersById returns a list for
        /// one id, so an id alone can match masters of several classes, and the class name picks
        /// one of them.
        /// </summary>
        DEItemMaster2 GetItemMaster(string id, string className, Guid userOid);
        /// <summary>
        /// Batch form of the id and class lookup. The ids and classNames lists are read side by
        /// side, so keep them the same length and in the same order. Outcomes beyond the returned
        /// list come back through the out Hashtable, so check it even when the list is not empty.
        /// </summary>
        ArrayList GetItemMasters(ArrayList ids, ArrayList classNames, Guid userOid, out Hashtable result);

        /// <summary>
        /// 按零件名称查询零件
        /// </summary>
        /// <param name="id"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetPartMaster(string id, Guid userOid);

        /// <summary>
        /// 按零件名称批量查询零件
        /// </summary>
        /// <param name="Guid userOid"></param>
        /// <returns></returns>
        ArrayList GetPartMasters(ArrayList ids, Guid userOid, out Hashtable result);

        /// <summary>
        /// 按零件名称查询零件所有class
        /// </summary>
        /// <param name="id"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetMastersById(string id, Guid userOid);

        /// <summary>
        /// Retrieve a masterInfo with given master oid
        /// </summary>
        /// <param name="oid">master oid</param>
        /// <param name="userOid"> user oid</param>
        /// <returns></returns>
        DEItemMaster2 GetItemMaster(Guid oid, Guid userOid);

        /// <summary>
        /// Retrieve masterInfo with given class name
        /// </summary>
        /// <param name="className">item class name</param>
        /// <param name="userOid">user oid</param>
        /// <returns></returns>
        ArrayList GetItemMasters(string className, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// Retrieve masterInfo with given master oids
        /// </summary>
        /// <param name="oids"> master oid collection</param>
        /// <param name="heterogeneous"> If collection contains oids with multi classes</param>
        /// <param name="userOid">user oid </param>
        /// <returns></returns>
        ArrayList GetItemMasters(ArrayList oids, Guid userOid);
        // ==================   批量修改接口.End   ================================

        /// <summary>
        /// get linked item master of left item master，按leftIterOid的指定版本跟踪
        /// 按relName查，若relName为Null，则查所有关系
        /// </summary>
        /// <param name="leftIterOid">left part's master oid</param>
        /// <param name="className">only be master class name</param>
        /// <param name="relName">relation between item's currect version and item master temp</param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetRightItemMasters(Guid leftIterOid, string className, string relName, Guid userOid);

        /// <summary>
        /// 根据版本查找父
        /// </summary>
        /// <param name="revOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEItemMaster2 GetItemMasterByRevOid(Guid revOid, Guid userOid);

        /// <summary>
        /// Retrieve all revLabels of a master
        /// </summary>
        /// <param name="masterOid">item master oid</param>
        /// <returns>key:revOid; value revLable; at least have one in revLabels</returns>
        Hashtable GetAllRevLabels(Guid masterOid);

        /// <summary>
        /// Retrieve revision with given master and revision num
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="rev">revision num</param>
        /// <param name="userOid">user oid</param>
        /// <returns></returns>
        DEItemRevision2 GetItemRevision(Guid masterOid, int rev, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// Retrieve revision with given master oids and verison nums
        /// </summary>
        /// <param name="masterOids">masters oid</param>
        /// <param name="revNums">versions num</param>
        /// <param name="userOid">user oid</param>
        /// <returns></returns>
        ArrayList GetItemRevisions(ArrayList masterOids, ArrayList revNums, Guid userOid);
        // ==================   批量修改接口.End   ================================

        /// <summary>
        /// Retrieve specified revision with given oid
        /// </summary>
        /// <param name="revoid">revision oid</param>
        /// <param name="userOid">revision with iteration</param>
        /// <returns></returns>
        DEItemRevision2 GetItemRevision(Guid revoid, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// Retrieve specified revision with given oids
        /// </summary>
        /// <param name="oids">rev oids</param>
        /// <param name="userOid">user Oid</param>
        /// <returns></returns>
        ArrayList GetItemRevisions(ArrayList oids, Guid userOid);
        // ==================   批量修改接口.End   ================================

        /// <summary>
        /// Retrieve all revison with given master oid
        /// </summary>
        /// <param name="masterOid">item master oid</param>
        /// <param name="userOid">user oid</param>
        /// <returns></returns>
        ArrayList GetAllItemRevisions(Guid masterOid, Guid userOid);

        /// <summary>
        /// Retrieve specified revision with given iteration revOid
        /// </summary>
        /// <param name="iteroid">iteraion oid</param>
        /// <param name="className"></param>
        /// <returns></returns>
        DEItemRevision2 GetItemRevisionByIter(Guid iteroid, string className);

        /// <summary>
        /// 按迭代查询零件版本(返回多个)
        /// </summary>
        /// <param name="oids">iteraion oids</param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetItemRevisionsByIters(ArrayList oids, ArrayList classNames);

        /// <summary>
        /// Retrieve specified revision with given oids
        /// </summary>
        /// <param name="oids">rev oids</param>
        /// <param name="userOid">user Oid</param>
        /// <returns></returns>
        ArrayList GetItemRevisions(ArrayList oids);

        /// <summary>
        /// Retrieve last-revision object with given master oid
        /// </summary>
        /// <param name="masterOid">master item oid</param>
        /// <returns></returns>
        DEItemRevision2 GetLastItemRevision(Guid masterOid);

        /// <summary>
        /// Retrieve a iteration with given iteration oid
        /// </summary>
        /// <param name="iterationOid">iteration oid</param>
        /// <param name="className"></param>
        /// <param name="uOid">user oid</param>
        /// <returns></returns>
        DEItemIteration2 GetItemIteration(Guid iterationOid, string className, bool excludeClobs, Guid uOid);

        /// <summary>
        /// Retrieve the iteration from given revision
        /// </summary>
        /// <param name="revisionOid">revision</param>
        /// <param name="uOid">user oid</param>
        /// <returns></returns>
        DEItemIteration2 GetLastItemIterationByRev(Guid revisionOid, string className, Guid userOid);

        /// <summary>
        /// Retrieve the iteration from given revision
        /// </summary>
        /// <param name="revisionOid">revision</param>
        /// <param name="uOid">user oid</param>
        /// <param name="iterNum"></param>
        /// <returns></returns>
        DEItemIteration2 GetItemIterationByRev(Guid revisionOid, int iterNum, string className, Guid userOid);

        /// <summary>
        /// Rerieve the iteration from given master in a revision
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revNum"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEItemIteration2 GetLatestItemIterationByMaster(Guid masterOid, int revNum, Guid userOid);

        /// <summary>
        /// Reads one named attribute of one iteration, addressed by revision oid, iteration number
        /// and class. It returns a plain object rather than a DEItemIteration2, so the caller casts
        /// it to the attribute's type and has to allow for a null.
        /// </summary>
        object GetIterAttrByRev(Guid revisionOid, int iterNum, string className, string attrName, Guid userOid);
        /// <summary>
        /// Retrieve iterations with given iteration oids
        /// </summary>
        /// <param name="iteroids">iteration oids</param>
        /// <param name="uOid">user oid</param>
        /// <returns></returns>
        ArrayList GetItemIterations(ArrayList iterOids, ArrayList classNames, Guid uOid);

        /// <summary>
        /// Gives the last iteration of a whole master. GetLastItemIterationByRev is limited to one
        /// revision, and GetLatestItemIterationByMaster takes a revision number. Unlike most
        /// iteration lookups, this one takes no class name.
        /// </summary>
        DEItemIteration2 GetLastItemIterationByMaster(Guid masterOid, Guid uOid);

        /// <summary>
        /// get item iterations for a revision
        /// </summary>
        /// <param name="revOid"></param>
        /// <param name="uOid"></param>
        /// <returns></returns>
        ArrayList GetAllItemIterations(Guid revOid, string className, Guid uOid);

        /// <summary>
        /// 根据属性查询迭代
        /// </summary>
        /// <param name="rootClassName">根对象的类名</param>
        /// <param name="attrValues">属性名、属性值对,属性名要求为主标识码再加属性名的形式:master.ITM_ID,其中master和ID是参数变化中具体类名和属性名</param>
        /// <returns></returns>
        DEItemIteration2[] GetIterationsByAttr(string rootClassName, Hashtable attrValues, Guid userOid);
        #endregion

        /// <summary>
        /// Imports rows of a DataSet under the given import option and BOM mapping, and mode sets
        /// how items are checked out. Errors come back through the out list, so read it after every
        /// call, even when a list of items is returned.
        /// </summary>
        ArrayList ImportData(DataSet ds, DEImportOption option, DEImportBom impBom, Hashtable hsecmdId,
            BizItemMode mode, out ArrayList error);

        /// <summary>
        /// Same import, but it places the parts under busItem and passes an untyped tag along. A
        /// call with six arguments only matches the Hashtable overload above, so passing busItem
        /// also needs the tag argument, even if it is null.
        /// </summary>
        ArrayList ImportData(DataSet ds, DEImportOption option, DEImportBom impBom, DEBusinessItem busItem,
            BizItemMode mode, object tag, out ArrayList error);

        /// <summary>
        /// 检出允许导入的对象.
        /// </summary>
        /// <param name="ds">数据源</param>
        /// <param name="option">导入选项</param>
        /// <param name="impBom">导入BOM</param>
        /// <param name="busItem">零部件所属的装配件</param>
        /// <param name="relName">零部件和父件之间的关系名</param>
        /// <param name="mode">检出方式</param>
        /// <param name="error">错误数据</param>
        /// <returns></returns>
        ArrayList ObjImportData(DataSet ds, DEImportOption option, DEImportBom impBom, DEBusinessItem busItem,
            string relName, BizItemMode mode, out ArrayList error);

        /// <summary>
        /// Checks a DataSet before import. The bool gives the overall verdict, and the three
        /// counters and five collections give the detail: items not checked out, class type counts,
        /// items that can be checked out, errors, items needing a view binding, attribute
        /// differences and new items. C# requires every implementation to assign all eight out
        /// parameters before it returns normally.
        /// </summary>
        bool CheckItems(DataSet ds, DEImportBom impBom, bool isStandPart, DEImportOption option, out int unCheckOutCount,
            out int clsCanTypeCount, out int clsCannotTypeCount,
            out Hashtable canCheckOutItems, out ArrayList lstEr, out ArrayList needBindView, out ArrayList lstAttrDiff2PID,
            out ArrayList lstNewItems);
        /// <summary>
        /// Retrieve a hash of user's checkedout item reves by class
        /// </summary>
        /// <param name="userOid"></param>
        /// <returns>class name/ item count of each class checkedout to user </returns>
        Hashtable GetCheckedOutItemsCount(ArrayList classNames, Guid userOid);

        #region Action
        /// <summary>
        /// 根据预设的规则，返回下一个可用的code
        /// </summary>
        /// <returns></returns>
        string AutoGenerateID();

        /// <summary>
        /// 根据预设的规则，返回一个新的可用的code
        /// </summary>
        /// <returns></returns>
        string AutoGenerateID(string className);

        /// <summary>
        /// Third AutoGenerateID overload: the others take nothing or only a class name. Because the
        /// whole item is passed with the user oid, the generated code may depend on the item's data
        /// as well as its class.
        /// </summary>
        string AutoGenerateID(DEBusinessItem item, Guid userOid);
        #endregion


        /// <summary>
        /// 只允许普通用户修改/撤消状态修改
        /// </summary>
        /// <param name="revStates"></param>
        /// <param name="userOid"></param>
        /// <param name="erroList"></param>
        void UpdateRevState(System.Collections.Hashtable revStates, Guid userOid, out System.Collections.ArrayList erroList);

        /// <summary>
        ///  输出引导
        ///  1、feature下输出GroupID
        ///  BOP 、Tooling、SupplierRole等输出ProjectCode
        ///  2、增加反向追踪需求
        ///  客户端，例如，当用户查询关系的时候，也可以传入工序folder，
        ///  于是，UserPackageDefine默认把反向关系追踪上来
        ///第二次修订，提升了客户端的二次开发能力和并发性
        /// </summary>
        /// <param name="masterOid">传入的item input oid</param>
        /// <param name="className">class</param>
        /// <param name="uOid">userOid</param> 
        /// <returns></returns>
        Hashtable GetItemLinkedData(Guid masterOid, string className, Guid userOid);

        #region 检入检出
        /// <summary>
        /// Check in a item
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="className"></param>
        /// <param name="item">BizItem</param>
        /// <param name="userOid"></param>
        /// <param name="desc"></param>
        DEBusinessItem UpdateAndCheckIn(Guid masterOid, string className, DEItemIteration2 iter, Guid userOid, string desc);

        /// <summary>
        /// Check in a item
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        /// <param name="desc"></param>
        DEBusinessItem CheckIn(Guid masterOid, string className, Guid userOid, string desc);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// check in items
        /// </summary>
        /// <param name="masterOids">ArrayList,GUid,items'master oids</param>
        /// <param name="classNames">ArrayList,String,items'ClsName</param>
        /// <param name="userOid">Guid ,UserOid</param>
        /// <param name="desc">String,Description</param>
        /// <returns>ArrayList, checkedin item</returns>
        ArrayList CheckIn(ArrayList masterOids, ArrayList classNames, Guid userOid, string desc,
            out Hashtable result);
        // ==================   批量修改接口.End   ================================

        /// <summary>
        /// Check out a iteration
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        DEBusinessItem CheckOut(Guid masterOid, string className, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// Batch operation,Checkout items</summary>
        /// <param name="masterOids">ArrayList DEItemMaster2's masteroid</param>
        /// <param name="classNames">ArrayList DEItemMaster2's Class</param>
        /// <param name="userOid">Current user's oid</param>
        /// <param name="result">Cannot checkout items</param>
        /// <returns>ArrayList checkout item</returns>
        ArrayList CheckOut(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);
        // ==================   批量修改接口.End   ================================
        #endregion

        #region 创建新版本
        /// <summary>
        /// Create new release with given master oid
        /// </summary>
        /// <param name="masterOid">item master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        /// <param name="revLabel"></param>
        DEBusinessItem NewRelease(Guid masterOid, string className, string revLabel, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <param name="masterOids">ArrayList,Guid,master item's masterOid</param>
        /// <param name="classNames">ArrayList,String,master item's class</param>
        /// <param name="userOid">Guid, UserOid</param>
        /// <param name="revLblInCD">Boolean,if true create new revision with revlabel, False use new</param>
        /// <param name="revLabel">string,Revision label of new revision,is system ignore revLabel when revLblInCD=True</param>
        /// <returns>ArrayList ,Succeeded new created master</returns>
        ArrayList NewRelease(ArrayList masterOids, ArrayList classNames,
            ArrayList revLabels, Guid userOid, out Hashtable result);
        // ==================   批量修改接口.End   ================================
        #endregion

        #region 发布作废
        /// <summary>
        /// 版本发布
        /// </summary>
        /// <param name="masterOid">masterOid</param>
        /// <param name="classNames">类名</param>
        /// <param name="userOid"></param>
        /// <param name="releaseDesc"></param>
        /// <returns></returns>
        DEBusinessItem Release(Guid masterOid, string className, Guid userOid, string releaseDesc);

        /// <summary>
        /// 批量版本发布
        /// </summary>
        /// <param name="masterOids">masterOids</param>
        /// <param name="classNames">类名</param>
        /// <param name="userOid"></param>
        /// <param name="releaseDesc"></param>
        /// <returns></returns>
        ArrayList Release(ArrayList masterOids, ArrayList classNames, Guid userOid, string releaseDesc, out Hashtable result);

        /// <summary>
        /// Single-master abandon; CancelAbandon below undoes it. Both return the updated business
        /// item, so callers should replace any copy they hold with the returned one.
        /// </summary>
        DEBusinessItem Abandon(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// Batch abandon. masterOids and classNames are read side by side, so keep them the same
        /// length and order. Per-master outcomes come back through result, and the returned list
        /// holds only the items passed back.
        /// </summary>
        ArrayList Abandon(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);

        /// <summary>
        /// Single-master reversal of Abandon. It takes the same arguments as Abandon, so the two
        /// can be swapped by mistake without any compile error.
        /// </summary>
        DEBusinessItem CancelAbandon(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// Batch reversal of Abandon. The lists are paired by position, as in the batch Abandon,
        /// and per-master outcomes come back through result.
        /// </summary>
        ArrayList CancelAbandon(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);
        #endregion

        #region 单版本操作
        /// <summary>
        /// 恢复到某个迭代
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="iterNum"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem RollBack(Guid masterOid, string className, int iterNum, Guid userOid);

        /// <summary>
        /// 撤消检出
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem UndoCheckOut(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// 撤消检出--批量
        /// </summary>
        /// <param name="masterOids"></param>
        /// <param name="classNames"></param>
        /// <param name="userOid"></param>
        /// <param name="result"></param>
        /// <returns></returns>
        ArrayList UndoCheckOut(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);

        /// <summary>
        /// 撤消创建新版本
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem UndoNewRelease(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// 撤消创建新版本 -批量操作
        /// </summary>
        /// <param name="masterOids"></param>
        /// <param name="classNames"></param>
        /// <param name="userOid"></param>
        /// <param name="result"></param>
        /// <returns></returns>
        ArrayList UndoNewRelease(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);

        /// <summary>
        /// 绑定视角
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="startView"></param>
        /// <param name="viewModel"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem[] BindViewModel(Guid[] masterOids, Guid startView, Guid viewModel, Guid userOid, out Hashtable error);

        /// <summary>
        /// 打开视角
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="viewModel"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem[] UnbindViewModel(Guid[] masterOids, Guid reservedView, Guid userOid, out Hashtable error);

        /// <summary>
        /// 冻结
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="viewOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem Freeze(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// Batch freeze. masterOids and classNames are paired by position, and per-master outcomes
        /// come back through result.
        /// </summary>
        ArrayList Freeze(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);

        /// <summary>
        /// 冻结解除
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="viewOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem Thaw(Guid masterOid, string className, Guid userOid);

        /// <summary>
        /// Batch thaw, the counterpart of the batch Freeze above. It takes the same arguments, so
        /// keep the two calls distinct when editing callers.
        /// </summary>
        ArrayList Thaw(ArrayList masterOids, ArrayList classNames, Guid userOid, out Hashtable result);
        #endregion

        #region 过程/状态修改
        /// <summary>
        /// 修改Item的二进制属性
        /// </summary>
        /// <param name="className">类名</param>
        /// <param name="attrName">属性名</param>
        /// <param name="uOid">迭代oid</param>
        /// <param name="bytes">二进制字节数组</param>
        void UpdateBlobData(string className, string attrName, Guid iterOid, byte[] bytes);

        /// <summary>
        /// 修改Item的大文本属性
        /// </summary>
        /// <param name="className">类名</param>
        /// <param name="attrName">属性名</param>
        /// <param name="uOid">迭代oid</param>
        /// <param name="bytes">大文本字节数组</param>
        void UpdateClobData(string className, string attrName, Guid iterOid, string text);

        /// <summary>
        /// Update item's iteration properties
        /// </summary>
        /// <param name="iteration"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        DEItemIteration2 UpdateItemIteration(DEItemIteration2 iteration, Guid userOid, DEPSOption option);

        /// <summary>
        /// Update item's properties directly,ignore version state
        /// </summary>
        /// <param name="item"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        DEItemIteration2 UpdateItemIterationDirectly(DEBusinessItem item, Guid userOid, DEPSOption option);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// 批量修改
        /// </summary>
        /// <param name="itemDatas"></param>
        /// <param name="uOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        ArrayList UpdateItemIterations(ArrayList iterationDatas, Guid uOid, DEPSOption option, out Hashtable result);
        // ==================   批量修改接口.End   ================================
        #endregion

        #region 关系编辑
        /// <summary>
        /// Update relations of item by given RelationList object.
        /// No high level update: like order item
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="relList">DERelationList</param>
        void UpdateLinkRelations(Guid masterOid, DERelationList relList, Guid userOid, DEPSOption option);

        /// <summary>
        /// 没版本控制的接口
        /// </summary>
        /// <param name="iterOid"></param>
        /// <param name="relList"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        void UpdateLinkRelationsDirectly(Guid masterOid, DERelationList relList, Guid userOid, DEPSOption option);
        #endregion

        /// <summary>
        /// 修改版本号
        /// </summary>
        /// <param name="revOid">revision oid</param>
        /// <param name="revLabel">new revision label</param>
        /// <param name="userOid">user oid</param>
        void UpdateRevLabel(Guid revOid, string revLabel, Guid userOid);

        /// <summary>
        /// 设置指定类型的master的权限
        /// </summary>
        /// <param name="masterOid">oid</param>
        /// <param name="sl">权限代码</param>
        /// <param name="projOid">孙工程Oid</param>
        /// <param name="userOid"></param>
        void SetSecurity(Guid masterOid, int sl, Guid projOid, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        /// <summary>
        /// 设置指定类型的master的权限
        /// </summary>
        /// <param name="masterOids">master的oids</param>
        /// <param name="sls">权限代码</param>
        /// <param name="projOids">孙工程Oid</param>
        /// <param name="userOid"></param>
        void SetSecurities(ArrayList masterOids, ArrayList sls, ArrayList projOids, Guid userOid, out Hashtable result);
        // ==================   批量修改接口.End   ================================

        /// <summary>
        /// 重命名Item
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="id">新id</param>
        /// <param name="userOid"></param>
        DEItemMaster2 RenameItem(Guid masterOid, string id, string codeId, Guid userOid);

        // ==================   批量修改接口.Begin   ================================
        ArrayList RenameItems(ArrayList masterOids, ArrayList ids, ArrayList codeIds, Guid userOid, out Hashtable result);
        // ==================   批量修改接口.End   ================================


        #region Item创建
        /// <summary>
        /// 创建Item
        /// </summary>
        /// <param name="id">id</param>
        /// <param name="className">类名</param>
        /// <param name="securityLevel">密级</param>
        /// <param name="projOid">工程</param>
        /// <param name="revLabel">版次</param>
        /// <param name="codeId">编码机制Oid</param>
        /// <param name="userOid"></param>
        DEBusinessItem CreateItem(string id, string className, int securityLevel, Guid projOrg, string revLabel, string codeId, Guid userOid);


        /// <summary>
        /// 在扩展的屏蔽下创建item
        /// </summary>
        /// <param name="item"></param>
        /// <param name="codeId"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem CreateItem(DEBusinessItem item, string codeId, Guid userOid);

        /// <summary>
        /// 克隆Item
        /// </summary>
        /// <param name="itemOid"></param>
        /// <param name="newId">新id</param>
        /// <param name="securityLevel">密级</param>
        /// <param name="projOid">工程</param>
        /// <param name="revLabel">版次</param>
        /// <param name="codeId">编码机制Oid</param>
        /// <param name="srcRevOid">克隆版本的Oid</param>
        /// <param name="userOid"></param>
        DEBusinessItem CloneItem(string newId, int securityLevel, Guid projOrg, string revLabel, string codeId, Guid srcRevOid, Guid userOid);

        /// <summary>
        /// 克隆, srcItem 必须已经持久化了
        /// </summary>
        /// <param name="srcItem"></param>
        /// <param name="newItem"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEBusinessItem CloneItem(IBizItem srcItem, DEBusinessItem newItem, Guid userOid);

        /// <summary>
        /// 批量创建Items.
        /// 当实际可用数量和因故未能创建的记录的数量加起来与请求的创建的数量一致，
        /// 则说明操作成功
        /// </summary>
        /// <param name="masterIds">master's id</param>
        /// <param name="classNames">item's class name</param>
        /// <param name="securityLevels">item's security level</param>
        /// <param name="projOrgs">item's project organization</param>
        /// <param name="revLabels">item's revision label</param>
        /// <param name="codeOids">item's code style oid</param>
        /// <param name="userOid">user's oid</param>
        /// <param name="result">cannot create items</param>
        /// <returns>create successful items</returns>
        ArrayList CreateItems(ArrayList masterIds, ArrayList classNames, ArrayList securityLevels,
            ArrayList projOrgs, ArrayList revLabels,
            ArrayList codeIds, Guid userOid,
            out Hashtable result);


        /// <summary>
        /// 批量创建item，item本身带上master的code，iteration,releation等信息，
        /// 避免扩展二次开发多重构造接口的情况出现
        /// </summary>
        /// <param name="items"></param>
        /// <param name="codeId"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList CreateItems(DEBusinessItem[] items, String[] codeIds, Guid userOid, out Hashtable result);
        #endregion

        #region 删除
        /// <summary>
        /// 删除master item
        /// </summary>
        /// <param name="id"></param>
        /// <param name="userOid"></param>
        void DeleteItem(Guid masterOid, Guid userOid);

        /// <summary>
        /// Batch delete of masters. The method returns void, so result is the only report of what
        /// happened to each master, and callers have to inspect it.
        /// </summary>
        void DeleteItems(ArrayList masterOids, Guid userOid, out Hashtable result);

        /// <summary>
        /// 删除iteration object
        /// </summary>
        /// <param name="iterOid"></param>
        /// <param name="className"></param>
        /// <param name="userOid"></param>
        void DeleteItemIteration(Guid iterOid, string className, Guid userOid);

        /// <summary>
        /// Batch delete of iterations. iterOids and classNames are paired by position, and since
        /// the method returns void, result is the only per-iteration report.
        /// </summary>
        void DeleteItemIterations(ArrayList iterOids, ArrayList classNames, Guid userOid, out Hashtable result);
        #endregion

        #region Relation
        /// <summary>
        /// Retrieve relations owned by item iteration
        /// </summary>
        /// <param name="iterOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DERelationList GetLinkRelations(Guid iterOid, string className, string relName, Guid userOid);

        /// <summary>
        /// Retrieve a item's relations. If specified with relName, only retrieve relations with specified relation name
        /// </summary>
        /// <param name="iterOid"></param>
        /// <param name="relName"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DERelationList GetLinkRelations(Guid iterOid, string className, string relName, Guid userOid, DEPSOption option);

        /// <summary>
        /// Retrieve a item's relations and related items. If specified with relName, only retrieve specified relation plus affiliated item
        /// </summary>
        /// <param name="iterOid"></param>
        /// <param name="className"></param>
        /// <param name="relName"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        DERelationBizItemList GetLinkRelationItems(Guid iterOid, string className, string relName, Guid userOid, DEPSOption option);
        /// <summary>
        /// Counts relation items instead of returning them, for the relation names in relNameLst,
        /// under the same option as GetLinkRelationItems. Use it when only sizes are needed, rather
        /// than loading the full DERelationBizItemList.
        /// </summary>
        Hashtable GetLinkRelationItemsCount(Guid iterOid, string className, ArrayList relNameLst, Guid userOid, DEPSOption option);

        /// <summary>
        /// Retrieve a relation and its affilated item
        /// </summary>
        /// <param name="iterOid">Iteration oid of relation's left item/param>
        /// <param name="className">Class of relation's leftitem</param>
        /// <param name="relName">Relation name</param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        DERelationBizItem GetLinkRelationItem(Guid iterOid, string className, Guid masterOid, string relName, Guid userOid, DEPSOption option);

        /// <summary>
        /// Retrieve a item's relations and related items. If specified with relName, only retrieve specified relation plus affiliated item.
        /// If specified with attrNames and attrValues (as well), only retrieve those matched relations and its affiliated items
        /// </summary>
        /// <param name="iterOid">Iteration oid of relation's left item/param>
        /// <param name="className">Class of relation's leftitem</param>
        /// <param name="relName">Relation type. If specified, retrieve all relations </param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <param name="relAttrNames">Attributes of relation</param>
        /// <param name="relAttrValues">Values of relation's atttributes</param>
        /// <returns></returns>
        DERelationBizItemList GetLinkRelationItems(Guid iterOid, string className, string relName, Guid userOid, DEPSOption option, ArrayList relAttrNames, ArrayList relAttrValues);

        /// <summary>
        /// Retrieve a item's relations and related items.
        /// if specified with attrNames, retrieve relations according to attribute values
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revNum"></param>
        /// <param name="iterNum"></param>
        /// <param name="relName"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        ArrayList GetLinkedRelationItems(Guid masterOid, int revNum, int iterNum, string relName, Guid userOid, DEPSOption option);
        #endregion

        #region 统一获取
        /// <summary>
        /// Retrieve all Bizitem of a master
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="viewOid">view oid,default null</param>
        /// <param name="userOid">user oid</param>
        /// <param name="mode">security mode</param>
        /// <returns>DEBusinessItem collection </returns>
        ArrayList GetAllRevBizItems(Guid masterOid, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrieve a Bizitem with  (lastrevision/lastiteration)
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="userOid">user oid</param>
        /// <param name="viewOid">view oid,default null</param>
        /// <param name="mode">security mode</param>
        /// <returns></returns>
        ArrayList GetBizItemsByMasters(ArrayList masterOids, ArrayList revNums, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// 该接口会依次查找最新迭代、查看权限和可读权限三个级别的迭代
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="viewOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        ArrayList GetBizItemsByMasterIds(ArrayList masterIds, ArrayList classNames, ArrayList revNums, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrive a biz item (revision/iteration) with given master, revOid
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetBizItemByMaster(Guid masterOid, int revNum, Guid viewOid, Guid userOid, BizItemMode mode);
        
        /// <summary>
        /// Retrive a biz item (revision/iteration) with given master, revOid
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetBizItemByMaster(string id, string className, int revNum, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrieve a Bizitem with  (revision/iteration)
        /// </summary>
        /// <param name="iteraionOid">iteration oid</param>
        /// <param name="className">iteration type,sometimes receive master oid</param>
        /// <param name="userOid">user oid</param>
        /// <param name="viewOid">view oid,default null</param>
        /// <param name="mode">security mode</param>
        /// <returns></returns>

        IBizItem GetBizItemByRevision(Guid revOid, Guid viewOid, Guid userOid, BizItemMode mode);
        /// <summary>
        /// Batch form of GetBizItemByRevision. A single viewOid and mode apply to every revision in
        /// revOids, so revisions that need different views need separate calls.
        /// </summary>
        ArrayList GetBizItemsByRevisions(ArrayList revOids, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrieve a Bizitem with  (revision/iteration) according validate time
        /// </summary>
        /// <param name="masterOid">master oid</param>
        /// <param name="userOid">user oid</param>
        /// <param name="revState">version state</param>
        /// <param name="validateTime">validate time</param>
        /// <param name="viewOid">view oid,default null</param>
        /// <param name="mode">security mode</param>
        /// <returns></returns>
        IBizItem GetBizItemByMaster(Guid masterOid, Guid userOid, RevisionEffectivityWay effWay, DateTime validateTime, Guid viewOid, BizItemMode mode);

        /// <summary>
        /// Retrieve a Bizitem with  (revision/iteration)
        /// </summary>
        /// <param name="iteraionOid">iteration oid</param>
        /// <param name="className">iteration type,sometimes receive master oid</param>
        /// <param name="userOid">user oid</param>
        /// <param name="viewOid">view oid,default null</param>
        /// <param name="mode">security mode</param>
        /// <returns></returns>
        IBizItem GetBizItemByIteration(Guid iterOid, string className, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Batch form of GetBizItemByIteration. iterOids and classNames are paired by position,
        /// while viewOid and mode apply to all entries.
        /// </summary>
        ArrayList GetBizItemsByIterations(ArrayList iterOids, ArrayList classNames, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrieve a Bizitem by master oid , revision no, iteration no
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revision"></param>
        /// <param name="iteration"></param>
        /// <param name="userOid"></param>
        /// <param name="option"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetEffectiveBizItem(Guid masterOid, int revNum, int iterNum, Guid userOid, DEPSOption option, BizItemMode mode);

        /// <summary>
        /// 给定master，rev，iter,ViewOid。ur, mode ，取相关对象，增加指定视角的功能
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revOid"></param>
        /// <param name="iterOid"></param>
        /// <param name="viewOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetBizItem(Guid masterOid, Guid revOid, Guid iterOid, Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// 给定master，rev，iter,ur,mode ，取相关对象
        /// 与上下文发生联系
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revOid"></param>
        /// <param name="iterOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetBizItem(Guid masterOid, int revNum, int iterNum, Guid userOid, DEPSOption option, out RevOccurrenceType occurType, BizItemMode mode);

        /// <summary>
        /// 批量取出相关对象信息
        /// </summary>
        /// <param name="masterOids"></param>
        /// <param name="revOids"></param>
        /// <param name="iterOids"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        ArrayList GetBizItems(ArrayList masterOids, ArrayList revOids, ArrayList iterOids,
            Guid viewOid, Guid userOid, BizItemMode mode);

        /// <summary>
        /// 给定master，rev，iter,ur,mode ，取相关对象
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revision"></param>
        /// <param name="iteration"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        IBizItem GetBizItem(Guid masterOid, int revNum, int iterNum, Guid viewOid,
            Guid userOid, BizItemMode mode);

        /// <summary>
        /// 批量取出相关对象信息
        /// </summary>
        /// <param name="masterOids"></param>
        /// <param name="revNums"></param>
        /// <param name="iterNums"></param>
        /// <param name="viewOid"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <returns></returns>
        ArrayList GetBizItems(Guid[] masterOids, int[] revNums, int[] iterNums, Guid viewOid,
            Guid userOid, BizItemMode mode);
        #endregion

        #region Ext function
        /// <summary>
        /// Retrieve user's checkedout items with given class name
        /// </summary>
        /// <param name="className">class name</param>
        /// <param name="viewOid">view oid</param>
        /// <param name="userOid">user oid</param>
        /// <returns>BizItem collection with checkedout to current user. ID field are keys, will always contain given class items, for others like document it will auto retrieve their classes.</returns>
        ArrayList GetCheckedOutBizItems(string className, Guid viewOid, Guid userOid,
            out Hashtable result, BizItemMode mode, bool recursive, ArrayList banned);
        /// <summary>
        /// Lists the shortcuts of a folder for the user. The recursive flag and the mode are passed
        /// straight through, with mode meaning the same as in the other BizItem lookups.
        /// </summary>
        ArrayList GetShortCuts(Guid folderOid, Guid userOid, bool recursive, BizItemMode mode);

        /// <summary>
        /// Retrieve n-level ancient items that item has updated ,will only check frm given date.
        /// </summary>
        /// <param name="rootItemOid">item's oid or item suit oid, or item's revision oid</param>
        /// <param name="userOid">current user's oid</param>
        /// <param name="fromTime">given date, default value DateTime.MinValue</param>
        /// <param name="other">folder name or folder oid for put on checkout items</param>
        /// <param name="mode">security level</param>
        /// <returns></returns>
        ArrayList GetUpdatedItems(Guid rootItemOid, Guid userOid, DateTime fromTime, object other, BizItemMode mode);

        /// <summary>
        /// 根据属性查询零部件
        /// </summary>
        /// <param name="rootClassName">根对象的类名</param>
        /// <param name="attrValues">属性名、属性值对,属性名要求为主标识码再加属性名的形式:master.ITM_ID,其中master和ID是参数变化中具体类名和属性名</param>
        /// <param name="UserOid"></param>
        /// <returns></returns>
        DEBusinessItem[] GetBizItemsByAttr(string rootClassName, Hashtable attrValues, Guid userOid);

        /// <summary>
        /// 根据属性查询最新零部件
        /// </summary>
        /// <param name="rootClassName">根对象的类名</param>
        /// <param name="attrValues">属性名、属性值对,属性名要求为主标识码再加属性名的形式:master.ITM_ID,其中master和ID是参数变化中具体类名和属性名</param>
        /// <param name="UserOid"></param>
        /// <returns></returns>
        DEBusinessItem[] GetLatestBizItemsByAttr(string rootClassName, Hashtable attrValues, Guid userOid);

        /// <summary>
        /// Retrieve collection of bizitems that relation filtered by rule
        /// </summary>
        /// <param name="rootMasteroid">root item (product) master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid">user oid</param>
        /// <param name="option"></param>
        /// <param name="mode">bizitem view mode</param>
        /// <returns></returns>
        IBizItem[] GetRelatedBizItemsByPS(Guid rootIterOid, string className, string[] relNames, DEPSOption option, Guid userOid, BizItemMode mode);

        /// <summary>
        /// Retrieve product structure 
        /// </summary>
        /// <param name="rootMasteroid">root item (product) master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid">user oid</param>
        /// <param name="option"></param>
        /// <returns></returns>
        DEBusinessItem GetPSTree(Guid rootIterOid, string className, DEPSOption option, Guid userOid);

        /// <summary>
        /// Retrieve product structure 
        /// </summary>
        /// <param name="rootMasteroid">root item (product) master oid</param>
        /// <param name="className"></param>
        /// <param name="userOid">user oid</param>
        /// <param name="option"></param>
        /// <param name="level">最深的递归级数</param>
        /// <returns></returns>
        DEBusinessItem GetPSTree(Guid rootIterOid, string className, DEPSOption option, int level, Guid userOid);

        /// <summary>
        /// Retrieve relation structure
        /// </summary>
        /// <param name="rootItemOid">root item (product) oid</param>
        /// <param name="relName">relation name</param>
        /// <param name="userOid">user oid</param>
        /// <param name="option"></param>
        /// <returns></returns>
        DEBusinessItem GetRSTree(Guid rootIterOid, string className, string relName, DEPSOption option, Guid userOid);

        /// <summary>
        /// Retrieve relation structure
        /// </summary>
        /// <param name="rootMasteroid">root item (product) master oid</param>
        /// <param name="className">item's classname</param>
        /// <param name="relName">relation name</param>
        /// <param name="userOid">user oid</param>
        /// <param name="option"></param>
        /// <param name="level">最深的递归级数</param>
        /// <returns></returns>
        DEBusinessItem GetRSTree(Guid rootIterOid, string className, string relName, DEPSOption option, int level, Guid userOid);

        /// <summary>
        /// </summary>
        /// <param name="oidRelNames"></param>
        /// <param name="userOid"></param>
        /// <param name="mode"></param>
        /// <param name="oidRange"></param>
        /// <returns></returns>
        Hashtable GetRelatedItems(Hashtable oidRelNames, Guid userOid, BizItemMode mode, ArrayList oidRange);

        /// <summary>
        /// Query by four arrays read side by side: fieldNames, operators, values and attrTypes at
        /// the same index make up one condition, so keep the four the same length. The results come
        /// back only through the two out arrays, because the method returns void.
        /// </summary>
        void GetItemMasterRevisions(Guid userOid, string className,
            string[] fieldNames, string[] operators, object[] values, PLMDataType[] attrTypes,
            out DEItemMaster2[] masters, out DEItemRevision2[] revs);
        #endregion

        #region 智能操作
        /// <summary>
        /// 级联操作：根据指定的操作类型获得需要级联操作的对象BOM树。
        /// 如果指定的操作类型为图纸的BOM操作，则需要列举机型ECN可以操作的图纸对象
        /// </summary>
        /// <param name="masterOid">当前对象的Master OID</param>
        /// <param name="className">当前对象的B类名</param>
        /// <param name="userOid">用户的Oid</param>
        /// <param name="operation">级联操作类型</param>
        /// <returns>需要进行级联操作的对象BOM树</returns>
        DESmartBizItemTree GetCascadeOperationItems(Guid masterOid, string className, Guid userOid, string operName);
        #endregion

        #region 图层管理

        /// <summary>
        /// 创建MarkUp图层
        /// </summary>
        /// <param name="markups"></param>
        /// <param name="fileOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        void CreateMarkup(DEMarkup mark, Guid userOid);
        /// <summary>
        /// 删除图层
        /// </summary>
        /// <param name="markupFileOid"></param>
        /// <param name="userOid"></param>
        void DeleteMarkup(Guid markupFileOid, Guid userOid);
        /// <summary>
        /// 修改图层数据
        /// </summary>
        /// <param name="data"></param>
        /// <param name="fileOid"></param>
        /// <param name="userOid"></param>
        void ModifyMarkup(DEMarkup mark, Guid userOid);
        /// <summary>
        /// 使用fileOid  workitemoid dataoid查找
        /// </summary>
        /// <param name="fileOid"></param>
        /// <param name="workItemOid"></param>
        /// <param name="dataOid"></param>
        /// <returns></returns>
        DEMarkup GetMarkup(Guid fileOid, Guid workItemOid, Guid dataOid, Guid userOid);
        /// <summary>
        /// Fetches a markup by its own oid. Unlike the fileOid, workItemOid and dataOid overload
        /// above, it takes no user oid.
        /// </summary>
        DEMarkup GetMarkup(Guid markupOid);
        /// <summary>
        /// Lists every markup of one file that is visible to the given user.
        /// </summary>
        ArrayList GetMarkups(Guid fileOid, Guid userOid);

        /// <summary>
        /// 文件是否有标签
        /// </summary>
        /// <param name="fileOids"></param>
        /// <returns></returns>
        int[] GetMarkupCount(ArrayList[] fileIDs, Guid userOid);
        #endregion

        #region 图档管理
        /// <summary>
        /// Updates several secure files on one iteration. files is an untyped ArrayList, while the
        /// single-file form below takes a DESecureFile, so the list is expected to hold items of
        /// that kind.
        /// </summary>
        void UpdateSecureFiles(Guid iterOid, string className, ArrayList files, Guid userOid);
        /// <summary>
        /// Single-file form of UpdateSecureFiles, for the same iteration and class.
        /// </summary>
        void UpdateSecureFile(Guid iterOid, string className, DESecureFile file, Guid userOid);
        /// <summary>
        /// Reads the secure files of an iteration. Unlike the update methods, it takes no class
        /// name.
        /// </summary>
        DESecureFileList GetSecureFiles(Guid iterOid, Guid userOid);

        /// <summary>
        /// Collects the files related to an iteration, starting from fileOid, under a product
        /// structure option. The option therefore decides which related items are included.
        /// </summary>
        DERelatedItemFiles GetAllRelatedFiles(Guid iterOid, string className, Guid fileOid, Guid userOid, DEPSOption option);

        /// <summary>
        /// Deletes one file. The item is addressed as itemOid, as in CreateSecureFile, and not as
        /// the iterOid the update methods use.
        /// </summary>
        void DeleteSecureFile(Guid itemOid, Guid fileOid, Guid userOid);
        void DeleteSecureFiles(Guid itemOid, Guid[] fileOids, Guid userOid);//only single level
        /// <summary>
        /// Attaches a new secure file to the item. It uses the same itemOid addressing as the
        /// delete methods.
        /// </summary>
        void CreateSecureFile(Guid itemOid, DESecureFile file, Guid userOid);
        /// <summary>
        /// Builds download entries for several items at once. Here rule is an object, while in the
        /// single-item overload below it is an int. Errors for each item come back through the out
        /// Hashtable.
        /// </summary>
        DEDownloadFile[] GetDownloadFiles(IBizItem[] items, DEPSOption option, Guid[] fileTypes, object rule, Guid userOid, out Hashtable errors);
        /// <summary>
        /// Single-item download for the item's signature file, filtered by fileTypes. rule is typed
        /// as int here, unlike the object in the batch overload.
        /// </summary>
        DEDownloadSignaturFile GetDownloadFiles(IBizItem item, Guid[] fileTypes, int rule, Guid userOid);//Get BOM Sign file....
        /// <summary>
        /// Looks up secure files by a file oid rather than an item. The single flag is passed
        /// through to the implementation.
        /// </summary>
        DESecureFile[] GetSecureFilesByFileOid(Guid fileOid, Guid userOid, bool single);
        #endregion

        #region where-used 查询
        /// <summary>
        /// Where-used search: the products that use the part at the given revision and iteration
        /// numbers. option and way shape the search, and the result is an array of business items.
        /// </summary>
        DEBusinessItem[] GetWhereUsedProducts(Guid partOid, int revNum, int iterNum, DEPSOption option, WhereUsedWay way, Guid userOid);
        #endregion
        /// <summary>
        /// 整个BOM文件检测
        /// </summary>
        /// <param name="userOid"></param>
        /// <param name="masterOids"></param>
        /// <param name="revNums"></param>
        /// <param name="iterNums"></param>
        /// <param name="option"></param>
        /// <returns></returns>
        bool CheckData(Guid userOid, Guid[] masterOids, int[] revNums, int[] iterNums, DEPSOption option, out Hashtable errList);

        /// <summary>
        /// Takes only a relation name, with no user oid, and returns a Hashtable. The caller gets
        /// no per-user filtering from the arguments.
        /// </summary>
        Hashtable CheckRelObjOnlyOne(string strRelation);

        /// <summary>
        /// Compares two items, each read under its own product structure option. The three bools
        /// switch attribute, file and relation attribute comparison, and Relations is passed with
        /// them.
        /// </summary>
        DEDifferStructure GetDiffer(IBizItem leftItem, DEPSOption leftOption, IBizItem rightItem, DEPSOption rightOption,
            bool AttrDiffer, bool FileDiffer, bool RelAttrDiffer, ArrayList Relations);

        /// <summary>
        /// Reads the operation records of a master at a revision and iteration. newRevNum and
        /// newIterNum are always assigned on return. mode here is an int, not a BizItemMode.
        /// </summary>
        ArrayList GetBizOperationRecords(Guid masterOid, int revNum, int iterNum, string bizOpMode, Guid userOid, int mode,
            out int newRevNum, out int newIterNum);

        /// <summary>
        /// Writes a batch of operation records for the user. It returns void, so failures can only
        /// surface as exceptions.
        /// </summary>
        void CreateBizOperationRecords(DEBizOpRecord[] records, Guid userOid);

        /// <summary>
        /// Checks an item's structure under the given option and returns a string, not a bool.
        /// Callers therefore read the text rather than test a flag.
        /// </summary>
        string FindCirlePS(DEBusinessItem item, DEPSOption option, Guid userOid);

        #region Item上下文管理
        /// <summary>
        /// 获取一个上下文列表。为了修改，会创建不存在的相关关系。
        /// 特别注意，此算法会创建所有存在的相关关系实例。
        /// 对于一个master + revision 而言，返回内容的大小会与左侧的结构件一致。返回数据比较大。
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="revNum"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        DEItemContextList GetItemContextList(Guid masterOid, string className,
            int revNum, Guid contextOid, Guid userOid, GetItemContextWay way);
        /// <summary>
        /// Adds a DEPSOption to the overload above. The notes on that overload, about relations
        /// being created and the size of the result, apply here as well.
        /// </summary>
        DEItemContextList GetItemContextList(Guid masterOid, string className,
        int revNum, Guid contextOid, Guid userOid, DEPSOption option, GetItemContextWay way); 
        /// <summary>
        /// Saves a context list. errTable and suceessOids are both out parameters, so one call can
        /// partly succeed, and callers should read both.
        /// </summary>
        void SaveItemContextList(DEItemContextList contextList, Guid userOid,
            out Hashtable errTable, out Guid[] suceessOids);


        /// <summary>
        /// 批量复制指定项的attr到目标项
        /// </summary>
        /// <param name="contextOid"></param>
        /// <param name="srcKeys"></param>
        /// <param name="destKeys"></param>
        /// <param name="param">1，包含已有的属性，0，不包含已有的属性</param>
        /// <param name="userOid"></param>
        /// <param name="errTable"></param>
        void CopyItemContext(Guid masterOid, string className, int revNum, Guid contextOid,
            Hashtable srcKeys, Hashtable destKeys, int param, DEPSOption option, Guid userOid, out Hashtable errTable);

        /// <summary>
        /// 按照上下文属性，将指定的上下文绑定到目标物料
        /// 如果针对原来指定的物料就相当于以上下文的方式存储该物料，对现有物料不产生任何影响
        /// 对单个亦可，如果单个绑定失败，则弹出错误消息
        /// </summary>
        /// <param name="contextOids">要绑定的上下文Oid数组</param>
        /// <param name="contextOid">要绑定的目标物料的Oid</param>
        /// <param name="userOid"></param>
        /// <param name="errTable"></param>
        void PublishItemContext(Guid[] contextOids, Guid contextOid, Guid userOid, out Hashtable errTable);

        /// <summary>
        /// 按照上下文属性，将指定的上下文绑定到目标物料
        /// 如果针对原来指定的物料就相当于以上下文的方式存储该物料，对现有物料不产生任何影响
        /// 对单个亦可，如果单个绑定失败，则弹出错误消息
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="className"></param>
        /// <param name="revNum"></param>
        /// <param name="contextOid"></param>
        /// <param name="userOid"></param>
        /// <param name="errTable"></param>
        /// <returns></returns>
        int PublishItemContext(Guid masterOid, string className, int revNum, Guid contextOid, Guid userOid, out Hashtable errTable);

        #region 2维relation

        /// <summary>
        /// Returns the product structure down to level as a flat array of DEFullRelationBizItem.
        /// GetPSTree instead returns a single tree root.
        /// </summary>
        DEFullRelationBizItem[] GetPSItems(Guid rootIterOid, string className,
            DEPSOption option, int level, Guid userOid);

        /// <summary>
        /// Looks up contexts by one key name across the given parent items. successPItemOids
        /// reports which parents were served. The user oid comes after the out parameters, unlike
        /// most members.
        /// </summary>
        DEItemContext[] GetItemContextsBySpecialKey(Guid masterOid, int revNum,
            Guid contextOid, string keyName, Guid[] parentItemOids, DEPSOption option,
            GetItemContextWay way, out Guid[] successPItemOids, Guid userOid);

        /// <summary>
        /// Saves contexts under one contextOid. It uses the same split of errors and saved oids as
        /// SaveItemContextList.
        /// </summary>
        void SaveItemContexts(DEItemContext[] contexts, Guid userOid, Guid contextOid,
            out Hashtable errTable, out Guid[] suceessOids);

        /// <summary>
        /// 取值
        /// Key:属性名称，Value：PLMType类型的DATA类型
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revNum"></param>
        /// <param name="contextOid"></param>
        /// <param name="keyName"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        ArrayList GetItemContextKeyValues(Guid masterOid, int revNum,
            Guid contextOid, Hashtable contextAttrValues,
            string contextKeyName, Guid userOid);
        #endregion

        #endregion Item上下文管理
    }
}
