/*
 * Right-click counterpart: the selection is marshaled as an IDispatch interface, and the by-ref
 * flag carries the handler's changes back.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
	[ComVisible(false)]
	public delegate void IDOfficeCtlEvents_OnWordBeforeRightClickEventHandler([In][MarshalAs(UnmanagedType.IDispatch)] object Selection, [In][Out] ref bool IsCancel);
}
