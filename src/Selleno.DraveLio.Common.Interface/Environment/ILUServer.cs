/*
 * Declares LU server administration: listing servers, looking one up by data source, user, host
 * name and IP, or by Guid, modifying and deleting, and access rules that pick a server by IP.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// ILUServer 的摘要说明。
	/// </summary>
	public interface ILUServer
	{
		ArrayList GetAllLUServer();
		DELUServer GetLUServerByHostName(string datasource, string user, string hostName, string ipAddress);
		DELUServer GetLUServerByOid(Guid luOid);
		void Modify(DELUServer deLUSvr);
		void Delete(DELUServer deLUSvr);

		ArrayList GetAccessRules();//保存时更新
		ArrayList GetAccessRules(Guid LuSvrOid);//检索时更新
		void SaveAccessRules(ArrayList fsRules);
		DELUServer GetLUServerByRule(string ipAddress);
	}
}
