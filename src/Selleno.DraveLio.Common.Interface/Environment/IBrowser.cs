/*
 * Declares browser management: listing browsers and editors, getting the default, and create,
 * modify and delete calls that return a success flag.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
	/// <summary>
	/// IBrowser 的摘要说明。
	/// </summary>
	public interface IBrowser
	{
		ArrayList GetAllBrowsers();
		DEBrowser GetDefaultBrowser();
		bool Create(DEBrowser browser);
		bool Modify(DEBrowser browser,bool change);
		bool Delete(DEBrowser browser);
		ArrayList GetAllEditors();

	}
}
