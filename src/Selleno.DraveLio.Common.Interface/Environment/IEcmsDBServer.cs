/*
 * Declares read, modify and connection-test calls for the ECMS database server setting, each
 * passing a DEEcmsDBServer.
 */
using System;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IEcmsDBServer 的摘要说明。
	/// </summary>
	public interface IEcmsDBServer
	{
		void Modify(DEEcmsDBServer server);		
		DEEcmsDBServer GetEcmsDBServer();
		bool TestDBServer(DEEcmsDBServer dbSvr);
	}
}
