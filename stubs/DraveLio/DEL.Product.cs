// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Product), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Product
{
    /// <summary>
    /// Declares product types as shells in which every field is dynamic and starts null, and the
    /// DEFolder2 constructor ignores its arguments. Each method body other than one takes any
    /// arguments and returns null. The exception is DEImportBom.GetMergeAttrValue with two ref
    /// parameters, which returns nothing and leaves both references as passed; a call with ref
    /// arguments binds to it, since the params overload cannot take ref. DEItemIteration2 inherits
    /// HasFile from DEObjectAttachFile. Several enums have no members, so only their default zero
    /// exists. IBizItem only declares members for implementers.
    /// </summary>
    public enum AutoLinkExecuteDirection {  }
    public enum BizItemMode { Normal }
    public class DEAggregation { }
    public class DEAutoLinkRule { }
    public class DEBizOpRecord
    {
        public dynamic BizId;
        public dynamic Executor;
        public dynamic ExecuteTime;
        public dynamic Desc;
    }
    public class DEBusinessItem
    {
        public dynamic Iteration;
        public dynamic State;
        public dynamic Holder;
        public dynamic Master;
        public dynamic ClassName;
        public dynamic Revision;
        public dynamic IterNum;
        public dynamic MasterOid;
        public dynamic RevNum;
    }
    public class DECfgConstraints { }
    public class DEClassFormula { }
    public class DEDataCheck { }
    public class DEDataView { }
    public class DEDataViewBranch { }
    public class DEDifferStructure { }
    public class DEDownloadFile { }
    public class DEDownloadSignaturFile
    {
        public dynamic SignatureInfos;
        public dynamic Item;
    }
    public class DEEffectivitySet { }
    public class DEExportEvent { }
    public class DEFolder2
    {
        public dynamic Oid;
        public DEFolder2(params object[] args) { }
        public dynamic FolderType;
    }
    public class DEFolderTree { }
    public class DEFullRelationBizItem { }
    public class DEImportBom
    {
        public dynamic IsItemAttrDefined(params object[] args) { return null; }
        public dynamic BIdName;
        public dynamic lstMergeAttr;
        public dynamic lstBomAttr;
        public dynamic IsGenIDForTitleNull;
        public dynamic IsGenIDForBomNull;
        public dynamic IsGenIDForDocTitleNull;
        public dynamic lstPartAttr;
        public dynamic FileItemId;
        public dynamic lstDocAttr;
        public dynamic IdName;
        public dynamic AddItem(params object[] args) { return null; }
        public void GetMergeAttrValue(ref Hashtable attrValues, ref ArrayList bomValues) { }
        public dynamic lstSpecialAttrValue;
        public dynamic GetSpeciAttrValue(params object[] args) { return null; }
        public dynamic GetPartType(params object[] args) { return null; }
        public dynamic GetDocMergeAttrValue(params object[] args) { return null; }
        public dynamic FIdName;
        public dynamic DocClass;
        public dynamic PIdName;
        public dynamic lstLinkAttr;
        public dynamic DefPartClass;
        public dynamic P2PRightClsName;
        public dynamic GetMergeAttrValue(params object[] args) { return null; }
    }
    public class DEImportOption
    {
        public dynamic Import;
    }
    public class DEItemContext { }
    public class DEItemContextList { }
    public class DEItemIteration2 : DEObjectAttachFile
    {
        public dynamic Oid;
        public dynamic ClassName;
        public dynamic LinkRelationSet;
        public dynamic LightLinkRelationSet;
        public dynamic AcceptAttributeChanges(params object[] args) { return null; }
        public dynamic FileList;
        public dynamic SetRelationCount(params object[] args) { return null; }
        public dynamic Clone(params object[] args) { return null; }
        public dynamic CreateTime;
        public dynamic Creator;
        public dynamic Iteration;
        public dynamic RevisionOid;
        public dynamic AttrValues;
        public dynamic GetAttrValue(params object[] args) { return null; }
        public dynamic SetAttrValue(params object[] args) { return null; }
    }
    public class DEItemMaster2
    {
        public dynamic ViewModel;
        public dynamic ClassName;
        public dynamic Phase;
        public dynamic LastRevision;
        public dynamic Holder;
        public dynamic GetAttrValue(params object[] args) { return null; }
    }
    public class DEItemRevision2
    {
        public dynamic GetAttrValue(params object[] args) { return null; }
        public dynamic Revision;
    }
    public class DEItemsViewSchema { }
    public class DEMarkup { }
    public class DEObjectAttachFile
    {
        public dynamic HasFile;
    }
    public class DEPSOption
    {
        public dynamic CurView;
        public dynamic UserOid;
        public dynamic DeadLine;
        public dynamic CloneAsLocal(params object[] args) { return null; }
        public dynamic NewSession(params object[] args) { return null; }
        public dynamic ViewWay;
        public dynamic IsGlobal;
        public dynamic ConfigStatus;
        public dynamic ConfigStatusRev;
        public dynamic ProductSnapshot;
        public dynamic Context;
    }
    public class DEPartToVGrp { }
    public class DERelatedItemFiles { }
    public class DERelationBizItem
    {
        public dynamic BizItem;
        public dynamic Relation;
    }
    public class DERelationBizItemList
    {
        public dynamic RelationList;
        public dynamic AcceptChanges(params object[] args) { return null; }
        public dynamic RearrangeOrders(params object[] args) { return null; }
    }
    public class DERelationList { }
    public class DERelationStructureView { }
    public class DERevEffectivityItem { }
    public class DESecureFile { }
    public class DESecureFileList { }
    public class DESmartBizItem
    {
        public dynamic IterOid;
        public dynamic MasterOid;
        public dynamic RevOid;
        public dynamic ClassName;
        public dynamic GetAttrValue(params object[] args) { return null; }
        public dynamic Phase;
        public dynamic LastRevision;
        public dynamic RevNum;
        public dynamic HasFile;
        public dynamic Holder;
    }
    public class DESmartBizItemTree { }
    public class DESnapshot
    {
        public dynamic Clone(params object[] args) { return null; }
        public dynamic DiffList;
    }
    public class DESnapshotDiff
    {
        public dynamic BizItem;
    }
    public class DEVCondition { }
    public class DEVStatus
    {
        public dynamic Name;
        public dynamic CreateTime;
    }
    public class DEVar { }
    public class DEVarGroup { }
    public class DEVarValue { }
    public class DEView { }
    public enum EffectivitySetType {  }
    public enum GetItemContextWay {  }
    public interface IBizItem
    {
        dynamic ToSmartBizItem(params object[] args);
        dynamic MasterOid { get; set; }
        dynamic ClassName { get; set; }
        dynamic RevNum { get; set; }
        dynamic IterNum { get; set; }
        dynamic LastIteration { get; set; }
        dynamic LastRevision { get; set; }
        dynamic State { get; set; }
    }
    public enum OperatorType { Equal, NotEqual, GreaterThan, GreaterEqThan, LessThan, LessEqThan, Contains, Start, End }
    public enum PLMDataType { TEXT, FILE, IMAGE, PASSWORD, DATE, STRING, INTEGER, ENUM }
    public enum RevOccurrenceType {  }
    public enum RevisionEffectivityWay { EarlierDeadline, EarlierDeadlineIter, StrictIter, StrictRev, StrictLatestRev, LatestVRev, LatestVIter, None }
}
