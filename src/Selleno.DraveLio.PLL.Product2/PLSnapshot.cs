/*
 * Sends snapshot changes to the remote ISnapshot service, trimming what is sent to changed
 * differences only.
 */
using System;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLSnapshot 的摘要说明。
	/// </summary>
	public class PLSnapshot
	{
		public static ISnapshot Agent
		{
			get	
			{
				return RemoteProxy.GetObject(typeof(ISnapshot)) as ISnapshot;
			}
		}

		public static DESnapshot ModifySnapshot(Guid userOid,DESnapshot snapshot)
		{
			// The clone's DiffList is replaced with only its changes and each remaining diff has
			// BizItem cleared before sending; the caller's snapshot keeps its own DiffList
			// reference.
			DESnapshot clsnap=snapshot.Clone();
			clsnap.DiffList=clsnap.DiffList.GetChanges();
			for(int i=0;i<clsnap.DiffList.Count;i++)
			{
				DESnapshotDiff diff=clsnap.DiffList.GetDiff(i);
				diff.BizItem=null;
			}
			return  Agent.ModifySnapshot(userOid,clsnap);
		}
	}
}
