using System;
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	public class PLItemViewSchema
	{
		private PLItemViewSchema()
		{}

		public static IItemViewSchema Agent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IItemViewSchema)) as IItemViewSchema;
			}
		}

		/// <summary>
		/// The key is the schema oid text, user oid text, class name and relation name joined with no separator.
		/// </summary>
		private static Hashtable RSViewStyles=null;

		public static DERelationStructureView GetRSViewStyleFromCache(Guid schemaOid,string className,string relName,Guid userOid)
		{		
			if(RSViewStyles == null)
				RSViewStyles=new Hashtable();																				
			// The first style fetched for a key is then returned to every later call for that
			// user and key.
			if(RSViewStyles.ContainsKey(schemaOid.ToString()+userOid.ToString()+className+relName))
				return (DERelationStructureView)RSViewStyles[schemaOid.ToString()+userOid.ToString()+className+relName];
			DERelationStructureView style=Agent.GetRSViewStyle(schemaOid,className,relName,userOid);
			// A null style is not cached, so a missing style is asked for again on each call.
			if(style != null)
				RSViewStyles.Add(schemaOid.ToString()+userOid.ToString()+className+relName,style);
			return style;
		}

	}
}
