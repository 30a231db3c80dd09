using System.Windows.Forms;

namespace Selleno.DraveLio.Common.Interface.Message
{
	/// <summary>
	/// ITaskNotifier 的摘要说明。
	/// </summary>
	public interface ITaskNotifier
	{
		/// <summary>
		/// 得到当前等待处理任务提示UI
		/// </summary>
		/// <returns>当前等待处理任务提示UI</returns>
		Control GetTaskUI();

		/// <summary>
		/// UI需要退出之前调用此函数
		/// </summary>
		void FinalizeTaskUI();

		/// <summary>
		/// 获取任务摘要
		/// </summary>
		/// <returns>任务摘要</returns>
		string GetTaskSummary();
	}
}
