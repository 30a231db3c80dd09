using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// ISystemParam 的摘要说明。
	/// </summary>
	public interface ISystemParam
	{
		/// <summary>
		/// Contract for system parameters, server locking, relation rules, ID unique rules and
		/// custom exceptions.
		/// </summary>
		void SetSystemParameter(string paramName, object paramValue);
		/// <summary>
		/// Plural sibling of SetSystemParameter with the same signature; the two are separate
		/// calls, and each should be read back with its matching getter.
		/// </summary>
		void SetSystemParameters(string paramName, object paramValue);
		/// <summary>
		/// The returned value is untyped, so the caller must cast it to the type it was stored as.
		/// </summary>
		object GetSystemParameter(string paramName);
		object GetSystemParameters(string paramName);
		/// <summary>
		/// Locking records a log ID and a description; UnlockAppServer must be given the same log
		/// ID.
		/// </summary>
		void LockAppServer(Guid logId, string lockDesc);
		void UnlockAppServer(Guid logId);	
		/// <summary>
		/// Returns whether the application server is currently locked.
		/// </summary>
		bool GetlockAppServer();
		Hashtable GetAllSystemParams();
		ArrayList GetAllRelationRules();
		void SaveAllRelations(ArrayList rels);
		DERelationsRule GetRelationRule(Guid RuleOid);
		ArrayList GetRelationRules(string clsName);
		/// <summary>
		/// Date taken from the server's clock, not the client's.
		/// </summary>
		DateTime GetServerDate();

		/// <summary>
		/// Gets all ID unique rules.
		/// </summary>
		/// <returns></returns>
		ArrayList GetAllIdUniqueRules();
		/// <summary>
		/// Deletes ID unique rule.
		/// </summary>
		/// <param name="oid">The ID unique rule OID.</param>
		/// <param name="userOid">The user OID.</param>
		void DeleteIdUniqueRule(Guid oid, Guid userOid);
		/// <summary>
		/// Creates ID unique rule.
		/// </summary>
		/// <param name="rule">The ID unique rule.</param>
		/// <param name="userOid">The user OID.</param>
		void CreateIdUniqueRule(DEIdUniqueRule rule, Guid userOid);

		/// <summary>
		/// Gets all exception classes.
		/// </summary>
		/// <param name="userOid">user oid</param>
		/// <returns>all exception classes</returns>
		Hashtable GetAllExceptionClass(Guid userOid);

		/// <summary>
		/// Gets the exception class using the oid.
		/// </summary>
		/// <param name="classOid">The oid of exception class</param>
		/// <param name="userOid"></param>
		/// <returns>the exception class</returns>
		Hashtable GetExceptionClassByOid(Guid classOid, Guid userOid);

		/// <summary>
		/// Gets all custom exceptions.
		/// </summary>
		/// <param name="userOid">The user OID.</param>
		/// <returns>all custom exceptions</returns>
        DECustomExcepion[] GetAllCustomException(Guid userOid);

		/// <summary>
		/// Gets the custom exceptions using the oid of exception class
		/// </summary>
		/// <param name="classOid">The oid of exception class</param>
		/// <param name="userOid">the user oid</param>
		/// <returns>the custom exceptions</returns>
        DECustomExcepion[] GetCustomExcepionByClass(Guid classOid, Guid userOid);

		/// <summary>
		/// Gets the custom exception using the code.
		/// </summary>
		/// <param name="code">The code of custom exception.</param>
		/// <param name="userOid">The user OID.</param>
		/// <returns>the custom exception</returns>
        DECustomExcepion GetCustomExcepionByCode(int code, Guid userOid);

		/// <summary>
		/// Gets the max code of exception.
		/// </summary>
		/// <param name="userOid">The user OID.</param>
		/// <returns>the max code of exception</returns>
		int GetMaxExcepionCode(Guid userOid);

		/// <summary>
		/// Creates a exception class.
		/// </summary>
		/// <param name="ht">The attributes of exception class</param>
		/// <param name="userOid">the user oid</param>
		/// <returns>the created exception class</returns>
		Hashtable CreateExceptionClass(Hashtable ht, Guid userOid);

		/// <summary>
		/// Modifies the exception class.
		/// </summary>
		/// <param name="ht">The attributes of exception class</param>
		/// <param name="userOid">The user OID.</param>
		/// <returns>the modifyed exception class</returns>
		Hashtable ModifyExceptionClass(Hashtable ht, Guid userOid);

		/// <summary>
		/// Deletes the exception classes using the oid.
		/// </summary>
		/// <param name="classOids">The classes oid.</param>
		void DeleteExceptionClass(Guid[] classOids, Guid userOid);

		/// <summary>
		/// Creates the custom exceptions.
		/// </summary>
		/// <param name="customException">The custom exception.</param>
        /// <returns>Selleno.DraveLio.DEL.Environment.DECustomExcepion Object</returns>
		DECustomExcepion CreateCustomException(DECustomExcepion customException, Guid userOid);

		/// <summary>
		/// Modifies the custom exception.
		/// </summary>
		/// <param name="customException">The custom exception.</param>
        /// <returns>Selleno.DraveLio.DEL.Environment.DECustomExcepion Object</returns>
        DECustomExcepion ModifyCustomException(DECustomExcepion customException, Guid userOid);

		/// <summary>
		/// Deletes custom exception using the code.
		/// </summary>
		/// <param name="codes">The code of custom exception.</param>
		void DeleteCustomException(int[] codes, Guid userOid);
	}
}
