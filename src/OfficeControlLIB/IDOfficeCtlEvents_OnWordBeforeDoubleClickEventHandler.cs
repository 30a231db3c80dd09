/*
 * Handler type for a double-click event that passes the selection as an IDispatch COM object plus
 * an in/out by-ref flag.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
	[ComVisible(false)]
	public delegate void IDOfficeCtlEvents_OnWordBeforeDoubleClickEventHandler([In][MarshalAs(UnmanagedType.IDispatch)] object Selection, [In][Out] ref bool IsCancel);
}
