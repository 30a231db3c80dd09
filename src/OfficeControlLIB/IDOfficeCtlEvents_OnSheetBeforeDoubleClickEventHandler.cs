/*
 * Handler type for a sheet double-click event; the by-ref flag is marshaled both ways, so changes
 * the handler makes reach the caller.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
	[ComVisible(false)]
	public delegate void IDOfficeCtlEvents_OnSheetBeforeDoubleClickEventHandler([In][MarshalAs(UnmanagedType.BStr)] string SheetName, [In] int row, [In] int col, [In][Out] ref bool IsCancel);
}
