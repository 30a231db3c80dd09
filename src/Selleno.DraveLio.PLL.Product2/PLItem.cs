/*
 * Client-side business-item helpers that save iterations and link relations through a remote IItem
 * agent, filter relation items against a condition tree, produce item IDs, and build new in-memory
 * items with default or inherited attribute values. The save methods split each iteration's
 * relation lists into a full local set and a light set of changes that goes to the agent. After a
 * successful save they accept the full set, and after a failure they restore it. Filtering keeps a
 * 'Y'/'N'/'X' mark per item while it walks the tree recursively. GetNewItem, LoadDefaultValue and
 * LoadInheritValue all work on items shaped by CreateBizItem.
 */
using System;
using System.Collections;

using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.PLL.Common;
using Selleno.DraveLio.PLL.Environment;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.DataModel;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// Item 的摘要说明。
	/// </summary>
	public class PLItem
	{
		/// <summary>
		/// Each read asks RemoteProxy for an IItem and casts it. Every server call in this class
		/// goes through this property.
		/// </summary>
		public static IItem Agent
		{
			get 
			{
				return (IItem)RemoteProxy.GetObject(typeof(IItem));
			}
		}

		/// <summary>
		/// Same as the four-argument overload with a null option.
		/// </summary>
		public static DEItemIteration2 UpdateItemIteration(DEItemIteration2 iteration, Guid userOid, bool needRetriveLinks)
		{
            return UpdateItemIteration(iteration, userOid, needRetriveLinks, null);
		}

		/// <summary>
		/// Sends the iteration to the agent carrying only changed relation rows. The full lists are
		/// first moved into a local set, and the iteration's own LinkRelationSet is emptied. If the
		/// call throws, the full set is put back before rethrowing, so the caller's unsaved
		/// relation edits survive. When needRetriveLinks is false, the local lists are accepted and
		/// counted, then attached to the returned iteration, so the caller keeps its links without
		/// reloading. A null iteration returns null without calling the agent.
		/// </summary>
		public static DEItemIteration2 UpdateItemIteration(DEItemIteration2 iteration, Guid userOid, bool needRetriveLinks, DEPSOption option)
		{
			if(iteration == null)
				return null;

			DELinkRelationSet set = new DELinkRelationSet(iteration.Oid, iteration.ClassName);				
			DELightLinkRelationSet light = new DELightLinkRelationSet(iteration.Oid, iteration.ClassName);

			foreach(string relName in iteration.LinkRelationSet.RelationBizItemLists.Keys)
			{
				DERelationBizItemList relItems = iteration.LinkRelationSet.GetRelationBizItemList(relName);
				set.AddRelationList(relName, relItems);
				// Only the result of GetChanges goes into the light set, under the same relation
				// name as the full list.
				light.AddRelationList(relName, relItems.RelationList.GetChanges());
			}
			// The full lists now live only in set, so clearing here keeps them out of the payload.
			iteration.LinkRelationSet.RelationBizItemLists.Clear();
			iteration.LightLinkRelationSet = light;
			
			DEItemIteration2 newIteration = null;
			try
			{
				newIteration = Agent.UpdateItemIteration(iteration, userOid, option);
				// Attribute changes are accepted only after the agent returns. If the call throws,
				// they stay pending.
				iteration.AcceptAttributeChanges();
			}
			catch(Exception e)
			{
				// Restores the full lists taken out above, because the iteration's own copy was
				// cleared before the call.
				iteration.LinkRelationSet = set;
				throw e;
			}
			finally
			{
				// Runs on both success and failure, so file-list changes are reset and the light
				// change lists are emptied either way.
				iteration.FileList.ResetChanges();
				iteration.LightLinkRelationSet.RelationLists.Clear();
			}
			// When true, the iteration returned by the agent is kept as is and the local set is
			// dropped.
			if(!needRetriveLinks)
			{
				foreach(string relName in set.RelationBizItemLists.Keys)
				{
					// Accepting marks the changes just sent as committed, so a later save does not
					// send them again.
					set.GetRelationBizItemList(relName).AcceptChanges();
					if(PLSystemParam.ParameterRearrangePSOrders)
						set.GetRelationBizItemList(relName).RearrangeOrders(true);
					// The count stored is the list size after AcceptChanges and any reordering. A
					// list left with 3 relations records 3 for that name.
					newIteration.SetRelationCount(relName, 
						set.GetRelationBizItemList(relName).RelationList.Count);
				}
				if(newIteration != null)
					newIteration.LinkRelationSet = set;
			}
			return newIteration;
		}

		public static DEItemIteration2 UpdateItemIterationDirectly(DEBusinessItem item, Guid userOid, bool needRetriveLinks)
		{
            return UpdateItemIterationDirectly(item, userOid, needRetriveLinks, null);
		}

		/// <summary>
		/// Works like UpdateItemIteration on item.Iteration, but hands the whole business item to
		/// the agent's direct update call.
		/// </summary>
		public static DEItemIteration2 UpdateItemIterationDirectly(DEBusinessItem item, Guid userOid, bool needRetriveLinks, DEPSOption option)
		{
			if(item == null)
				return null;

			DEItemIteration2 iteration = item.Iteration;

			DELinkRelationSet set = new DELinkRelationSet(iteration.Oid, iteration.ClassName);				
			DELightLinkRelationSet light = new DELightLinkRelationSet(iteration.Oid, iteration.ClassName);

			foreach(string relName in iteration.LinkRelationSet.RelationBizItemLists.Keys)
			{
				DERelationBizItemList relItems = iteration.LinkRelationSet.GetRelationBizItemList(relName);
				set.AddRelationList(relName, relItems);
				light.AddRelationList(relName, relItems.RelationList.GetChanges());
			}
			iteration.LinkRelationSet.RelationBizItemLists.Clear();
			iteration.LightLinkRelationSet = light;
			
			DEItemIteration2 newIteration = null;
			try
			{
				newIteration = Agent.UpdateItemIterationDirectly(item, userOid, option);
				iteration.AcceptAttributeChanges();
			}
			catch(Exception e)
			{
				iteration.LinkRelationSet = set;
				throw e;
			}
			finally
			{
				iteration.FileList.ResetChanges();
				iteration.LightLinkRelationSet.RelationLists.Clear();
			}
			if(!needRetriveLinks)
			{
				foreach(string relName in set.RelationBizItemLists.Keys)
				{
					set.GetRelationBizItemList(relName).AcceptChanges();
					if(PLSystemParam.ParameterRearrangePSOrders)
						set.GetRelationBizItemList(relName).RearrangeOrders(true);
					newIteration.SetRelationCount(relName, 
						set.GetRelationBizItemList(relName).RelationList.Count);
				}
				if(newIteration != null)
					newIteration.LinkRelationSet = set;
			}
			return newIteration;
		}
		
		/// <summary>
		/// Works on the result of iteration.Clone. Its light set gets the full relation lists, not
		/// just the changes, and its LinkRelationSet is emptied before the agent updates and checks
		/// in. A null iteration returns null.
		/// </summary>
		public static DEBusinessItem UpdateAndCheckIn(Guid masterOid, string className, DEItemIteration2 iteration, Guid userOid, string desc)
		{
			if(iteration == null)
				return null;

			DEItemIteration2 part = iteration.Clone();								
			part.LightLinkRelationSet.RelationLists.Clear();

			foreach(string relName in part.LinkRelationSet.RelationBizItemLists.Keys)
			{
				DERelationBizItemList relItems = part.LinkRelationSet.GetRelationBizItemList(relName);
				// The whole list goes in here, unlike the update methods, which send only
				// GetChanges.
				part.LightLinkRelationSet.AddRelationList(relName, relItems.RelationList);
			}
			part.LinkRelationSet.RelationBizItemLists.Clear();

			return Agent.UpdateAndCheckIn(masterOid, className, part, userOid, desc);
		}		

		/// <summary>
		/// Saves one named relation list of the item. If relName has no list, nothing happens and
		/// no agent call is made. Changes are accepted only after the agent call returns, so an
		/// exception leaves them pending for a retry.
		/// </summary>
		public static void UpdateLinkRelations(DEBusinessItem item, string relName, Guid userOid, DEPSOption option)
		{
			DERelationBizItemList relItems = item.Iteration.LinkRelationSet.GetRelationBizItemList(relName);
			if(relItems != null)
			{
                #region 设置PARTTOPART的默认值==================
                // For this relation, any non-deleted relation with no NUMBER takes the metamodel
                // default converted to decimal. A default "2" gives 2m. A default that won't
                // convert throws inside the try, is ignored, and leaves NUMBER null.
                if (relName == "PARTTOPART")
                {
                    foreach (DERelation2 relation in relItems.RelationList)
                    {
                        if (relation.State == RelationState.Deleted)
                            continue;
                        if (relation.GetAttrValue("NUMBER") == null)
                        {
                            DEMetaAttribute metaAttr = ModelContext.MetaModel.GetAttribute("PARTTOPART", "NUMBER");
                            if (metaAttr != null && metaAttr.DafaultValue != null)
                            {
                                try
                                {
                                    relation.SetAttrValue("NUMBER", Convert.ToDecimal(metaAttr.DafaultValue));
                                }
                                catch
                                {

                                }
                            }
                        }
                    }
                } 
            #endregion
                
                // The checked-out path is taken only when the item is checked out and held by this
                // user. Any other state or holder uses the direct update.
                if((item.State == ItemState.CheckOut) && (item.Holder == userOid))
					Agent.UpdateLinkRelations(item.Master.Oid, relItems.RelationList.GetChanges(), userOid, option);
				else
					Agent.UpdateLinkRelationsDirectly(item.Master.Oid, relItems.RelationList.GetChanges(), userOid, option);

				relItems.AcceptChanges();
				// Reordering runs after AcceptChanges and before the count is stored on the
				// iteration.
				if(PLSystemParam.ParameterRearrangePSOrders)
					relItems.RearrangeOrders(true);
				item.Iteration.SetRelationCount(relName, relItems.RelationList.Count);
			}
		}

		/// <summary>
		/// Same default filling and bookkeeping as UpdateLinkRelations, but the direct agent call
		/// is always used, whatever the checkout state or holder.
		/// </summary>
		public static void UpdateLinkRelationsDirectly(DEBusinessItem item, string relName, Guid userOid, DEPSOption option)
		{
			DERelationBizItemList relItems = item.Iteration.LinkRelationSet.GetRelationBizItemList(relName);
			if(relItems != null)
			{
                #region 设置PARTTOPART的默认值==================
                if (relName == "PARTTOPART")
                {
                    foreach (DERelation2 relation in relItems.RelationList)
                    {
                        if (relation.State == RelationState.Deleted)
                            continue;
                        if (relation.GetAttrValue("NUMBER") == null)
                        {
                            DEMetaAttribute metaAttr = ModelContext.MetaModel.GetAttribute("PARTTOPART", "NUMBER");
                            if (metaAttr != null && metaAttr.DafaultValue != null)
                            {
                                try
                                {
                                    relation.SetAttrValue("NUMBER", Convert.ToDecimal(metaAttr.DafaultValue));
                                }
                                catch
                                {
                                }
                            }
                        }
                    }
                }
                #endregion

				Agent.UpdateLinkRelationsDirectly(item.Master.Oid, relItems.RelationList.GetChanges(), userOid, option);

				relItems.AcceptChanges();
				if(PLSystemParam.ParameterRearrangePSOrders)
					relItems.RearrangeOrders(true);
				item.Iteration.SetRelationCount(relName, relItems.RelationList.Count);
			}
		}

		public static string AutoGenerateID()
		{
			return Agent.AutoGenerateID();
		}

		public static string AutoGenerateID(string className)
		{
			return Agent.AutoGenerateID(className);
		}

		public PLItem()
		{
		}

		//过滤业务对象
		public static ArrayList GetFilteredBizItems(object[] items, DELinkAggregation aggr)
		{
			// Null aggregation or a blank condition script returns every item unchanged. A script
			// that parses to a null tree returns an empty list.
			if(aggr == null)
				return new ArrayList(items);

			//仅仅过滤关联类
			if(aggr.ConditionScript==null || aggr.ConditionScript.Trim()=="")
				return new ArrayList(items);

            DEConditionTree tree = DEConditionTree.FromString(aggr.ConditionScript);
			if(tree == null)
				return new ArrayList();

			// Every item starts as 'X', meaning not decided. Only items that end as 'Y' are
			// returned, so 'N' and 'X' are both dropped.
			char[] match = new char[items.Length];
			for(int i=0; i<match.Length; i++)
				match[i] = 'X';

			// The top-level relation decides whether the first level is combined as OR or AND.
			NestedFilterBizItems(tree.Nodes, items, ref match, tree.ChildrenRelation== ConditionsRelation.Or);

			ArrayList filtered = new ArrayList();
			for(int i=0; i<items.Length; i++)
			{
				if(match[i] == 'Y')
					filtered.Add(items[i]);
			}
			return filtered;
		}

		/// <summary>
		/// Applies each node in turn to every item. With OR, items already 'Y' are skipped. With
		/// AND, items already 'N' are skipped. A leaf overwrites the mark with its own result.
		/// Trace AND over A and B: A gives 'Y' and B gives 'N', so the item ends 'N'. If A gives
		/// 'X' (not applicable) and B gives 'Y', the item ends 'Y'. A node with children recurses
		/// with its own OR/AND relation.
		/// </summary>
		private static void NestedFilterBizItems(ArrayList conNodes, object[] items, ref char[] match, bool isOr)
		{
			foreach(DEConditionNode node in conNodes)
			{
				for(int i=0; i<items.Length; i++)
				{
					if(isOr && match[i] == 'Y')
						continue;
					if(!isOr && match[i]=='N')
						continue;
					
					if(!node.HasChildren)
						match[i] = FilterBizItem(items[i] as DERelationBizItem, node);
					else
						NestedFilterBizItems(node.Nodes, items, ref match, node.ChildrenRelation == ConditionsRelation.Or);
				}
			}
		}

		/// <summary>
		/// Returns 'X' when the item is not a DERelationBizItem, when the node has children, or
		/// when the node's class does not apply to the item. Otherwise it returns 'Y' or 'N'. Any
		/// exception during comparison falls through to 'N'.
		/// </summary>
		private static char FilterBizItem(DERelationBizItem item, DEConditionNode con)
		{
			if(item == null || con.HasChildren)
				return 'X';
			
			object value = null;
			if(con.AttrBelongClass)
			{
				// Item attributes are read only when IsChild accepts the node class against the
				// item master's class name.
				if(!ModelContext.MetaModel.IsChild(con.ClassName, item.BizItem.Master.ClassName))
					return 'X';

				// The attribute type selects master, revision or iteration. Any other type leaves
				// value null, and the null rules below apply.
				switch(con.ConditionAttrName.GetAttrType())
				{
					case ItemMatchType.Master:
						value = item.BizItem.Master.GetAttrValue(con.AttrName);
						break;
					case ItemMatchType.Revision:
						value = item.BizItem.Revision.GetAttrValue(con.AttrName);
						break;
					case ItemMatchType.Iteration:
						value = item.BizItem.Iteration.GetAttrValue(con.AttrName);
						break;
				}
			}
			else
			{
				// A relation attribute applies only when the node class equals the relation name
				// exactly.
				if(con.ClassName != item.Relation.RelationName)
					return 'X';
				value = item.Relation.GetAttrValue(con.AttrName);
			}
			
			// 判断匹配情况
			try
			{
				switch(con.Operator)
				{
					case OperatorType.Equal:
						// Under Equal, a missing value matches only a null or blank condition
						// value.
						if(value == null)
						{
							if(con.AttrValue == null || con.AttrValue.Trim()=="")
								return 'Y';
							else
								return 'N';
						}
						
						// The condition text is converted to the runtime type of value before
						// comparing. Value 5 against "05" gives 5 == 5, so 'Y'. Chars and strings
						// compare case-insensitively. Dates compare as "yyyy-MM-dd HH" text, so
						// minutes are ignored. A text that won't parse as a number or Guid throws,
						// and the result becomes 'N'.
						if(value is Int16)
							return Convert.ToInt16(value)==Convert.ToInt16(con.AttrValue)? 'Y':'N';
						else if(value is Int32)
							return Convert.ToInt32(value)==Convert.ToInt32(con.AttrValue)? 'Y':'N';
						else if(value is Int64)
							return Convert.ToInt64(value)==Convert.ToInt64(con.AttrValue)? 'Y':'N';
						else if(value is decimal)
							return Convert.ToDecimal(value)==Convert.ToDecimal(con.AttrValue)? 'Y':'N';
						else if(value is char)
							return Convert.ToChar(value.ToString().ToUpper())==Convert.ToChar(con.AttrValue.ToUpper())? 'Y':'N';
						else if(value is string)
							return Convert.ToString(value).ToUpper()==Convert.ToString(con.AttrValue).ToUpper()? 'Y':'N';
						else if(value is Guid)
							return (Guid)value==new Guid(con.AttrValue)? 'Y':'N';
						else if(value is DateTime)
							return ((DateTime)value).ToString("yyyy-MM-dd HH") == con.AttrValue? 'Y':'N';
						else
							return 'N';

					// Mirrors Equal for known types. A missing value gives 'N' for a blank
					// condition and 'Y' otherwise, while an unlisted value type still gives 'N'.
					case OperatorType.NotEqual:
						if(value == null)
						{
							if(con.AttrValue == null || con.AttrValue.Trim()=="")
								return 'N';
							else
                                return 'Y';
						}
						
						if(value is Int16)
							return Convert.ToInt16(value)==Convert.ToInt16(con.AttrValue)? 'N':'Y';
						else if(value is Int32)
							return Convert.ToInt32(value)==Convert.ToInt32(con.AttrValue)? 'N':'Y';
						else if(value is Int64)
							return Convert.ToInt64(value)==Convert.ToInt64(con.AttrValue)? 'N':'Y';
						else if(value is decimal)
							return Convert.ToDecimal(value)==Convert.ToDecimal(con.AttrValue)? 'N':'Y';
						else if(value is char)
							return Convert.ToChar(value.ToString().ToUpper())==Convert.ToChar(con.AttrValue.ToUpper())? 'N':'Y';
						else if(value is string)
							return Convert.ToString(value).ToUpper()==con.AttrValue.ToUpper()? 'N':'Y';
						else if(value is Guid)
							return (Guid)value==new Guid(con.AttrValue)? 'N':'Y';
						else if(value is DateTime)
							return ((DateTime)value).ToString("yyyy-MM-dd HH") == con.AttrValue? 'N':'Y';
						else
							return 'N';

					// Ordered comparisons give 'N' for a missing value or a blank condition. Among
					// them, only GreaterThan handles strings, case-insensitively. Dates compare as
					// formatted text, which orders correctly because the format is fixed-width
					// with the year first.
					case OperatorType.GreaterThan:
						if(value == null || con.AttrValue == null || con.AttrValue.Trim()=="")
							return 'N';
						if(value is Int16)
							return Convert.ToInt16(value)>Convert.ToInt16(con.AttrValue)? 'Y':'N';
						else if(value is Int32)
							return Convert.ToInt32(value)>Convert.ToInt32(con.AttrValue)? 'Y':'N';
						else if(value is Int64)
							return Convert.ToInt64(value)>Convert.ToInt64(con.AttrValue)? 'Y':'N';
						else if(value is decimal)
							return Convert.ToDecimal(value)>Convert.ToDecimal(con.AttrValue)? 'Y':'N';
						else if(value is DateTime)
							return string.Compare(((DateTime)value).ToString("yyyy-MM-dd HH"), con.AttrValue, false) > 0? 'Y':'N';
						else if(value is string)
							return string.Compare((string)value, con.AttrValue, true) > 0? 'Y':'N';
						else
							return 'N';

					case OperatorType.GreaterEqThan:
						if(value == null || con.AttrValue == null || con.AttrValue.Trim()=="")
							return 'N';
						if(value is Int16)
							return Convert.ToInt16(value)>=Convert.ToInt16(con.AttrValue)? 'Y':'N';
						else if(value is Int32)
							return Convert.ToInt32(value)>=Convert.ToInt32(con.AttrValue)? 'Y':'N';
						else if(value is Int64)
							return Convert.ToInt64(value)>=Convert.ToInt64(con.AttrValue)? 'Y':'N';
						else if(value is decimal)
							return Convert.ToDecimal(value)>=Convert.ToDecimal(con.AttrValue)? 'Y':'N';
						else if(value is DateTime)
							return string.Compare(((DateTime)value).ToString("yyyy-MM-dd HH"), con.AttrValue, false) >= 0? 'Y':'N';
						else
							return 'N';

					case OperatorType.LessThan:
						if(value == null || con.AttrValue == null || con.AttrValue.Trim()=="")
							return 'N';
						if(value is Int16)
							return Convert.ToInt16(value)<Convert.ToInt16(con.AttrValue)? 'Y':'N';
						else if(value is Int32)
							return Convert.ToInt32(value)<Convert.ToInt32(con.AttrValue)? 'Y':'N';
						else if(value is Int64)
							return Convert.ToInt64(value)<Convert.ToInt64(con.AttrValue)? 'Y':'N';
						else if(value is decimal)
							return Convert.ToDecimal(value)<Convert.ToDecimal(con.AttrValue)? 'Y':'N';
						else if(value is DateTime)
							return string.Compare(((DateTime)value).ToString("yyyy-MM-dd HH"), con.AttrValue, false) < 0? 'Y':'N';
						else
							return 'N';

					case OperatorType.LessEqThan:
						if(value == null || con.AttrValue == null || con.AttrValue.Trim()=="")
							return 'N';
						if(value is Int16)
							return Convert.ToInt16(value)<=Convert.ToInt16(con.AttrValue)? 'Y':'N';
						else if(value is Int32)
							return Convert.ToInt32(value)<=Convert.ToInt32(con.AttrValue)? 'Y':'N';
						else if(value is Int64)
							return Convert.ToInt64(value)<=Convert.ToInt64(con.AttrValue)? 'Y':'N';
						else if(value is decimal)
							return Convert.ToDecimal(value)<=Convert.ToDecimal(con.AttrValue)? 'Y':'N';
						else if(value is DateTime)
							return string.Compare(((DateTime)value).ToString("yyyy-MM-dd HH"), con.AttrValue, false) <= 0? 'Y':'N';
						else
							return 'N';

					// A missing value gives 'N'. An empty pattern matches anything (a
					// whitespace-only pattern is not trimmed here). Matching is case-insensitive,
					// so "Bolt-M8" contains "m8" gives 'Y'.
					case OperatorType.Contains:
						if(value == null)
							return 'N';
						if(con.AttrValue == null || con.AttrValue == "")
							return 'Y';
						if(value is char || value is string)
							return Convert.ToString(value).ToUpper().IndexOf(con.AttrValue.ToUpper())!=-1? 'Y':'N';
						else
							return 'N';

					// Same null and empty rules as Contains, testing the start of the upper-cased
					// text.
					case OperatorType.Start:
						if(value == null)
							return 'N';
						if(con.AttrValue == null || con.AttrValue == "")
							return 'Y';
						if(value is char || value is string)
							return Convert.ToString(value).ToUpper().StartsWith(con.AttrValue.ToUpper())? 'Y':'N';
						else
							return 'N';

					// Same null and empty rules as Contains, testing the end of the upper-cased
					// text.
					case OperatorType.End:
						if(value == null)
							return 'N';
						if(con.AttrValue == null || con.AttrValue == "")
							return 'Y';
						if(value is char || value is string)
							return Convert.ToString(value).ToUpper().EndsWith(con.AttrValue.ToUpper())? 'Y':'N';
						else
							return 'N';
				}
			}
			catch(Exception)
			{
			}
			// Reached after a swallowed exception or an operator not handled above.
			return 'N';
		}

		/// <summary>
		/// 根据ClassName获取ID，创建前
		/// </summary>
		/// <param name="clsname"></param>
		/// <param name="viroid"></param>
		/// <returns></returns>
		public static string GetIDAtNew(string clsname, Guid viroid)
		{
			// Returns an empty string when the model settings ask for no generated ID.
			string clscode = "";
			// When a new-code rule exists and generation is on: an auto-code binding uses the
			// agent, another class-code binding uses PLRule, and no class-code binding uses the
			// agent. Without a new-code rule, the agent is used only if generation is on.
			if (ModelContext.IsExistNewCode(clsname))
			{
				if (ModelContext.IsIDAutoGenerateAtNew(clsname))
				{
					if (ModelContext.IsBindNewClsCode(clsname))
					{
						if (ModelContext.IsBindNewAutoCode(clsname))
						{
							clscode = Agent.AutoGenerateID();
						}
						else
						{
                            Evvovo.DraveLio.Platform.PLL.Ecms.PLRule plrule = new Evvovo.DraveLio.Platform.PLL.Ecms.PLRule();

                            // A non-empty virtual class oid is passed to PLRule. An empty one uses
                            // the class-name-only overload.
                            if ((viroid != System.Guid.Empty))
                                clscode = plrule.GetPlmCodeByClsName(clsname, viroid, "");
                            else
                                clscode = plrule.GetPlmCodeByClsName(clsname);
						}
					}
					else
						clscode = Agent.AutoGenerateID();
				}
			}
			else
			{
				if (ModelContext.IsIDAutoGenerateAtNew(clsname))
					clscode = Agent.AutoGenerateID();
			}
			return clscode;
		}

		public static string GetIDAtNew(string clsname, Hashtable ht_input)
		{
			//根据输入参数获得虚类的Oid
			Guid virOid = ModelContext.GetClsVirClassOid(clsname, ht_input);
			// The input values pick the virtual class oid, then the ID rules of the Guid overload
			// apply.
			return GetIDAtNew(clsname, virOid);
		}
		/// <summary>
		/// 返回指定零件类型新建零部件iteration     04/10/21
		/// </summary>
		/// <param name="clsname"></param>
		/// <returns></returns>
        public static DEBusinessItem GetNewItem(string clsname, DEPSOption theOption, Guid LoginUserID)
		{
			// Builds the item through CreateBizItem with the fixed ID string shown, security level
			// 1 and an empty revision label. No default values are loaded here.
			int secuLevel = 1;
			return CreateBizItem("wyltest",clsname, secuLevel, "", theOption, LoginUserID);
		}
		/// <summary>
		/// 加载默认值
		/// </summary>
		/// <param name="newItem"></param>
		public static void LoadDefaultValue(DEBusinessItem newItem)
		{			
			// A null attribute list leaves the item unchanged.
			ArrayList arrMetaAttrs = ModelContext.MetaModel.GetAttributes(newItem.ClassName);
			if(arrMetaAttrs == null)
				return;

			foreach(DEMetaAttribute metaAttr in arrMetaAttrs)
			{
                // File, image, text and password attributes never get defaults here.
                if (metaAttr.DataType2 == PLMDataType.FILE || metaAttr.DataType2 == PLMDataType.IMAGE || metaAttr.DataType2 == PLMDataType.TEXT
                    || metaAttr.DataType2 == PLMDataType.PASSWORD)
					continue;
				if(metaAttr.DafaultValue == null || metaAttr.DafaultValue == "")
					continue;
				
				// The default string is set on the iteration without conversion, unlike the
				// decimal conversion used for PARTTOPART.
				newItem.Iteration.SetAttrValue(metaAttr.Name, metaAttr.DafaultValue);
			}
		}

		/// <summary>
		/// 加载继承属性值
		/// </summary>
		/// <param name="pItem"></param>
		/// <param name="chdItem"></param>
		/// <param name="rltname"></param>
		public static void LoadInheritValue(DEBusinessItem pItem, DEBusinessItem chdItem, string rltname)
		{
			// Reads the relation's definition and its right-hand class, then passes every
			// attribute of that class to SetInheritValue. The name table is filled with
			// Hashtable.Add, so two attributes with the same name would throw.
			DEMetaRelation metaRltDef = ModelContext.MetaModel.GetRelation(rltname);
			DEMetaClassEx metaCls = ModelContext.MetaModel.GetClassEx(metaRltDef.RightClassName);
			Hashtable tblAttrIterInfo = new Hashtable();
			foreach(DEMetaAttribute metaAttrDef in metaCls.Attributes)
				tblAttrIterInfo.Add(metaAttrDef.Name, metaAttrDef);

			DERelationAttrMap[] maps = null;
			foreach(DEMetaAttribute metaAttrDef in metaCls.Attributes)
				SetInheritValue(maps, rltname, metaAttrDef, pItem, chdItem, tblAttrIterInfo);
		}

		private static void SetInheritValue(DERelationAttrMap[] map, 
			string rltname, 
			DEMetaAttribute metaAttr, 
			DEBusinessItem thePart, 
			DEBusinessItem theDwg,
			Hashtable attrTable)
		{
			// With no map given, the attribute peers come from the model, looked up right class
			// first and left class second.
			DEMetaRelation metaRltDef = ModelContext.MetaModel.GetRelation(rltname);
			if(map == null)
				map = ModelContext.MetaModel.GetRelationAttributePeer(rltname, metaRltDef.RightClassName, metaRltDef.LeftClassName);

			if(thePart != null)
			{
				// Scans the map for entries pointing at this attribute. The first non-null source
				// value is copied and the scan stops. Null values keep the scan going. A null part
				// copies nothing.
				for(int i=0; i<map.Length; i++)
				{
					// Only entries whose right attribute category is "I" are considered.
					if(GenericAttribute.GetCategory(map[i].RightAttrName) != "I")
						continue;

					if(metaAttr.Name != GenericAttribute.GetOriginalName(map[i].RightAttrName))
						continue;

					object val = ItemUtil.GetAttrValue(thePart, GenericAttribute.GetFullName(map[i].LeftAttrName));
					if(val != null)
					{
					    // Guid and byte[] values are stored as they are. Anything else goes
					    // through its string form and PSConvert.String2Attribute, converted to
					    // suit the target attribute.
					    if( val is Guid )
					    {
					        theDwg.Iteration.SetAttrValue( metaAttr.Name, val );
					    }
					    else if( val is byte[] )
					    {
					        theDwg.Iteration.SetAttrValue( metaAttr.Name, val );
					    }
					    else
					    {
					        object converted = PSConvert.String2Attribute( val.ToString(), metaAttr );
					        theDwg.Iteration.SetAttrValue( metaAttr.Name, converted );
					    }
						break;
					}
				}
			}
		}
		
		/// <summary>
		/// 创建新的业务对象
		/// </summary>
		/// <param name="str_id"></param>
		/// <param name="clsname"></param>
		/// <param name="i_sevurityLevel"></param>
		/// <param name="revLabel"></param>
		/// <param name="theOption"></param>
		/// <param name="loginUserID"></param>
		/// <returns></returns>
		public static DEBusinessItem CreateBizItem(string str_id, string clsname, int i_sevurityLevel, string revLabel, DEPSOption theOption, Guid loginUserID)
		{
			// Builds a master, revision and iteration in memory only; no agent call happens here.
			// theOption must not be null, because CurView is read from it.
			DEBusinessItem newItem = new DEBusinessItem();
			//master
			newItem.Master = new DEItemMaster2();
			newItem.Master.Oid = Guid.NewGuid();
			newItem.Master.Status = 'O';
			// LastRevision 1 matches Revision.Revision 1 below, so the new master starts at its
			// first revision.
			newItem.Master.LastRevision = 1;
			newItem.Master.Id = str_id;
			newItem.Master.ClassName = clsname;
			newItem.Master.Holder = loginUserID;
			newItem.Master.Phase = System.Guid.Empty;
			newItem.Master.Susbended = false;
			newItem.Master.SecurityLevel = i_sevurityLevel;
			newItem.Master.StartView = theOption.CurView;
			newItem.Master.ViewModel = System.Guid.Empty;
			newItem.Master.Group = System.Guid.Empty;

			//revision
			newItem.Revision = new DEItemRevision2();
			newItem.Revision.ClassName = clsname;
			newItem.Revision.Oid = Guid.NewGuid();
			// Links the revision to the master by oid, just as the iteration is linked to the
			// revision below.
			newItem.Revision.MasterOid = newItem.Master.Oid;
			newItem.Revision.Revision = 1;
			// LastIteration 1 matches Iteration.Iteration 1 set below.
			newItem.Revision.LastIteration = 1;
			newItem.Revision.Creator = loginUserID;
			// Each timestamp reads DateTime.Now separately, so the values may differ slightly.
			newItem.Revision.CreateTime = DateTime.Now;
			newItem.Revision.Releaser = loginUserID;
			newItem.Revision.ReleaseTime = DateTime.Now;
			newItem.Revision.ReleaseDesc = "";
			newItem.Revision.RevLabel = revLabel;
			newItem.Revision.State = 'A';
			
			//iteration
			newItem.Iteration = new DEItemIteration2();
			newItem.Iteration.ClassName = clsname;
			newItem.Iteration.Oid = System.Guid.NewGuid();
			// The iteration points at the revision, which points at the master. This chain only
			// holds inside this new object.
			newItem.Iteration.RevisionOid = newItem.Revision.Oid;
			newItem.Iteration.Name = "";
			newItem.Iteration.Iteration = 1;
			newItem.Iteration.Creator = loginUserID;
			newItem.Iteration.CreateTime = DateTime.Now;
			newItem.Iteration.CheckInTime = DateTime.Now;
			newItem.Iteration.CheckInDesc = "";
			newItem.Iteration.LatestUpdator = loginUserID;
			newItem.Iteration.LatestUpdateTime = DateTime.Now;

			return newItem; 
		}
	}
}
