using System;
using Selleno.DraveLio.DEL.FileConvertor;
namespace Selleno.DraveLio.Common.Interface.FileConvertor
{
	/// <summary>
	/// IFileConvertor 的摘要说明。
	/// </summary>
	public interface IFileConvertor
	{		
		/// <summary>
		/// 转换文件，创建附属文件
		/// </summary>
		/// <param name="FileConvertTask">转换任务</param>
		/// <param name="isSynchro">0:同步,1:异步</param>		
        /// <returns></returns>
		DEFileConvert[] FileConvert(DEFileConvertTask FileConvertTask, short isSynchro);

		/// <summary>
		/// 转换文件，创建附属文件，
		/// </summary>
		/// <param name="FileOid"></param>
		/// <param name="itemClassType"></param>
		/// <param name="OperatorType"></param>
		/// <param name="AppendInfo"></param>
        /// <returns></returns>
		Guid[] FileConvert(Guid FileOid, string itemClassType, FileConvertOperTye OperatorType, string AppendInfo);		

		/// <summary>
		/// 创建文件转换任务
		/// </summary>
		/// <param name="FileOid"></param>
		/// <param name="itemClassType"></param>
		/// <param name="OperatorType"></param>
		/// <param name="AppendInfo"></param>
		void FileConvertTask(Guid FileOid, string itemClassType, FileConvertOperTye OperatorType, string AppendInfo);
	}
}
