/*
 * Wraps the remote IVarStatus service: GetStatusName turns a status oid and iteration into its
 * name, and GetStatus returns a part's statuses sorted by creation time.
 */
using System;
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLVarStatus 的摘要说明。
	/// </summary>
	public class PLVarStatus
	{
		#region 远程代理
		public static IVarStatus RemotingAgent
		{
			get	
			{
				return RemoteProxy.GetObject(typeof(IVarStatus)) as IVarStatus;
			}
		}
		#endregion

		private PLVarStatus()
		{}

		public static string GetStatusName(Guid StatusOid, int StatusIter)
		{
			DEVStatus varStatus = RemotingAgent.GetStatusByOidAndIter(StatusOid, StatusIter, Guid.Empty, 0);
			// A status the server does not return gives an empty string, not null.
			if (varStatus != null)
				return varStatus.Name;
			else
				return "";
		}

        static public ArrayList GetStatus(Guid PartVerOid, int PartIter, Guid userOid, Guid ViewOid)
        {
                ArrayList list = RemotingAgent.GetStatus(PartVerOid, PartIter, userOid, ViewOid);
                // The server list is sorted in place with SortVarArraylistByCreateTime built from
                // true and 'S', and that same list is returned.
                IComparer comparer = new  SortVarArraylistByCreateTime(true,'S');
                list.Sort(comparer);

            return list;
        }

    }
}
