/*
 * Declares the logging contract: one writer per log kind (product access, security, server,
 * system), queries by count or by saved conditions, clearing, per-kind log properties, and product
 * data logs for one object.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;
namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// ILogger 的摘要说明。
	/// </summary>
	public interface ILogger
	{
		void CreateBoAccessObj(DEProductConfigLog productObj);
		void CreateSecurityObj(DESecurityLog security0bj);
		void CreateServerObj(DEServerLog serverObj);
		void CreateSystemObj(DESystemLog systemObj);
		
		ArrayList GetLogObjs(string logKind,int num);
		ArrayList GetLogObjs(ArrayList objCon,string logKind);
		void SaveCondition(string logKind,ArrayList objCon, string xmlCon);
		
		object GetCondition(string logType, string sqlornot);
        /// <summary>
        /// Clears entries of one kind using a day count and an isSave flag, and returns an
        /// ArrayList.
        /// </summary>
        ArrayList ClearLog(string logKind, int day, bool isSave);
        void InsertLogPropertyObj(DELogProperty logProperty);
        void ModifyLogPropertyObj(DELogProperty logProperty);
        DELogProperty GetLogPropertyObjs(string logkind);
        ArrayList GetProductDataLogByObjectOid(Guid objoid, int num);
	}
}
