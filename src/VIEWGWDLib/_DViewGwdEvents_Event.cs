namespace VIEWGWDLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The event interface that ViewGwdClass and _DViewGwdEvents_EventProvider share. The events
    /// themselves are declared on the provider, which joins them to the control's connection point;
    /// the decompiled coclass declares none, so none are listed here.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(_DViewGwdEvents), typeof(_DViewGwdEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _DViewGwdEvents_Event
    {
    }
}
