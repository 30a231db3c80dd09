/*
 * Declares proxy server administration: listing all or external servers, reading the internal
 * server, modifying and deleting, lookups by IP or Guid, and reading and updating confederacy
 * processes.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;
namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IProxyServer 的摘要说明。
	/// </summary>
	public interface IProxyServer
	{
		ArrayList GetProxyServer();
		void DeleteProxyServer(object obj);
		void ModifyProxyServer(object obj);
		ArrayList GetExternalProxyServer();
		DEProxyServer GetInternalProxyServer();		
		ArrayList GetConfederacyProcess(object obj); 
		void ModifyConfederacyProcess(object obj);
		bool IsExistInternalProxyServer();
		DEProxyServer GetProxyFromIP(string IPStr);
		DEProxyServer GetProxyFromID(Guid id);
	}
}
