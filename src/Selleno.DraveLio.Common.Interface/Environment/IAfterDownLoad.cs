using System;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.DataModel;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// 下载之后处理接口
	/// </summary>
	public interface IAfterDownLoad
	{
		/// <summary>
		/// 下载之后对文件进行处理
		/// </summary>
		/// <param name="hsItems">下载的对象</param>
		/// <param name="files">下载到本地的文件（含路径），包括一个原文件和可能的预览文件</param>
		/// <param name="Err">错误信息</param>
		void AfterDownloadFile(Hashtable hsItems, string[] files, out string Err);		
	}

}
