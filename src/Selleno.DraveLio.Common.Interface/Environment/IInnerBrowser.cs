/*
 * Declares an embeddable file viewer for Windows Forms hosts: load a source file, set display
 * rules, print, paste images, enter and exit markup mode, and finalize.
 */
using System;
using System.Windows.Forms;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IInnerBrowser 的摘要说明。
	/// </summary>
	public interface IInnerBrowser
	{
		void SetSourceFile(string filePath);
		void SetDeletedDir(string dir);
		void AddControl(Control ctrl);
		void SetVisible(bool visible);
		bool CanMarkup();//是否允许批注
		void PastePicFile(string path, object obj);
		void PrintFile(string path);
		void EnterMarkupMode(string fileFullName, string mkPath, string mkName, bool allowMarkup);
		string ExitMarkupMode();
		void SetDisplayRule(BrowserDisplayRule rule);//设置文件查看规则（尤其是.dwg文件查看的颜色规则）
		void InitBrowser();
		void Finalize();		
		bool IsNeedPool();
	}
}
