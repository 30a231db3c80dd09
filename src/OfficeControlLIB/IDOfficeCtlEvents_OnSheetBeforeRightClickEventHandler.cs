/*
 * Same shape for a sheet right-click event: sheet name as a BSTR, row and column integers, and an
 * in/out by-ref flag.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
	[ComVisible(false)]
	public delegate void IDOfficeCtlEvents_OnSheetBeforeRightClickEventHandler([In][MarshalAs(UnmanagedType.BStr)] string SheetName, [In] int row, [In] int col, [In][Out] ref bool IsCancel);
}
