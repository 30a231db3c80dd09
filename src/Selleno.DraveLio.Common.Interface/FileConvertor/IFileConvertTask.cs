using System;
using Selleno.DraveLio.DEL.FileConvertor; 

namespace Selleno.DraveLio.Common.Interface.FileConvertor
{
	/// <summary>
	/// IFileConvertTask 的摘要说明。
	/// </summary>
	public interface IFileConvertTask
	{
		/// <summary>
		/// 创建任务
		/// </summary>
		/// <param name="task"></param>
        /// <returns></returns>
		DEFileConvertTask CreateFileConvertTask(DEFileConvertTask task);

		/// <summary>
		/// 创建任务
		/// </summary>
		/// <param name="fileOid"></param>
		/// <param name="fileName"></param>
		/// <param name="itemClassType"></param>
		/// <param name="serviceOid"></param>
		/// <param name="ruleOid"></param>
		/// <param name="ruleName"></param>		
        /// <returns></returns>
		DEFileConvertTask CreateFileConvertTask(Guid fileOid, string fileName, string itemClassType, 
            Guid serviceOid, Guid ruleOid, string ruleName);

		/// <summary>
		/// 删除任务
		/// </summary>
		/// <param name="taskOid"></param>
		void DeleteFileConvertTask(Guid taskOid);

		/// <summary>
		/// 设值任务状态
		/// </summary>
		/// <param name="taskOid"></param>
		/// <param name="status"></param>
        /// <returns></returns>
		DEFileConvertTask SetFileConvertTaskStatus(Guid taskOid, FileConvertTaskStatus status);

		/// <summary>
		/// 取得所有任务
		/// </summary>
        /// <returns></returns>
		DEFileConvertTask[] GetFileConvertTasks(Guid serviceOid);

		/// <summary>
		/// 获取单个任务
		/// </summary>
		/// <param name="taskOid"></param>
        /// <returns></returns>
		DEFileConvertTask GetFileConvertTask(Guid taskOid);
	}
}
