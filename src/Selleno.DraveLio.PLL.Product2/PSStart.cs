/*
 * Helpers for product-structure loading and display. When a structure loads, EqualItemList takes a
 * list of candidate items and picks the one that stands in for an old child, using the effectivity
 * mode of a DEPSOption. Other helpers build local options from a global one and render options and
 * tree-node text from user-option templates. Card template file attributes are written to CLOB or
 * BLOB storage, and there are small utilities for inherited attributes, cloning iterations, fuzzy
 * string scoring and tab-separated table export. Most methods take an optional option plus a user
 * Oid and use the user's global option when none is passed. The only shared state is the cached
 * PARTTOPART relation.
 */
using System;
using System.IO;
using System.Collections;
using System.Data;
using System.Text;
using Evvovo.DraveLio.Platform.PLL.Ecms;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Admin.LifeCycle;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.View;
using Selleno.DraveLio.PLL.FileService;
using Selleno.DraveLio.PLL.Common;
using Selleno.DraveLio.Common;
namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// 产品结构的业务类。
	/// </summary>
	public class PSStart
	{
        /// <summary>
        /// Static cache shared by every caller of PSRelation. It stays null until a relation named
        /// PARTTOPART is found, so while none exists the scan below runs again on every read.
        /// </summary>
        private static DEMetaRelation psRelation = null;
        public static DEMetaRelation PSRelation
        {
            get 
            {
                // The relation is looked up only on first successful read. After that the cached
                // metadata object is returned without consulting ModelContext again.
                if (psRelation == null)
                {
                    // Scans only the relations where PART is the left class. The loop does not
                    // break on a match, so if several relations are named PARTTOPART the last one
                    // in the list is kept.
                    ArrayList list = ModelContext.MetaModel.GetAllRelationsAsLeft("PART");
                    foreach (DEMetaRelation meta in list)
                    {
                        if (meta.Name == "PARTTOPART")
                            psRelation = meta;
                    }
                }
                return psRelation;
            }
        }

        /// <summary>
        /// 产品结构加载时确定是否需要自动连接到最后一个有效版本。
        /// </summary>
        /// <param name="newestItems"></param>
        /// <param name="oldItem"></param>
        /// <param name="option"></param>
        /// <param name="pRelation"></param>
        /// <returns></returns>
        public static DEBusinessItem EqualItemList(ArrayList newestItems, DEBusinessItem oldItem, DEPSOption option, DERelation2 pRelation, Guid userOid)
        {
            // Empty or missing input gives null, meaning no candidate replaces the old item.
            if (newestItems == null || newestItems.Count == 0 || oldItem == null)
                return null;
            DEBusinessItem newestItem = null;
            // With no option passed, the user's global option decides the effectivity mode. The
            // value must be non-null, because option.ViewWay is read right after.
            if (option == null)
            {
                option = PLOption.RemotingAgent.GetUserGlobalOption(userOid);
            }

            // Each mode picks a matcher. In most modes a relation that pins a right-side revision
            // (RightObjRev > 0) forces an exact revision match instead of the mode's own rule. For
            // example, under LatestVRev with RightObjRev = 3, EqualRevision runs and needs the
            // same master and the same revision number as oldItem. Modes not listed here, such as
            // None, leave the result null.
            switch (option.ViewWay)
            {
                // Without a pinned revision, the first candidate with the same master is taken,
                // whatever its revision.
                case RevisionEffectivityWay.StrictLatestRev:
                    if (pRelation == null || pRelation.RightObjRev <= 0)
                        newestItem = EqualMaster(newestItems, oldItem);
                    else
                        newestItem = EqualRevision(newestItems, oldItem);
                    break;
                // StrictIter ignores pRelation and always needs master, revision and iteration to
                // match.
                case RevisionEffectivityWay.StrictIter:
                    newestItem = EqualIteration(newestItems, oldItem);
                    break;
                case RevisionEffectivityWay.StrictRev:
                    newestItem = EqualRevision(newestItems, oldItem);
                    break;
                case RevisionEffectivityWay.LatestVRev:
                    if (pRelation == null || pRelation.RightObjRev <= 0)
                        newestItem = EqualReleaseState(newestItems, oldItem);
                    else
                        newestItem = EqualRevision(newestItems, oldItem);
                    break;
                case RevisionEffectivityWay.LatestVIter:
                    if (pRelation == null || pRelation.RightObjRev <= 0)
                        newestItem = EqualCheckInState(newestItems, oldItem);
                    else
                        newestItem = EqualIteration(newestItems, oldItem);
                    break;
                // The deadline modes pass option.DeadLine, so a candidate qualifies only if its
                // release or check-in time is at or before that moment.
                case RevisionEffectivityWay.EarlierDeadline:
                    if (pRelation == null || pRelation.RightObjRev <= 0)
                        newestItem = EqualReleaseTime(newestItems, oldItem, option.DeadLine);
                    else
                        newestItem = EqualRevision(newestItems, oldItem);
                    break;
                case RevisionEffectivityWay.EarlierDeadlineIter:
                    if (pRelation == null || pRelation.RightObjRev <= 0)
                        newestItem = EqualCheckInTime(newestItems, oldItem, option.DeadLine);
                    else
                        newestItem = EqualRevision(newestItems, oldItem);
                    break;
            }
            return newestItem;
        }


        /// <summary>
        /// 在对象列表中查找指定主对象相等的对象。
        /// </summary>
        public static IBizItem EqualMaster(IBizItem[] items, IBizItem dest)
        {
            // Returns the first element whose MasterOid equals dest.MasterOid, in array order, or
            // null when either argument is null or nothing matches.
            if (items == null)
            {
                return null;
            }
            if (dest == null)
            {
                return null;
            }
            for (int i = 0; i < items.Length; i++)
            {
                IBizItem item = items[i];
                if (item.MasterOid.Equals(dest.MasterOid))
                    return item;
            }
            return null;
        }


        #region 加载时处理最后一个有效版本

        /// <summary>
        /// Elements that are not DEBusinessItem are skipped rather than cast. The first element
        /// whose master Oid equals oldItem's wins.
        /// </summary>
        public static DEBusinessItem EqualMaster(ArrayList items, DEBusinessItem oldItem)
        {
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            for (int i = 0; i < items.Count; i++)
            {
                DEBusinessItem matched = null;
                if (items[i] is DEBusinessItem)
                {
                    matched = (DEBusinessItem)items[i];
                    if (matched.Master.Oid == oldItem.Master.Oid)
                        return matched;
                }
            }
            return null;
        }

        /// <summary>
        /// The foreach casts every element to DEBusinessItem, so a list element of another type
        /// throws InvalidCastException here, unlike in EqualMaster. A match needs the same master
        /// Oid and the same revision number.
        /// </summary>
        public static DEBusinessItem EqualRevision(ArrayList items, DEBusinessItem oldItem)
        {
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                if (newItem.Master.Oid == oldItem.Master.Oid && newItem.Revision.Revision == oldItem.Revision.Revision)
                    return newItem;
            }
            return null;
        }

        /// <summary>
        /// Strictest matcher: master Oid, revision number and iteration number must all equal those
        /// of oldItem.
        /// </summary>
        static DEBusinessItem EqualIteration(ArrayList items, DEBusinessItem oldItem)
        {
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                if (newItem.Master.Oid == oldItem.Master.Oid && newItem.Revision.Revision == oldItem.Revision.Revision && newItem.Iteration.Iteration == oldItem.Iteration.Iteration)
                    return newItem;
            }
            return null;
        }


        /// <summary>
        /// Only the first candidate with oldItem's master is examined. Its answer is final even if
        /// later elements share the master.
        /// </summary>
        static DEBusinessItem EqualReleaseState(ArrayList items, DEBusinessItem oldItem)
        {
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                if (newItem.Master.Oid == oldItem.Master.Oid)
                {
                    // A released candidate does not replace an old item that is still Preliminary.
                    // Null is returned instead of searching on, and any other state pairing
                    // returns the candidate.
                    if (newItem.State == ItemState.Released && oldItem.State == ItemState.Preliminary)
                        return null;
                    return newItem;
                }
            }
            return null;
        }


        static DEBusinessItem EqualCheckInState(ArrayList items, DEBusinessItem oldItem)
        {
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                // The check-in condition is read from the candidate's master state, not its
                // revision or iteration. Candidates with the same master but a different state are
                // passed over.
                if (newItem.Master.Oid == oldItem.Master.Oid && newItem.Master.State == ItemState.CheckIn)
                    return newItem;
            }
            return null;
        }


        /// <summary>
        /// 获取对象列表中在指定时间点之前的最后一个版本。
        /// </summary>
        /// <param name="items"></param>
        /// <param name="oldItem"></param>
        /// <param name="effectiveTime"></param>
        /// <returns></returns>
        static DEBusinessItem EqualReleaseTime(ArrayList items, DEBusinessItem oldItem, DateTime effectiveTime)
        {
            // The result is the first element in list order whose revision ReleaseTime is at or
            // before effectiveTime. Release times of different candidates are not compared with
            // each other, so the list order decides which qualifying version comes back.
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                if (newItem.Master.Oid == oldItem.Master.Oid && newItem.Revision.ReleaseTime <= effectiveTime)
                    return newItem;
            }
            return null;
        }


        /// <summary>
        /// 获取对象列表中在指定时间点之前的最后一个迭代。
        /// </summary>
        /// <param name="items"></param>
        /// <param name="oldItem"></param>
        /// <param name="effectiveTime"></param>
        /// <returns></returns>
        static DEBusinessItem EqualCheckInTime(ArrayList items, DEBusinessItem oldItem, DateTime effectiveTime)
        {
            // Same rule as EqualReleaseTime, but tested on the iteration's CheckInTime. The first
            // qualifying element in list order is returned.
            if (items == null || items.Count == 0 || oldItem == null)
                return null;
            foreach (DEBusinessItem newItem in items)
            {
                if (newItem.Master.Oid == oldItem.Master.Oid && newItem.Iteration.CheckInTime <= effectiveTime)
                    return newItem;
            }
            return null;
        }

        #endregion

        #region 功能函数

        //将大对象文件信息临时存储字段的文件信息独立成单独属性
        public static void CopyTmpBlobAttrsInPPCard(DEItemIteration2 tagIter, DEItemIteration2 srcIter)
        {
            //封面信息
            object fileObj = srcIter.GetAttrValue("COVERFILE");
            // The three file attributes are copied from srcIter to tagIter as they are, without
            // looking at the HAS flags or at whether the values are null.
            tagIter.SetAttrValue("COVERFILE", fileObj);

            //首页信息
            fileObj = srcIter.GetAttrValue("MAINPAGEFILE");
            tagIter.SetAttrValue("MAINPAGEFILE", fileObj);

            //后续页信息
            fileObj = srcIter.GetAttrValue("NEXTPAGEFILE");
            tagIter.SetAttrValue("NEXTPAGEFILE", fileObj);
        }

        /// <summary>
        /// Writes the card's text-form file attributes to the CLOB columns of PPCRDTEMPLATE for
        /// this iteration Oid. Only parts whose HAS flag converts to true are written.
        /// </summary>
        public static void UpdateTmpClobInPPCard(DEItemIteration2 iter)
        {
            Guid iterOid = iter.Oid;
          
            //首页和后续页
            bool hasCover = PSConvert.ToBoolean(iter.GetAttrValue("HASCOVER"));
            bool hasMainPage = PSConvert.ToBoolean(iter.GetAttrValue("HASMAINPAGE"));
            bool hasNextpage = PSConvert.ToBoolean(iter.GetAttrValue("HASNEXTPAGE"));

            if (hasCover)
            {
                // The attribute is cast to string, so a non-string value throws
                // InvalidCastException. A null value is passed on to UpdateClobData unchanged,
                // unlike the BLOB version, which skips nulls.
                string stringValue = (string)iter.GetAttrValue("COVERFILE");
                PLItem.Agent.UpdateClobData("PPCRDTEMPLATE", "COVERFILE", iterOid, stringValue);
            }
            if (hasMainPage)
            {
                string stringValue = (string)iter.GetAttrValue("MAINPAGEFILE");
                PLItem.Agent.UpdateClobData("PPCRDTEMPLATE", "MAINPAGEFILE", iterOid, stringValue);
            }
            if (hasNextpage)
            {
                string data = (string)iter.GetAttrValue("NEXTPAGEFILE");
                PLItem.Agent.UpdateClobData("PPCRDTEMPLATE", "NEXTPAGEFILE", iterOid, data);
            }
        }

     

        /// <summary>
        /// Binary counterpart of UpdateTmpClobInPPCard. It uses the same three HAS flags and
        /// attribute names and writes to the BLOB columns of PPCRDTEMPLATE keyed by the iteration
        /// Oid.
        /// </summary>
        public static void UpdateTmpBlobInPPCard(DEItemIteration2 iter)
        {
            Guid iterOid = iter.Oid;
            //封面、首页和后续页
            bool hasCover = PSConvert.ToBoolean(iter.GetAttrValue("HASCOVER"));
            bool hasMainPage = PSConvert.ToBoolean(iter.GetAttrValue("HASMAINPAGE"));
            bool hasNextpage = PSConvert.ToBoolean(iter.GetAttrValue("HASNEXTPAGE"));
          
            object blobObj;

            if (hasCover)
            {
                blobObj = iter.GetAttrValue("COVERFILE");
                // A flagged part with no value is skipped, so the stored BLOB for that column is
                // left as it was. A non-null value must be a byte[], or the cast throws.
                if (blobObj != null)
                {
                    byte[] bytes = (byte[])blobObj;
                    PLItem.Agent.UpdateBlobData("PPCRDTEMPLATE", "COVERFILE", iterOid, bytes);
                }
            }
            if (hasMainPage)
            {
                blobObj = iter.GetAttrValue("MAINPAGEFILE");
                if (blobObj != null)
                {
                    byte[] bytes = (byte[])blobObj;
                    PLItem.Agent.UpdateBlobData("PPCRDTEMPLATE", "MAINPAGEFILE", iterOid, bytes);
                }
            }
            if (hasNextpage)
            {
                blobObj = iter.GetAttrValue("NEXTPAGEFILE");
                if (blobObj != null)
                {
                    byte[] bytes = (byte[])blobObj;
                    PLItem.Agent.UpdateBlobData("PPCRDTEMPLATE", "NEXTPAGEFILE", iterOid, bytes);
                }
            }
        }

        #endregion

        #region 视图相关辅助方法

        //获得指定关系对象与视图相关联的视图值
        //如果没有视图，返回Guid.Empty

        /// <summary>
        /// 获得指定关系对象与视图相关联的视图值。
        /// </summary>
        /// <param name="parentMaster">父件对象.</param>
        /// <param name="relName">关系名</param>
        /// <param name="option">设置，可为空，为空时，使用用户的全局设置</param>
        /// <param name="userOid">用户Oid，option为空时，以此值为参数调用PLOption取得用户的全局设置。</param>
        /// <returns>视图对象Oid</returns>
        public static Guid GetLinkView(DEItemMaster2 parentMaster, string relName, DEPSOption option, Guid userOid)
        {
            // Checks run in this order: a null master throws PLMException, a master without a view
            // model gives Guid.Empty, and an unknown relation or one not affected by multi-view
            // gives Guid.Empty. Only after that is a view taken from an option.
            if(parentMaster == null)
                throw new PLMException(0);

            if( parentMaster.ViewModel == Guid.Empty )
                return Guid.Empty;

            //如果没有视图关系更新,取当前视图进行新建
            DEMetaRelation meta = ModelContext.MetaModel.GetRelation(relName);
            if( meta == null || !meta.IsEffectedByMultiView )
                return Guid.Empty;

            // A passed option wins even when its CurView is Guid.Empty. The global option is read
            // only when option is null.
            if( option != null )
                return option.CurView;

            DEPSOption globalOption = PLOption.RemotingAgent.GetUserGlobalOption(userOid);
            if( globalOption != null )
                return globalOption.CurView;

            return Guid.Empty;
        }

        #endregion

        #region 各种情况下构造渗透选项的函数

        /// <summary>
        /// 根据当前对象是否迭代版本来构造本地选项。
        /// </summary>
        /// <param name="iterNum"></param>
        /// <param name="lastIterNum"></param>
        /// <param name="revNum"></param>
        /// <param name="lastRevNum"></param>
        /// <param name="state"></param>
        /// <param name="globalOption">全局设置</param>
        /// <param name="userOid">用户Oid，option为空时，以此值为参数调用PLOption取得用户的全局设置。</param>
        /// <returns></returns>
        public static DEPSOption BuildLocalPSOptionByIter(int iterNum, int lastIterNum, int revNum, int lastRevNum, ItemState state, DEPSOption globalOption, Guid userOid)
        {
            // Starts from a local clone of the global option (or of the user's global option,
            // which must exist when globalOption is null) and calls NewSession on it. The
            // effectivity mode is then narrowed to StrictIter when the item is not the newest.
            DEPSOption local = null;
            if (globalOption != null)
                local = globalOption.CloneAsLocal();
            else
                local = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CloneAsLocal();
            local.NewSession();
            // Any one of the three conditions forces StrictIter. For example, iterNum 2 with
            // lastIterNum 3 gives StrictIter. Iteration 3 of 3, revision 1 of 1, Released keeps
            // the cloned ViewWay.
            if (iterNum < lastIterNum)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            else if (revNum < lastRevNum)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            else if (state != ItemState.Released)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            return local;
        }

        /// <summary>
        /// 根据当前对象是否迭代版本来构造本地选项。
        /// </summary>
        /// <param name="item"></param>
        /// <param name="globalOption">全局设置</param>
        /// <param name="userOid">用户Oid，option为空时，以此值为参数调用PLOption取得用户的全局设置。</param>
        /// <returns></returns>
        public static DEPSOption BuildLocalPSOptionByIter(IBizItem item, DEPSOption globalOption, Guid userOid)
        {
            // Same rule as the numeric overload, with the numbers and state read from item. item
            // must be non-null.
            DEPSOption local = null;
            if (globalOption != null)
                local = globalOption.CloneAsLocal();
            else
                local = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CloneAsLocal();
            local.NewSession();
            if (item.IterNum < item.LastIteration)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            else if (item.RevNum < item.LastRevision)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            else if (item.State != ItemState.Released)
                local.ViewWay = RevisionEffectivityWay.StrictIter;
            return local;
        }

        /// <summary>
        /// 根据当前对象是否是定版版本来构造渗透选项。
        /// </summary>
        /// <param name="revNum"></param>
        /// <param name="lastRevNum"></param>
        /// <param name="state"></param>
        /// <param name="globalOption">全局设置</param>
        /// <param name="userOid">用户Oid，option为空时，以此值为参数调用PLOption取得用户的全局设置。</param>
        /// <returns></returns>
        public static DEPSOption BuildLocalPSOptionByRev(int revNum, int lastRevNum, ItemState state, DEPSOption globalOption, Guid userOid)
        {
            // Narrows the cloned option to StrictRev when the revision is older than the last one
            // or the item is Preliminary. For example, revNum 1 with lastRevNum 2 gives StrictRev.
            // The latest revision in a state other than Preliminary keeps the cloned ViewWay.
            DEPSOption local = null;
            if (globalOption != null)
                local = globalOption.CloneAsLocal();
            else
                local = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CloneAsLocal();
            local.NewSession();
            if (revNum < lastRevNum)
                local.ViewWay = RevisionEffectivityWay.StrictRev;
            else if (state == ItemState.Preliminary)
                local.ViewWay = RevisionEffectivityWay.StrictRev;
            return local;
        }

        /// <summary>
        /// 根据当前对象是否是定版版本来构造渗透选项。
        /// </summary>
        /// <param name="item"></param>
        /// <param name="globalOption">全局设置</param>
        /// <param name="userOid">用户Oid，option为空时，以此值为参数调用PLOption取得用户的全局设置。</param>
        /// <returns></returns>
        public static DEPSOption BuildLocalPSOptionByRev(IBizItem item, DEPSOption globalOption, Guid userOid)
        {
            // Item-based form of the rule above, with revision numbers and state read from item.
            DEPSOption local = null;
            if (globalOption != null)
                local = globalOption.CloneAsLocal();
            else
                local = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CloneAsLocal();
            local.NewSession();
            if (item.RevNum < item.LastRevision)
                local.ViewWay = RevisionEffectivityWay.StrictRev;
            else if (item.State == ItemState.Preliminary)
                local.ViewWay = RevisionEffectivityWay.StrictRev;
            return local;
        }

        public static DEPSOption BuildPriciseIterPSOption(DEPSOption globalOption, Guid userOid)
        {
            // Builds a fresh DEPSOption instead of cloning. Only CurView is taken from the global
            // option, so every other setting keeps the constructor's value before IsGlobal and
            // ViewWay are set.
            DEPSOption priciseIterOption = new DEPSOption();
            if (globalOption != null)
                priciseIterOption.CurView = globalOption.CurView;
            else
                priciseIterOption.CurView = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CurView;
            priciseIterOption.IsGlobal = false;
            priciseIterOption.ViewWay = RevisionEffectivityWay.StrictIter;
            return priciseIterOption;
        }

        /// <summary>
        /// 根据传入的构造模式生成本地选项。
        /// </summary>
        public static DEPSOption BuildLocalPSOption(IBizItem item, DEPSOption globalOption, Guid userOid, LocalOptionBuildMode buildMode)
        {
            DEPSOption local = null;
            if (globalOption != null)
                local = globalOption.CloneAsLocal();
            else
                local = PLOption.RemotingAgent.GetUserGlobalOption(userOid).CloneAsLocal();
            local.NewSession();
            // Merges the ByIter and ByRev rules. ForIter forces StrictIter on any older iteration
            // or revision or a non-released state. ForRev forces StrictRev on an older revision or
            // a Preliminary state. Any other buildMode returns the clone with its ViewWay
            // unchanged.
            switch (buildMode)
            {
                case LocalOptionBuildMode.ForIter:
                    if (item.IterNum < item.LastIteration)
                        local.ViewWay = RevisionEffectivityWay.StrictIter;
                    else if (item.RevNum < item.LastRevision)
                        local.ViewWay = RevisionEffectivityWay.StrictIter;
                    else if (item.State != ItemState.Released)
                        local.ViewWay = RevisionEffectivityWay.StrictIter;
                    break;
                case LocalOptionBuildMode.ForRev:
                    if (item.RevNum < item.LastRevision)
                        local.ViewWay = RevisionEffectivityWay.StrictRev;
                    else if (item.State == ItemState.Preliminary)
                        local.ViewWay = RevisionEffectivityWay.StrictRev;
                    break;
            }
            return local;
        }

        #endregion

        #region 组织查询条件列表

        /// <summary>
        /// 根据关系名构建查询条件(包括子对象、关系，但不依赖于产品结构ps.dll)
        /// </summary>
        /// <param name="relName"></param>
        /// <returns></returns>
        public static ArrayList BuildAggregationAttrsByRelation(string relName)
        {
            // An unknown relation name yields an empty list, not null. For a known relation, the
            // list holds the right class's fixed master fields, then its fixed revision fields,
            // then its custom iteration attributes, then the relation's own attributes. Each is
            // named through ConditionAttributeName and labelled for display.
            ArrayList condAttrs = new ArrayList();
            //--1.依据关系名取得其右角色类名
            DEMetaRelation metaRelation = ModelContext.MetaModel.GetRelation(relName);
            if (metaRelation == null)
                return condAttrs;
            //--2.在查询条件中添加右侧类的基本条件(代号、类型、状态、安全级别)
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.MASTER, ItemUtil.ID).ToString(), "代号", PLMDataType.STRING));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.MASTER, ItemUtil.CLASS).ToString(), "类型", PLMDataType.STRING));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.MASTER, ItemUtil.STATE).ToString(), "状态", PLMDataType.STRING));
            // The phase condition is offered only when the lifecycle-modeling function switch is
            // on.
            if (ConstCommon.FUNCTION_LIFECYCLE_MODELING)
            {
                condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.MASTER, ItemUtil.PHASE).ToString(), "所属阶段", PLMDataType.STRING));
            }
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.MASTER, ItemUtil.SECURITYLEVEL).ToString(), "安全级别", PLMDataType.INTEGER));

            //--3.设置对象版本属性
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.REVISION, ItemUtil.CREATOR).ToString(), "版本创建人", PLMDataType.STRING));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.REVISION, ItemUtil.CREATETIME).ToString(), "版本创建时间", PLMDataType.DATE));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.REVISION, ItemUtil.REVLABEL).ToString(), "版本名称", PLMDataType.STRING));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.REVISION, ItemUtil.RELEASER).ToString(), "定版人", PLMDataType.STRING));
            condAttrs.Add(new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.REVISION, ItemUtil.RELEASETIME).ToString(), "定版时间", PLMDataType.DATE));
            //--3.依据右侧类名取得其所有的对象迭代自定义属性名
            ArrayList attrs = ModelContext.MetaModel.GetAttributes(metaRelation.RightClassName, 1);
            DEMetaAttribute attr;
            ConditionAttribute condAttr;
            foreach (object obj in attrs)
            {
                attr = (DEMetaAttribute)obj;
                condAttr = new ConditionAttribute(new ConditionAttributeName(metaRelation.RightClassName, ConditionAttributeName.ITERATION, attr.Name).ToString(), attr.Label, attr.DataType2);
                condAttrs.Add(condAttr);
            }
            //--将关系属性加入查询条件
            attrs = ModelContext.MetaModel.GetRelationAttributes(metaRelation.Oid, 1);
            foreach (object obj in attrs)
            {
                attr = (DEMetaAttribute)obj;
                // These four relation attributes are left out of the selectable conditions.
                if (attr.Name == "RIGHTREVISION" || attr.Name == "LEFTCLASS" || attr.Name == "RIGHTCLASS" || attr.Name == "ORDER")//不能让用户选择
                    continue;
                condAttr = new ConditionAttribute(new ConditionAttributeName(metaRelation.Name, attr.Name).ToString(), attr.Label, attr.DataType2);
                condAttrs.Add(condAttr);
            }
            return condAttrs;
        }

        #endregion

        #region PSOption的终端显示

        /// <summary>
        /// A null option gives the "not set" label. Otherwise one of two layouts is built: a
        /// compact one for local options when FUNCTION_BRAROVIK is on, and a traditional one in
        /// every other case.
        /// </summary>
        public static string GetPSOptionLabel(DEPSOption option)
        {
            if (option == null)
                return "未设置";

            string label = "";
            // Compact layout: view name, then "＋" and the configuration status name if one is set,
            // then "||" and the snapshot name when snapshots are enabled.
            if (ConstCommon.FUNCTION_BRAROVIK && !option.IsGlobal)
            {
                //简洁显示
                label = PLView.GetViewName(option.CurView);
                if (option.ConfigStatus != Guid.Empty)
                {
                    string cfgStatusName = PLVarStatus.GetStatusName(option.ConfigStatus, option.ConfigStatusRev);
                    if (cfgStatusName != "")
                        label = label + "＋" + cfgStatusName;
                }
                if (ConstCommon.FUNCTION_PRODUCT_SNAPSHOT && option.ProductSnapshot != Guid.Empty)
                {
                    label = label + "||" + PLSnapshot.Agent.GetSnapshotName(option.ProductSnapshot);
                }
            }
            else
            {
                //传统显示
                string viewWayLabel = "未设置";
                // The texts match GetEffectivityName for the same modes. An unlisted mode keeps
                // the "not set" text here, while GetEffectivityName returns "" for it.
                switch (option.ViewWay)
                {
                    case RevisionEffectivityWay.StrictLatestRev:
                        viewWayLabel = "最新版本";
                        break;
                    case RevisionEffectivityWay.LatestVRev:
                        viewWayLabel = "最新有效版本";
                        break;
                    case RevisionEffectivityWay.LatestVIter:
                        viewWayLabel = "最新有效迭代";
                        break;
                    case RevisionEffectivityWay.EarlierDeadline:
                        viewWayLabel = option.DeadLine.ToString("yyyy年M月d日HH:mm:ss") + "前的有效版本";
                        break;
                    case RevisionEffectivityWay.EarlierDeadlineIter:
                        viewWayLabel = option.DeadLine.ToString("yyyy年M月d日HH:mm:ss") + "前的有效迭代";
                        break;
                    case RevisionEffectivityWay.StrictRev:
                        viewWayLabel = "精确版本";
                        break;
                    case RevisionEffectivityWay.StrictIter:
                        viewWayLabel = "精确迭代";
                        break;
                    case RevisionEffectivityWay.None:
                        viewWayLabel = "未设置";
                        break;
                }
                label = "有效性:" + viewWayLabel;
                // Parts are added in this order: the effectivity text, then the view prefix, then
                // the configuration suffix, then the snapshot prefix in front of everything, then
                // the context suffix. With all switches on, the result reads "快照:S 视图:V 有效性:… 配置:C
                // 上下文:X".
                if (ConstCommon.FUNCTION_MUILTIVIEW_MANAGEMENT)
                {
                    label = "视图:" + PLView.GetViewName(option.CurView) + " " + label;
                }

                if (ConstCommon.FUNCTION_PRODUCT_VARCONFIG)
                {
                    // Any exception while resolving the configuration status name is swallowed, so
                    // the label is still returned without the configuration part.
                    try
                    {
                        if (!option.IsGlobal && !option.ConfigStatus.Equals(Guid.Empty))
                        {
                            string cfgStatusName = PLVarStatus.GetStatusName(option.ConfigStatus, option.ConfigStatusRev);
                            if (cfgStatusName != "")
                                label = label + " 配置:" + cfgStatusName;
                        }
                    }
                    catch
                    {
                    }
                }
                if (ConstCommon.FUNCTION_PRODUCT_SNAPSHOT && option.ProductSnapshot != Guid.Empty)
                {
                    label = "快照:" + PLSnapshot.Agent.GetSnapshotName(option.ProductSnapshot) + " " + label;
                }

                if (ConstCommon.FUNCTION_CONTEXT && option.Context.ContextOid != Guid.Empty)
                {
                    DEMetaContext context = ModelContext.MetaModel.GetContext(option.Context.ContextOid);
                    if (context != null)
                        label = label + " 上下文:" + context.Label;
                }
            }
            return label;
        }

        #endregion

        #region pub函数相关

        //快照
        public static string GetSnapshotName(Guid snapshot)
        {
            // Passes straight through to the snapshot agent, with no Guid.Empty check, unlike the
            // view, configuration and context name helpers below.
            return PLSnapshot.Agent.GetSnapshotName(snapshot);
        }

        //视图

        /// <summary>
        /// 通过视图Oid取得视图名。
        /// </summary>
        public static string GetViewName(Guid viewOid)
        {
            // Guid.Empty gives "" without calling PLView.
            if (viewOid == Guid.Empty)
                return "";
            return Selleno.DraveLio.PLL.Admin.View.PLView.GetViewName(viewOid);
        }

        //有效性
        public static string GetEffectivityName(RevisionEffectivityWay effWay, System.DateTime deadLine)
        {
            // Maps each effectivity mode to its display text. The deadline modes format the date
            // with a four-digit year, unpadded month and day, and 24-hour time. Values outside the
            // enum cases give "".
            switch (effWay)
            {
                case RevisionEffectivityWay.StrictLatestRev:
                    return "最新版本";
                case RevisionEffectivityWay.LatestVRev:
                    return "最新有效版本";
                case RevisionEffectivityWay.LatestVIter:
                    return "最新有效迭代";
                case RevisionEffectivityWay.EarlierDeadline:
                    return deadLine.ToString("yyyy年M月d日HH:mm:ss") + "前的有效版本";
                case RevisionEffectivityWay.EarlierDeadlineIter:
                    return deadLine.ToString("yyyy年M月d日HH:mm:ss") + "前的有效迭代";
                case RevisionEffectivityWay.StrictRev:
                    return "精确版本";
                case RevisionEffectivityWay.StrictIter:
                    return "精确迭代";
                case RevisionEffectivityWay.None:
                    return "未设置";
                default:
                    return "";
            }
        }

        //配置
        public static string GetConfigStatusName(Guid cfgStatusOid, int rev)
        {
            // An empty configuration status Oid gives "" without a lookup. Otherwise the status
            // name for that Oid and revision is returned.
            if (cfgStatusOid == Guid.Empty)
                return "";
            string cfgStatusName = PLVarStatus.GetStatusName(cfgStatusOid, rev);
            if (cfgStatusName != "")
                return cfgStatusName;
            return "";
        }

        //上下文
        public static string GetContextName(Guid contextOid)
        {
            // Returns the context label only when the context function switch is on and the
            // context exists. In every other case it returns "".
            if (contextOid == Guid.Empty)
                return "";

            if (ConstCommon.FUNCTION_CONTEXT && contextOid != Guid.Empty)
            {
                DEMetaContext context = ModelContext.MetaModel.GetContext(contextOid);
                if (context != null)
                {
                    return context.Label;
                }
            }
            return "";
        }

        //取得对象指定属性的显示值
        public static object GetItemAttrValue(DEBusinessItem item, string className, string attrName)
        {
            // className selects the part of item the attribute is read from: "M" for master, "R"
            // for revision, and any other value for the iteration. A few attributes are turned
            // into display text: class label, principal names, phase name, state label and 是/否 for
            // HASFILE. All others return the raw stored value.
            switch (className)
            {
                case "M":
                    switch (attrName)
                    {
                        case "CLASS":
                            return ModelContext.MetaModel.GetClassLabel(item.Master.ClassName);
                        case "GROUP":
                            return PrincipalRepository.GetPrincipalName(item.Master.Group);
                        // HASFILE is listed under the master but is read from the iteration, which
                        // must be a DEObjectAttachFile or the cast throws.
                        case "HASFILE":
                            return ((DEObjectAttachFile)item.Iteration).HasFile ? "是" : "否";
                        case "HOLDER":
                            return PrincipalRepository.GetPrincipalName(item.Master.Holder);
                        case "PHASE":
                            return PLLifeCycle.GetPhaseName(item.Master.Phase);
                        case "STATE":
                            return item.Master.StateLabel;
                        default:
                            return item.Master.GetAttrValue(attrName);
                    }
                case "R":
                    switch (attrName)
                    {
                        case "CREATOR":
                            return PrincipalRepository.GetPrincipalName(item.Revision.Creator);
                        case "RELEASER":
                            return PrincipalRepository.GetPrincipalName(item.Revision.Releaser);
                        default:
                            return item.Revision.GetAttrValue(attrName);
                    }
            }
            // Iteration part: only CREATOR is resolved to a principal name. Everything else is
            // returned raw.
            if (attrName == "CREATOR")
                return PrincipalRepository.GetPrincipalName(item.Iteration.Creator);
            return item.Iteration.GetAttrValue(attrName);
        }

        #endregion

        #region PPOptions相关功能

        //取得当前用户对指定页面的排序优选选项
        //返回的字符串可能是"CodeNo","name","CreateTime","latestReleaseTime","latestModifyTime"，空串,和输出参数表明是否为升序的bool
        public static string GetSortType(Guid userOid, string optionName, out bool IsAscending)
        {
            // IsAscending is true on every early return. Only the folder and classified-item sort
            // options are handled, and any other name returns "".
            IsAscending = true;
            Hashtable table = PLUser.GetUserOption(userOid);
            if (table == null)
                return "";
            if (optionName != ConstCommon.OPTION_SORT_FOLDER && optionName != ConstCommon.OPTION_SORT_CLITEM)
                return "";

            string strSortType = "";
            if (table[optionName] == null)
                return "";
            //从返回的选项信息中分离排序类型，并判断是否升序
            if (((string)table[optionName]).Substring(0, 6) == "ASCEND")
            {
                IsAscending = true;
                strSortType = ((string)table[optionName]).Replace("ASCEND_", "");
            }
            else
            {
                IsAscending = false;
                strSortType = ((string)table[optionName]).Replace("DESCEND_", "");
            }
            return strSortType;
        }

        //取得当前用户对指定页面的树节点显示优选选项
        //类的属性以[ATTRNAME]表示；对象的属性以{ATTRNAME}表示，v型对象的属性以{VTYPE属性名}的形式表示
        public static string GetTreeNodeDisplayValue(string optionName, DEItemMaster2 master, DEItemRevision2 revision, DEItemIteration2 iter, ArrayList attributes, Guid userOid)
        {
            // The template is the user's stored option for this page, and a missing option gives
            // "". The substitution is done by ConvertExpressionToDisplay.
            string strFormat = (string)PLUser.GetUserOption(userOid, optionName);
            if (strFormat == null)
                return "";

            return ConvertExpressionToDisplay(strFormat, master, revision, iter, attributes, userOid);
        }

        public static string GetTreeNodeDisplayValueOfRelation(string optionName, DERelation2 relation, ArrayList attributes, Guid userOid)
        {
            // Unlike the item overloads, optionName is used directly as the template text and no
            // user option is read.
            return ConvertExpressionToDisplayOfRelation(optionName, relation, attributes, userOid);
        }

        //取得当前用户对指定页面的树节点显示优选选项，DESmartBizItem
        public static string GetTreeNodeDisplayValue(string optionName, DESmartBizItem sbzItem, ArrayList attributes, Guid userOid)
        {
            // Same as the master/revision/iteration overload, but values come from a single
            // DESmartBizItem.
            string strFormat = (string)PLUser.GetUserOption(userOid, optionName);
            if (strFormat == null)
                return "";
            
            return ConvertExpressionToDisplay(strFormat, sbzItem, attributes, userOid);
        }
        
        //转换格式表达式，并返回结果
        private static string ConvertExpressionToDisplay(string expression, DEItemMaster2 master, DEItemRevision2 revision, DEItemIteration2 iter, ArrayList attributes, Guid userOid)
        {
            // Template tokens are [NAME] for custom attributes and {NAME} for fixed attributes. A
            // token counts as present only when it occurs in the original expression. Its value is
            // then substituted into label and the token is removed from strippedTemplate.
            if (expression == null || master == null || revision == null || iter == null)
                return "";

            // strippedTemplate starts as a copy of the template, and each substituted token is removed from it.
            // If nothing was substituted, label still equals strippedTemplate at the end. The node text is then
            // cleared, so a template without recognised tokens gives "".
            string label = expression;
            string strippedTemplate = label;

            //自定义属性
            int canDo;
            foreach (DEMetaAttribute attr in attributes)
            {
                canDo = PLGrantPerm.CanDoClassAttribute(userOid, master.ClassName, attr.Name);
                // Attributes the user may not see are skipped entirely, so their [NAME] tokens
                // stay in the text as written.
                if (canDo == 0)
                {
                    continue;
                }
                if (expression.IndexOf("[" + attr.Name + "]") > -1)
                {
                    // The creator value is cast to Guid and shown as the principal name. Any other
                    // custom value is converted to a string.
                    if (attr.Name == ItemUtil.CREATOR)
                        label = label.Replace("[" + attr.Name + "]", PrincipalRepository.GetPrincipalName((Guid)iter.GetAttrValue(attr.Name)));
                    else
                    {
                        string attrValueString = Convert.ToString(iter.GetAttrValue(attr.Name));
                        //特殊类型处理
                        if (attr.DataType2 == PLMDataType.ENUM && attr.SpecialType > 0 && attrValueString.Length > 0)
                            attrValueString = ModelContext.GetSpecTypeNameByOid(new Guid(attrValueString), attr.SpecialType);
                        label = label.Replace("[" + attr.Name + "]", attrValueString);
                    }
                    strippedTemplate = strippedTemplate.Replace("[" + attr.Name + "]", "");
                }
            }

            //固有属性（包括属性类型包括定版的固有属性，涉及属性包括 版本属性的固有属性、对象的安全级别、版本模式两个固有属性）
            ArrayList allFixedAttrs = FixedAttribute.GetAllFixedAttrs();

            foreach (FixedAttribute attr in allFixedAttrs)
            {
                if (attr.AttrClass == ConstCommon.CONST_ATTRNAME_MASTER)
                {
                    if (expression.IndexOf("{" + attr.AttrName + "}") > -1)
                    {
                        // A failure while resolving the phase name is swallowed and the token
                        // becomes empty.
                        if (attr.AttrName == ItemUtil.PHASE)
                        {
                            string phaseLabel = "";
                            try
                            {
                                phaseLabel = PLLifeCycle.GetPhaseName(master.Phase);
                            }
                            catch
                            {
                            }
                            label = label.Replace("{" + attr.AttrName + "}", phaseLabel);
                        }
                        else
                        {
                            // When the shown revision is not the master's last revision, the state
                            // token shows the released text instead of the master's stored state.
                            // HASFILE comes from the iteration, the holder is shown by principal
                            // name, and other master fields use ToString, with null shown as "".
                            if (attr.AttrName == ConstCommon.CONST_STATE && revision.Revision != master.LastRevision)
                                label = label.Replace("{" + attr.AttrName + "}", "定版");
                            else if (attr.AttrName == ItemUtil.HASFILE)
                                label = label.Replace("{" + attr.AttrName + "}", ((DEObjectAttachFile)iter).HasFile ? "是" : "否");
                            else if (attr.AttrName == ConstCommon.CONST_HOLDER)
                                label = label.Replace("{" + attr.AttrName + "}", PrincipalRepository.GetPrincipalName(master.Holder));
                            else
                                label = label.Replace("{" + attr.AttrName + "}", master.GetAttrValue(attr.AttrName) == null ? "" : master.GetAttrValue(attr.AttrName).ToString());
                        }
                        strippedTemplate = strippedTemplate.Replace("{" + attr.AttrName + "}", "");
                    }
                }

                if (attr.AttrClass == ConstCommon.CONST_ATTRNAME_REVISION)
                {
                    if (expression.IndexOf("{" + attr.AttrName + "}") > -1)
                    {
                        string name = attr.AttrName;
                        object value = revision.GetAttrValue(name) == null ? "" : revision.GetAttrValue(name);
                        // The releaser and creator revision fields hold Guids and are shown as
                        // principal names. Other revision fields are shown with ToString, with
                        // null as "".
                        if (name == ConstCommon.CONST_RELEASER || name == ConstCommon.CONST_CREATOR)
                            value = PrincipalRepository.GetPrincipalName((Guid)value);
                        else
                            value = value.ToString();
                        label = label.Replace("{" + attr.AttrName + "}", (string)value);
                        strippedTemplate = strippedTemplate.Replace("{" + attr.AttrName + "}", "");
                    }
                }
            }
           
            // Worked case for template "[WEIGHT] kg": a value of 5 gives label "5 kg" and
            // strippedTemplate " kg", so the text is kept. An empty value gives " kg" for both, so
            // the node text becomes "". The same happens when no token was found.
            if (label == strippedTemplate)
                label = "";

            return label;
        }

      
        /// <summary>
        /// Relation templates use (NAME) tokens. Unlike the item variants, this method has no
        /// empty-result rule, so the template comes back with only the recognised tokens replaced.
        /// </summary>
        private static string ConvertExpressionToDisplayOfRelation(string expression, DERelation2 relation, ArrayList attributes, Guid userOid)
        {
            if (expression == null)
                return "";
            string label = expression;
            string attrValue;
            int canDo;
            foreach (DEMetaAttribute meta in attributes)
            {
                if (expression.IndexOf("(" + meta.Name + ")") > -1)
                {
                    // Without permission the token is removed, not left in place, so a hidden
                    // attribute leaves no trace in the text.
                    canDo = PLGrantPerm.CanDoRelationAttribute(userOid, relation.RelationName, meta.Name);
                    if (canDo == 0)
                    {
                        label = label.Replace("(" + meta.Name + ")", "");
                        continue;
                    }
                    if (meta.DataType2 == PLMDataType.DATE)
                    {
                        string format = "yyyy年MM月dd日";
                        // The editor's format string has its case adjusted for .NET: Y→y, D→d,
                        // S→s, h→H. For example, "YYYY-MM-DD hh:mm" becomes "yyyy-MM-dd HH:mm".
                        // Without an editor format, the Chinese year-month-day pattern is used.
                        if (meta != null && meta.GetEditorSetup().format != null && meta.GetEditorSetup().format.Length > 0)
                        {
                            format = meta.GetEditorSetup().format;
                            format = format.Replace("Y", "y");
                            format = format.Replace("D", "d");
                            format = format.Replace("S", "s");
                            format = format.Replace("h", "H");
                        }
                        attrValue = "";
                        // Convert.ToDateTime turns a null value into DateTime.MinValue, and that
                        // minimum value is shown as an empty string.
                        System.DateTime dateValue = Convert.ToDateTime(relation.GetAttrValue(meta.Name));
                        if (dateValue != DateTime.MinValue)
                            attrValue = dateValue.ToString(format);
                        else
                            attrValue = "";
                        label = label.Replace("(" + meta.Name + ")", attrValue);
                    }
                    else
                    {
                        label = label.Replace("(" + meta.Name + ")", Convert.ToString(relation.GetAttrValue(meta.Name)));
                    }
                }
            }
            return label;
        }


        /// <summary>
        /// 转换格式表达式，并返回结果
        /// 包括：自定义视图属性(v)、配置规则、样式、
        /// </summary>
        /// <param name="expression"></param>
        /// <param name="sbzItem"></param>
        /// <param name="attributes"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        private static string ConvertExpressionToDisplay(string expression, DESmartBizItem sbzItem, ArrayList attributes, Guid userOid)
        {
            // Mirrors the master/revision/iteration overload, but reads every value through
            // sbzItem.GetAttrValue(class part, name). The empty-result rule via strippedTemplate
            // is the same.
            if (expression == null || sbzItem == null)
                return "";
            string label = expression;

            string strippedTemplate = label;

            //首先转换自定义属性
            foreach (DEMetaAttribute attr in attributes)
            {
                // The attribute's own class name selects which part of the smart item holds the
                // value. An unknown class id leaves it as "". Permission is still checked against
                // the item's class.
                DEMetaClass meta = ModelContext.MetaModel.GetClass(attr.ClassId);
                string cname = "";
                if (meta != null)
                    cname = meta.Name;
                int canDo;
                canDo = PLGrantPerm.CanDoClassAttribute(userOid, sbzItem.ClassName, attr.Name);
                if (canDo == 0)
                {
                    continue;
                }
                if (expression.IndexOf("[" + attr.Name + "]") > -1)
                {
                    object obj = sbzItem.GetAttrValue(cname, attr.Name);
                    // A missing value becomes "", so it substitutes as empty text.
                    if (obj == null)
                        obj = "";
                    if (attr.Name == ItemUtil.CREATOR)
                        label = label.Replace("[" + attr.Name + "]", PrincipalRepository.GetPrincipalName((Guid)obj));
                    else
                        label = label.Replace("[" + attr.Name + "]", Convert.ToString(obj));
                    strippedTemplate = strippedTemplate.Replace("[" + attr.Name + "]", "");
                }
            }

            //固有属性（包括属性类型包括定版的固有属性，涉及属性包括 版本属性的固有属性、对象的安全级别、版本模式两个固有属性）
            ArrayList allFixedAttrs = FixedAttribute.GetAllFixedAttrs();

            foreach (FixedAttribute attr in allFixedAttrs)
            {
                if (attr.AttrClass == ConstCommon.CONST_ATTRNAME_MASTER)
                {
                    if (expression.IndexOf("{" + attr.AttrName + "}") > -1)
                    {
                        if (attr.AttrName == ItemUtil.PHASE)
                        {
                            string phaseLabel = "";
                            try
                            {
                                phaseLabel = PLLifeCycle.GetPhaseName(sbzItem.Phase);
                            }
                            catch
                            {
                            }
                            label = label.Replace("{" + attr.AttrName + "}", phaseLabel);
                        }
                        else
                        {
                            // The released text replaces the state when the item's revision number
                            // differs from its last revision. The other master fields follow the
                            // same rules as the DEItemMaster2 overload, read from sbzItem.
                            if (attr.AttrName == ConstCommon.CONST_STATE && sbzItem.RevNum != sbzItem.LastRevision)
                                label = label.Replace("{" + attr.AttrName + "}", "定版");
                            else if (attr.AttrName == ItemUtil.HASFILE)
                                label = label.Replace("{" + attr.AttrName + "}", sbzItem.HasFile ? "是" : "否");
                            else if (attr.AttrName == ConstCommon.CONST_HOLDER)
                                label = label.Replace("{" + attr.AttrName + "}", PrincipalRepository.GetPrincipalName(sbzItem.Holder));
                            else
                                label = label.Replace("{" + attr.AttrName + "}", sbzItem.GetAttrValue(attr.AttrClass, attr.AttrName) == null ? "" : sbzItem.GetAttrValue(attr.AttrClass, attr.AttrName).ToString());
                        }
                        strippedTemplate = strippedTemplate.Replace("{" + attr.AttrName + "}", "");
                    }
                }

                if (attr.AttrClass == ConstCommon.CONST_ATTRNAME_REVISION)
                {
                    if (expression.IndexOf("{" + attr.AttrName + "}") > -1)
                    {
                        string name = attr.AttrName;
                        object value = sbzItem.GetAttrValue(attr.AttrClass, name) == null ? "" : sbzItem.GetAttrValue(attr.AttrClass, name);
                        if (name == ConstCommon.CONST_RELEASER || name == ConstCommon.CONST_CREATOR)
                            value = PrincipalRepository.GetPrincipalName((Guid)value);
                        else
                            value = value.ToString();
                        label = label.Replace("{" + attr.AttrName + "}", (string)value);
                        strippedTemplate = strippedTemplate.Replace("{" + attr.AttrName + "}", "");
                    }
                }
            }

            if (label == strippedTemplate)
                label = "";

            return label;
        }

        #endregion

        #region FILE相关功能

        ///////文件名的处理方法
        public static string GetFilePath(string fileName)
        {
            // Returns the text before the last backslash. For example, "C:\dir\a.txt" gives
            // "C:\dir". The name must contain a backslash, because LastIndexOf returns -1
            // otherwise and Substring(0, -1) throws.
            int i = fileName.LastIndexOf("\\");
            return fileName.Substring(0, i);
        }

        //获取目录中的文件名
        public static string GetFileName(string fileName)
        {
            // Returns the text after the last backslash. Without a backslash, i + 1 is 0 and the
            // whole string comes back.
            int i = fileName.LastIndexOf("\\");
            return fileName.Substring(i + 1);
        }

        #endregion

        #region math

        //计算两个字符串的相似度，返回一个0到1的浮点数
        //自己定义了一个相似度算法
        public static double BlurCompare(string a, string b)
        {
            //a长b短情况,将a,b互换(因为匹配次数以短的为多)
            int _GoWith_continue = 0;//a和b匹配字符连续总数
            // Holds the length of the current run of equal characters at equal positions. Half of
            // each finished run, using integer division, is added to _GoWith_continue.
            int _GoWith_continue_linshi = 0;//a和b匹配字符连续总数(临时)
            // Counts the positions where both strings have the same character. Only the first
            // _str_short_length positions are compared.
            int _CompareLength = 0;//比较匹配次数为短的字符长度,与length的结果&
            // Collects characters found in both strings. The correction term uses its length minus
            // _CompareLength.
            string _ContainString = "";//a和b一共包含的字符
            int j = a.Length - b.Length;
            // This ends up holding the shorter length, and j holds the length
            // difference. The loop indexes both strings only up to this length.
            int _str_short_length = b.Length;

            if (j <= 0)
            {
                j = -j;
                _str_short_length = a.Length;
            }
            int i;
            for (i = 0; i < _str_short_length; i++)
            {
                // Equal characters extend the current run. At a mismatch the run is closed, adding
                // linshi / 2, so a run of 3 adds 1 and a run of 1 adds 0.
                if (a[i] == b[i])
                {
                    _CompareLength++;
                    _GoWith_continue_linshi++;
                }
                else
                {
                    if (_GoWith_continue_linshi != 0)
                    {
                        _GoWith_continue = _GoWith_continue + _GoWith_continue_linshi / 2;
                        _GoWith_continue_linshi = 0;
                    }
                }
                if (_ContainString.IndexOf(b[i]) < 0)
                {
                    if (a.IndexOf(b[i]) >= 0)
                        _ContainString = _ContainString + a[i].ToString();
                }
                if (_ContainString.IndexOf(a[i]) < 0)
                {
                    if (b.IndexOf(a[i]) >= 0)
                        _ContainString = _ContainString + b[i].ToString();
                }
            }
            // Closes a run that reaches the end of the shorter string.
            if (_GoWith_continue_linshi != 0)
                _GoWith_continue = _GoWith_continue + _GoWith_continue_linshi / 2;
            //a.扩大两个相同字符串的相似度计算精度
            double _similarity = _CompareLength * 0.5 / (_str_short_length + j) + _GoWith_continue * 0.2 / (_str_short_length / 2);
            //b.当两个字符串完全相等相似度则小于1
            if (_similarity == 0.7) _similarity = 1;
            // c.修正值：
            //当前比较匹配字符的相似度准确度的一个修正值(在比较的字符长度+本身一样的长度)
            else _similarity += (_ContainString.Length - _CompareLength) * 0.3 / _str_short_length;
            //NaN表示不存在数字：
            if (_similarity.Equals(Double.NaN))
            {
                if (a.IndexOf(b) >= 0)
                {
                    //包含关系的精度和字符长度有关
                    return b.Length / (a.Length * 10.0);
                }
                else
                {
                    return _similarity;
                }
            }
            return _similarity;
        }

        #endregion

        #region 继承属性，并处理控制继承属性

        /// <summary>
        /// Copies values from the parent (lItem) to the child (rItem) along the attribute pairs
        /// defined for relName between the two classes. It returns the recorded parent values only
        /// when allowFix is true; otherwise, or when no pairs exist, it returns null.
        /// </summary>
        public static Hashtable FillInheritAttrValues(DEBusinessItem lItem, DEBusinessItem rItem, string relName, bool appendValue, bool allowFix)
        {
            Hashtable fixedAttrTable = null;
            DERelationAttrMap[] attrMaps = ModelContext.MetaModel.GetRelationAttributePeer(relName, rItem.ClassName, lItem.ClassName);
            for (int j = 0; j < attrMaps.Length; j++)
            {
                // Reads the parent value through the left attribute's full name. Null means the
                // parent has no value for this pair.
                object value = ItemUtil.GetAttrValue(lItem, GenericAttribute.GetFullName(attrMaps[j].LeftAttrName));
                if (allowFix)//允许被父对象的继承属性影响
                {
                    // Hashtable.Add throws ArgumentException if two pairs map to the same right
                    // attribute. The table records the parent value before the child override
                    // below, not the value finally written.
                    if (fixedAttrTable == null) fixedAttrTable = new Hashtable();
                    //向Hashtable发送当前值
                    fixedAttrTable.Add(GenericAttribute.GetFullName(attrMaps[j].RightAttrName), value);

                    //本身有值，作为默认值，且被继承属性的当前值为空，或者包含在左侧的属性值里
                    object valueOfR = ItemUtil.GetAttrValue(rItem, GenericAttribute.GetFullName(attrMaps[j].RightAttrName));
                    // The child keeps its own value when the parent value is null or when the
                    // child's text already contains the parent's. For example, parent "A" and
                    // child "AB" keep "AB".
                    if (value == null || (valueOfR != null && valueOfR.ToString().IndexOf(value.ToString()) > -1))
                    {
                        value = valueOfR;
                    }
                }

                if (value != null)
                {
                    // Only right attributes in category "I" are written, and always to rItem's
                    // iteration. Values bound for other categories are read but not applied.
                    if (GenericAttribute.GetCategory(attrMaps[j].RightAttrName) == "I")
                    {
                        if (appendValue && value is string)
                        {
                            string a = value as string;
                            string b = rItem.Iteration.GetAttrValue(GenericAttribute.GetOriginalName(attrMaps[j].RightAttrName)) as string;
                            // In append mode, two non-empty strings are joined with "|". For
                            // example, existing "X" and inherited "Y" become "X|Y". Otherwise the
                            // value replaces the existing one.
                            if (b != null && b != "" && a != "")
                            {
                                rItem.Iteration.SetAttrValue(GenericAttribute.GetOriginalName(attrMaps[j].RightAttrName), b + "|" + a);
                                continue;
                            }

                        }
                        rItem.Iteration.SetAttrValue(GenericAttribute.GetOriginalName(attrMaps[j].RightAttrName), value);
                    }

                }
            }
            return fixedAttrTable;
        }

        #endregion

        /// <summary>
        /// Builds a new iteration with the same Oid, class, creation data, iteration number and
        /// revision Oid, then copies every AttrValues entry by key. Fields not set here are not
        /// taken from oldIter.
        /// </summary>
        public static DEItemIteration2 CloneIteration(DEItemIteration2 oldIter)
        {
            DEItemIteration2 newIter = new DEItemIteration2();
            newIter.Oid = oldIter.Oid;
            newIter.ClassName = oldIter.ClassName;
            newIter.CreateTime = oldIter.CreateTime;
            newIter.Creator = oldIter.Creator;
            newIter.Iteration = oldIter.Iteration;
            newIter.RevisionOid = oldIter.RevisionOid;
            System.Collections.IDictionaryEnumerator ide = oldIter.AttrValues.GetEnumerator();
            while (ide.MoveNext())
            {
                // Entries are assigned one by one, so a key on both sides ends up with the value
                // from oldIter.
                newIter.AttrValues[ide.Key] = ide.Value;
            }
            return newIter;
        }

        #region
        /// <summary>
        /// Writes the table as tab-separated text with CRLF line ends, starting with a header row
        /// of column names. Every cell, including the last in a row, is followed by a tab. A null
        /// table returns without creating the file.
        /// </summary>
        public static void WriteTableIntoFile(string fileName, DataTable table)
        {
            if (table == null) return;
            // append is false, so an existing file is overwritten. The text uses the platform's
            // Encoding.Default.
            StreamWriter SW1 = new StreamWriter(fileName, false, Encoding.Default);
            try
            {
                DataColumn dc;
                //写入列头
                foreach (object objCol in table.Columns)
                {
                    dc = (DataColumn)objCol;
                    SW1.Write(dc.ColumnName + "\t");
                }
                SW1.Write("\r\n");
                //写入数据
                foreach (DataRow dr in table.Rows)
                {
                    foreach (object objCol in table.Columns)
                    {
                        dc = (DataColumn)objCol;
                        // Database nulls are written as empty cells. Other values use
                        // Convert.ToString without escaping, so a tab or line break inside a value
                        // splits the cell or row in the output.
                        if (dr.IsNull(dc.ColumnName))
                            SW1.Write("\t");
                        else
                            SW1.Write(Convert.ToString(dr[dc.ColumnName]) + "\t");
                    }
                    SW1.Write("\r\n");
                }
            }
            finally
            {
                // Flush and Close run in the finally block, so the file handle is released even
                // when writing a row throws.
                SW1.Flush();
                SW1.Close();
            }
        }
        #endregion
    }
}
