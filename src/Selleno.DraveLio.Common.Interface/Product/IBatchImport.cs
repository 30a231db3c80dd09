/*
 * Declares spreadsheet batch import that returns a DataSet, and an upload source with Run plus
 * before and after upload events.
 */
using System.Data;
using System.Collections;

namespace Selleno.DraveLio.Common.Interface.Product
{
	/// <summary>
	/// IBatchImport 的摘要说明。
	/// </summary>
	public interface IBatchImport
	{
		///批量导入
		///输入参数类型为xls文件名称,标题行，标识行.标题行的格式是：　列名@属性名，列名@属性名，列名@属性名，...
		//返回值为导入的数据集
		DataSet Import(string fileName,ArrayList titles,string id);
	}

	public delegate void UploadFileHandler(object sender,string fullFile, string partFile, long size);

	public interface IBatchUploadFileWaitingSource
	{
		event UploadFileHandler BeforeUploadFile;
		event UploadFileHandler AfterUploadFile;

		void Run();

	}
}
