using System;
using Selleno.DraveLio.DEL.FileConvertor; 
namespace Selleno.DraveLio.Common.Interface.FileConvertor
{
	/// <summary>
	/// IFileConvertorService 的摘要说明。
	/// </summary>
	public interface IFileConvertorService
	{
		//插入派生文件信息
		void InsertBehineFile(Guid srcFileOid, Guid convertFileOid, Guid convertFileType,
			string convertFileName, string itemClassType, FileConvertOperTye convertType);

		//插入派生文件信息
		void InsertBehineFile(Guid srcFileOid, Guid[] convertFileOids, Guid[] convertFileType,
			string[] convertFileNames, string itemClassType, FileConvertOperTye convertType);

		//插入派生文件信息
		void InsertBehineFile(DEFileConvert[] fileCoverts);

		//根据源文件OID获取转换文件
		DEFileConvert[] GetFileByBehindFileOid(Guid srcFileOid, FileConvertOperTye convertType);

		//删除一条派生文件
		void DeleteBehineFile(Guid convertFileOid);

		//删除某一源文件的转换文件
		void DeleteBehineFileBySrcFile(Guid srcFileOid, FileConvertOperTye operType);

		//获取文件转换任务服务器能够执行的文件操作规则
		Guid[] GetCanConvertFile(Guid fileConvertSeviceOid);
	}
}
