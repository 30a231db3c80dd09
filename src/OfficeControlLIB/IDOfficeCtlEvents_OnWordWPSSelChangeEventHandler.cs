/*
 * Handler type for a selection-change event; it receives only the selection, as IDispatch, and
 * returns nothing to the caller.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
	[ComVisible(false)]
	public delegate void IDOfficeCtlEvents_OnWordWPSSelChangeEventHandler([In][MarshalAs(UnmanagedType.IDispatch)] object Selection);
}
