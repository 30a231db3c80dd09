using System.Collections;
using Selleno.DraveLio.DEL.Foundation.FileService;

namespace Selleno.DraveLio.Common.Interface.Foundation.FileService
{
    /// <summary>
    /// IFSMonitor 的摘要说明。
    /// </summary>
    public interface IFSMonitor
    {
        //启动
        void StartServer();
        //关闭
        void CloseServer();
        //获取可用的文件线程的状态
        ArrayList GetWorkersStatus();

        /// <summary>
        /// Determines whether [is FS running].
        /// </summary>
        /// <returns></returns>
        bool IsFSRunning();
    }
}
