// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.Common), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.Common
{
    public class AttrItem
    {
        public dynamic SysAttr;
        public dynamic Name;
        public dynamic TheType;
        public dynamic CName;
        public AttrItem(params object[] args) { }
    }
    public enum AttrTypes { Link, Document, Edoc, Right, File, Common }
    public class BrowserDisplayRule { }
    public enum BusinessItemType { NA, Blank, MoreThanOne, EffectivitySet, EffectivityItem }
    public class CLCopyData
    {
        public dynamic Count;
        public dynamic this[int index] { get { return null; } }
    }
    public class CommandInfo { }
    public class ConditionAttribute
    {
        public ConditionAttribute(params object[] args) { }
    }
    public class ConditionAttributeName
    {
        public const string MASTER = "MASTER";
        public ConditionAttributeName(params object[] args) { }
        public const string REVISION = "REVISION";
        public const string ITERATION = "ITERATION";
    }
    public enum ConditionsRelation { Or }
    public class ConstCommon
    {
        public static bool FUNCTION_SAFECAD;
        public static bool FUNCTION_EDMS;
        public const string CONST_ATTRNAME_REVISION = "CONST_ATTRNAME_REVISION";
        public const string CONST_RELEASER = "CONST_RELEASER";
        public const string CONST_CREATOR = "CONST_CREATOR";
        public const string CONST_ATTRNAME_MASTER = "CONST_ATTRNAME_MASTER";
        public const string CONST_STATE = "CONST_STATE";
        public const string CONST_HOLDER = "CONST_HOLDER";
        public static bool FUNCTION_LIFECYCLE_MODELING;
        public static bool FUNCTION_BRAROVIK;
        public static bool FUNCTION_PRODUCT_SNAPSHOT;
        public static bool FUNCTION_MUILTIVIEW_MANAGEMENT;
        public static bool FUNCTION_PRODUCT_VARCONFIG;
        public static bool FUNCTION_CONTEXT;
        public const string OPTION_SORT_FOLDER = "OPTION_SORT_FOLDER";
        public const string OPTION_SORT_CLITEM = "OPTION_SORT_CLITEM";
    }
    public class ConstConfig
    {
        public static dynamic GetPath(params object[] args) { return null; }
    }
    public class DEOperation { }
    public enum DataType { String, FixString, ByteArray, DateTime, Decimal, Guid, Int16, Int32, Int64 }
    public class Evvovo { }
    public class FSClientUtil
    {
        public static dynamic DownloadFile(params object[] args) { return null; }
    }
    public enum FileConvertOperTye {  }
    public class FixedAttribute
    {
        public dynamic AttrClass;
        public dynamic AttrName;
        public static dynamic GetAllFixedAttrs(params object[] args) { return null; }
    }
    public class GenericAttribute
    {
        public static dynamic GetCategory(params object[] args) { return null; }
        public static dynamic GetOriginalName(params object[] args) { return null; }
        public static dynamic GetFullName(params object[] args) { return null; }
    }
    public enum ImportType { All, DocOnly, Bom }
    public enum ItemMatchType { Master, Revision, Iteration }
    public enum ItemState { CheckOut, InBox, OutBox, Released, Riped, Preliminary, CheckIn }
    public class ItemUtil
    {
        public static dynamic GetAttrValue(params object[] args) { return null; }
        public const string CREATOR = "CREATOR";
        public const string PHASE = "PHASE";
        public const string HASFILE = "HASFILE";
        public const string ID = "ID";
        public const string CLASS = "CLASS";
        public const string STATE = "STATE";
        public const string SECURITYLEVEL = "SECURITYLEVEL";
        public const string CREATETIME = "CREATETIME";
        public const string REVLABEL = "REVLABEL";
        public const string RELEASER = "RELEASER";
        public const string RELEASETIME = "RELEASETIME";
    }
    public class MDTCatch
    {
        public class MDTIntegrationClass
        {
            public void GetMDTBomData(ref string modPath, ref string bomFile) { }
        }
    }
    public class ModelContext
    {
        public static dynamic MetaModel;
        public static dynamic IsExistNewCode(params object[] args) { return null; }
        public static dynamic IsIDAutoGenerateAtNew(params object[] args) { return null; }
        public static dynamic IsBindNewClsCode(params object[] args) { return null; }
        public static dynamic IsBindNewAutoCode(params object[] args) { return null; }
        public static dynamic GetClsVirClassOid(params object[] args) { return null; }
        public static dynamic GetExAttributeByOid(params object[] args) { return null; }
        public static dynamic GetSpecTypeNameByOid(params object[] args) { return null; }
    }
    public class ObjectInfoForBPM
    {
        public ObjectInfoForBPM(params object[] args) { }
        public dynamic OptionalStr1;
    }
    public class PLDataModel { }
    public class PLMException : Exception
    {
        public PLMException(params object[] args) { }
    }
    public class PPRequest { }
    public class PPResponse { }
    public class PrincipalRepository
    {
        public static dynamic GetPrincipalName(params object[] args) { return null; }
        public static dynamic GetPrincipalNameOnly(params object[] args) { return null; }
    }
    public class ProductException : Exception
    {
        public ProductException(params object[] args) { }
    }
    public enum RelationState { Deleted }
}
