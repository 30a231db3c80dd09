using System;
using Selleno.DraveLio.DEL.Utility.SystemMaintain;

namespace Selleno.DraveLio.Common.Interface.Utility.SystemMaintence
{
    /// <summary>
    /// 系统维护接口
    /// </summary>
    public interface ISystemMaintence
    {
        /// <summary>
        /// 设置路径
        /// </summary>
        /// <param name="BackupPath"></param>
        /// <param name="port"></param>
        void SetPath(string BackupPath, int port);

        /// <summary>
        /// 获得路径
        /// </summary>
        /// <returns></returns>
        object GetPath();

        /// <summary>
        /// 保存时间计划
        /// </summary>
        /// <param name="timePlan"></param>
        /// <returns></returns>
        bool SaveTimePlan(DETimePlan timePlan);

        /// <summary>
        /// 保存备份文件
        /// </summary>
        /// <param name="backupFile"></param>
        /// <param name="user"></param>
        /// <returns></returns>
        string SaveBackupFile(DEBackupFile backupFile, Guid user);

        /// <summary>
        /// 获得时间计划
        /// </summary>
        /// <returns></returns>
        DETimePlan GetTimePlan();
        /// <summary>
        /// 获得备份文件列表
        /// </summary>
        /// <returns></returns>
        System.Collections.ArrayList GetBackupFiles();

        /// <summary>
        /// 获得备份文件
        /// </summary>
        /// <param name="planName"></param>
        /// <returns></returns>
        int GetBackupFile(string planName);

        /// <summary>
        /// 恢复数据
        /// </summary>
        /// <param name="backupFile"></param>
        /// <param name="user"></param>
        /// <returns></returns>
        string RecoveryFile(DEBackupFile backupFile, Guid user);

        /// <summary>
        /// 测试系统
        /// </summary>
        /// <param name="user"></param>
        /// <param name="pwd"></param>
        /// <param name="datasource"></param>
        /// <returns></returns>
        bool TestSystem(string user, string pwd, string datasource);
    }
}
