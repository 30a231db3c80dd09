/*
 * Reads and saves each user's global PS option through the remote IPSOption2 service, keeping a
 * process-wide cache keyed by user oid so repeated reads skip the server.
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
	/// PLOption 的摘要说明。
	/// </summary>
	public class PLOption
	{
		#region 远程代理
		public static IPSOption2 RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IPSOption2)) as IPSOption2;
			}
		}
		#endregion

		private static Hashtable userGlobalOption=null;

		private PLOption()
		{}

		static public DEPSOption GetUserGlobalOption(Guid userOid)
		{
			// Both methods lock on typeof(Hashtable), so creating, reading and writing the cache
			// happen one at a time, also while the remote call runs.
			lock(typeof(Hashtable))
			{
				if(userGlobalOption==null)
					userGlobalOption=new Hashtable();
				if(!userGlobalOption.ContainsKey(userOid))
				{
					DEPSOption obj=RemotingAgent.GetUserGlobalOption(userOid);
					// A null result is not cached, so the next call asks the server again, and the
					// indexer below returns null for the absent key.
					if(obj!=null)
						userGlobalOption[userOid]=obj;
				}
				return userGlobalOption[userOid] as DEPSOption;
			}
		}

		static public void SaveUserGlobalOption(DEPSOption option)
		{
			lock(typeof(Hashtable))
			{
				// The server save runs first; if it throws, the cache keeps the previous option.
				RemotingAgent.SaveUserGlobalOption(option);
				if(userGlobalOption==null)
					userGlobalOption=new Hashtable();
				userGlobalOption[option.UserOid]=option;
			}
		}
	}
}
