// Stand-in for the Selleno.DraveLio platform (namespace Selleno.DraveLio.DEL.Admin.DataModel), which the tree does not hold:
// only the types and members that Selleno.DraveLio.Common.Interface and Selleno.DraveLio.PLL.Product2 call; the server-side objects come from RemoteProxy.
using System;
using System.Collections;
using System.Data;

namespace Selleno.DraveLio.DEL.Admin.DataModel
{
    /// <summary>
    /// Declares data-model types whose fields are all dynamic and start null, whose methods accept
    /// any arguments and return null, and whose two constructors ignore their arguments;
    /// DEConditionNode and DEConditionTree share the Nodes and ChildrenRelation fields, and
    /// DEConditionTree.FromString is static.
    /// </summary>
    public class DEAssociationSequence { }
    public class DEConditionNode
    {
        public dynamic HasChildren;
        public dynamic Nodes;
        public dynamic ChildrenRelation;
        public dynamic AttrBelongClass;
        public dynamic ClassName;
        public dynamic ConditionAttrName;
        public dynamic AttrName;
        public dynamic Operator;
        public dynamic AttrValue;
    }
    public class DEConditionTree
    {
        public static dynamic FromString(params object[] args) { return null; }
        public dynamic Nodes;
        public dynamic ChildrenRelation;
    }
    public class DEDisplayScenario { }
    public class DEDisplaySchema { }
    public class DELightLinkRelationSet
    {
        public DELightLinkRelationSet(params object[] args) { }
        public dynamic AddRelationList(params object[] args) { return null; }
    }
    public class DELinkAggregation
    {
        public dynamic ConditionScript;
    }
    public class DELinkRelationSet
    {
        public DELinkRelationSet(params object[] args) { }
        public dynamic AddRelationList(params object[] args) { return null; }
        public dynamic RelationBizItemLists;
        public dynamic GetRelationBizItemList(params object[] args) { return null; }
    }
    public class DEMeta { }
    public class DEMetaAttribute
    {
        public dynamic DafaultValue;
        public dynamic DataType2;
        public dynamic Name;
        public dynamic DataType;
        public dynamic Size;
        public dynamic Label;
        public dynamic Oid;
        public dynamic GetEditorSetup(params object[] args) { return null; }
        public dynamic ClassId;
        public dynamic SpecialType;
    }
    public class DEMetaClass
    {
        public dynamic Name;
    }
    public class DEMetaClassEx
    {
        public dynamic Attributes;
    }
    public class DEMetaContext
    {
        public dynamic Label;
    }
    public class DEMetaDGParameter { }
    public class DEMetaDocTemplet { }
    public class DEMetaRelation
    {
        public dynamic RightClassName;
        public dynamic LeftClassName;
        public dynamic IsEffectedByMultiView;
        public dynamic Name;
        public dynamic Oid;
    }
    public class DEReference { }
    public class DERelation2
    {
        public dynamic State;
        public dynamic GetAttrValue(params object[] args) { return null; }
        public dynamic SetAttrValue(params object[] args) { return null; }
        public dynamic RightObjRev;
        public dynamic RelationName;
    }
    public class DERelationAttrMap
    {
        public dynamic RightAttrName;
        public dynamic LeftAttrName;
    }
    public class DEUniqueKeyFields { }
    public interface IDataModelRepository { }
}
