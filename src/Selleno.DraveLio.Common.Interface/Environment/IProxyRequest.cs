/*
 * Declares storage for proxy requests between proxy servers, keyed by a request ID string and a
 * session Guid. A request is created with source and target proxy IDs, execute code and sender
 * data, and has calls to record the target's result, mark it complete, or delete it by session.
 * Each request can hold steps, one per invoked code and add-in, recording the PPRequest and
 * PPResponse going in and out.
 */
using System;
using Selleno.DraveLio.DEL.Environment;
namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IProxyRequest 的摘要说明。
	/// </summary>
	public interface IProxyRequest
	{
		/// <summary>
		/// 获取指定代理服务器的未处理代理请求
		/// </summary>
		/// <param name="proxyid"></param>
		/// <returns></returns>
		DEProxyRequest[] GetRunningRequests(string proxyid);
		DEProxyRequest[] GetAllRequests(string proxyid);
		DEProxyRequest[] GetRequestsByParams(string proxyid,string sourceProxyid,string tagertProxyid,string requestID,bool IsRunning,bool isCompleted);
		DEProxyRequest GetRequest(string requestID,Guid sessionOid);

		void CreateProxyRequest(string ppRequestID,Guid sessionOid,string sourceProxyid,string targetProxyid,string requestExecuteCode,string sourceObjectID,object[] sourceSender,System.Collections.Hashtable option);
		/// <summary>
		/// Records the execution result and the target object ID and sender alongside the source
		/// side.
		/// </summary>
		void SetProxyRequest(string ppRequestID,Guid sessionOid,bool executeResult,object[] sourceSender,string tagObjectID,object[] tagSender,System.Collections.Hashtable option);
		void CompletedProxyRequest(string ppRequestID,Guid sessionOid);
		void DeleteProxyRequest(Guid sessionOid);
		DEProxyRequestStep GetProxyRequestStep(Guid oid,bool isGetParams);
		DEProxyRequestStep GetProxyRequestStep(string ppRequestID,Guid sessionOid,string invokedCode,bool isGetParams);
		void CreateProxyRequestStep(string ppRequestID,Guid sessionOid,string invokedCode,string addinName,PPRequest inRequest,PPResponse inResponse,string description);
		/// <summary>
		/// Completes a step and, in the same call, carries the session-level result, senders and
		/// options.
		/// </summary>
		void CompleteProxyRequestStep(string ppRequestID,Guid sessionOid,bool sessionExeResult,object[] sessionSourceSender,string sessionTagObjectID,object[] sessionTagSender,System.Collections.Hashtable sessionOption,string invokedCode,bool invokedResult,string addinName,PPRequest outRequest,PPResponse outResponse,string description);
	}
}
