using System;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IFileOperRule 的摘要说明。
	/// </summary>
	public interface IFileOperRule 
	{
		//增加文件操作规则
		void CreateFileOperRule(DEFileOperRule rule);
		//修改文件操作规则
		void ModifyFileOperRule(DEFileOperRule rule);
		//删除文件操作规则
		void DeleteFileOperRule(Guid ruleOid);
		//获取文件操作规则
		DEFileOperRule[] GetFileOperRules();
		//根据源文件获取文件操作规则
		DEFileOperRule[] GetFileOperRulesBySrcFileOid(Guid srcFileOid);
		//根据文件操作规则的OID获取操作规则
		DEFileOperRule GetFileOperRule(Guid ruleOid);
	}
}
