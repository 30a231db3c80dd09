using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Foundation.FileService;
namespace Selleno.DraveLio.Common.Interface.Foundation.FileService
{
    /// <summary>
    /// IFileService 的摘要说明。
    /// </summary>
    public interface IFileService
    {
        //删除一个文件
        void DeleteFile(Guid fileId);

        //删除文件柜中的某个文件
        void DeleteFile(Guid fileId, Guid cabId);

        //得到文件实例
        DEFile GetFile(Guid fileId, Guid fileSvrOid);

        //根据文件的属性，取得该文件下的所有版本文件
        ArrayList GetFiles(Guid fileId);

        //创建一个文件
        void CreateFile(DEFile file);

        //取得文件柜下的所有的文件
        ArrayList GetCabFiles(Guid cabId);

        //取得特定文件柜下的一个文件，并对文件进行预览处理
        DEFile GetCabFile(Guid fileId, Guid cabId);

        //取得源文件柜中的所有的文件
        ArrayList GetCabFilesBySameOid(Guid SrcCabOid, Guid DesCabOid);

        //取得文件柜中仅仅存在于源文件柜中不在目标文件柜中的文件
        ArrayList GetOnlyCabFiles(Guid srcCabOid);

		//取得文件柜中文件状态
		ArrayList GetNoTransCabFiles(Guid srcCabOid, Guid tagCabOid);

        /// <summary>
        /// 获得数据库中废弃的文件，存储清理用
        /// </summary>
        /// <returns></returns>
        DataTable GetGarbageFiles();

        /// <summary>
        /// 查询需要被清理的文件。
        /// </summary>
        /// <param name="srcCabOids">源文件柜</param>
        /// <param name="classNames">类型名称</param>
        /// <param name="iterOids">版本OID</param>
        /// <param name="executeData">执行参数</param>
        /// <param name="searchmode">模式</param>
        /// <returns></returns>
        ArrayList GetNeedCleanFiles(
            ArrayList srcCabOids, ArrayList classNames, ArrayList iterOids, 
            ExecuteData executeData, int searchmode);
    }
}
