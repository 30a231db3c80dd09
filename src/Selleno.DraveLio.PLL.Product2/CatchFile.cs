/*
 * Declares static entry points into several native DLLs that extract title and bill-of-materials
 * data from drawing and assembly files, alongside fixed temporary file paths and column-name keys.
 * Each extern method passes its strings as ANSI and returns either an int or nothing. No managed
 * logic sits between a caller and the native code.
 */
using System.Runtime.InteropServices;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.View;
using Selleno.DraveLio.PLL.Environment;
namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// 文件提取 接口类
	/// </summary>
	public sealed class CatchFile
	{
		/// <summary>
		/// Fixed path at the root of drive C. The field is public, static and not readonly, so any
		/// code can reassign it, and every user of the class then sees the new value.
		/// </summary>
		public static string DWGTITLEFILENAME = @"c:\title123.tle";

		public static string DWGBOMFILENAME = @"c:\bom123.bom";

		/// <summary>
		/// Same drive-root pattern as the DWG paths, with a different extension for the GWD title
		/// file.
		/// </summary>
		public static string GWDTITLEFILENAME = @"c:\title123.~mp";

		public static string GWDBOMFILENAME = @"c:\billd123.~mp";


		/// <summary>
		/// The key's value is identical to its own field name, so code that looks up the column by
		/// this string and code that uses the literal name match.
		/// </summary>
		public static string ImportOidColumnName = "ImportOidColumnName";

		public static string ParentImportOidColumnName = "ParentImportOidColumnName";

		#region ================ DWG 提取 ==================

		/// <summary>
		/// 提取 DWG文件
		/// </summary>
		/// <param name="initFile">原文件</param>
		/// <param name="modFile">修改后文件</param>
		/// <param name="fileName">临时目录</param>
		[DllImport("dwgcatch.dll" , CharSet = CharSet.Ansi , ExactSpelling=false)]
		public static extern int CatchProc(string initFile , string modFile , string fileName);


		/// <summary>
		/// 从装配文件中提取
		/// </summary>
		/// <param name="kmdFilename">装配文件</param>
		/// <param name="tileFileName">装配文件中的Title 保存目录</param>
		/// <param name="bomFileName">装配文件中的Bom 保存目录</param>
		[DllImport("kmdbompick.dll" , CharSet = CharSet.Ansi , ExactSpelling=false)]
		public static extern int pickBomFromKmgFileToFile(string kmdFilename,              string tileFileName,               string bomFileName);
		
		#region ---------- CHECK ----------

		#region ---------- CHECK ----------

		/// <summary>
		/// 装入原始文件
		/// </summary>
		[DllImport("catch.Dll" , CharSet = CharSet.Ansi ,ExactSpelling=false)]
		public static extern int LoadFile(string fileName);


		/// <summary>
		/// 加密串
		/// </summary>
		[DllImport("catch.Dll" , CharSet = CharSet.Ansi ,ExactSpelling=false)]
		public static extern void SetPLMLicense(string lic);


		/// <summary>
		/// 输出零件名及装配名文件
		/// </summary>
		[DllImport("catch.Dll" , CharSet = CharSet.Ansi ,ExactSpelling=false)]
		public static extern void OutPut(ref long title, ref long bom);

		/// <summary>
		/// 设置Def文件路径
		/// </summary>
		[DllImport("catch.Dll" , CharSet = CharSet.Ansi ,ExactSpelling=false)]
		public static extern void SetDEFPath(string defPath);

		/// <summary>
		/// 卸载原始文件
		/// </summary>
		[DllImport("catch.Dll" , CharSet = CharSet.Ansi ,ExactSpelling=false)]
		public static extern void UnLoadFile();
		#endregion
		#endregion
		#endregion

		#region ================ GWD 提取 ==================

		/// <summary>
		/// GWD 提取
		/// </summary>
		[DllImport("catch_new.dll" , CharSet = CharSet.Ansi)]
		public static extern int GWD2DWG(string fileName , string ToFileName);

		#endregion
    }
}
