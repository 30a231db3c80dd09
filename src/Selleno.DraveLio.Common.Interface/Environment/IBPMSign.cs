/*
 * Declares a file-signing contract: supported extensions, signing, stamp printing, fetching signed
 * files for a business item, and EndSign to finish.
 */
using System;
using System.Collections;

using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IBPMSign 的摘要说明。
	/// </summary>
	public interface IBPMSign
	{
		ArrayList GetExtensionName{get;}
		void SignFile(Hashtable hs);
		//选择文件打印图章
		void PrintPic(object Items);

		ArrayList GetSignFile(DEBusinessItem Item ,object picPath,out string Err);

		void EndSign();
	}
}
