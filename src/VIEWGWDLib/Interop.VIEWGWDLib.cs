/*
 * Declares to the .NET runtime a COM control's dispatch interface, its event interface and its
 * creatable class, so that managed code can create the control, call its methods and receive its
 * events. Every call goes through IDispatch by DispId. That means the DispId values must match the
 * control, while method names and declaration order do not matter. ViewGwd is the creatable face
 * of _DViewGwd: creating it yields a ViewGwdClass, and the runtime forwards that class's extern
 * methods to the COM object. Events flow the other way through _DViewGwdEvents, and the delegates
 * at the end copy each event's parameter list so handlers can be attached as ordinary .NET
 * delegates.
 */
namespace VIEWGWDLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport together with CoClass lets C# code write new ViewGwd(), which creates a
    /// ViewGwdClass instance. The Guid equals that of _DViewGwd because this interface adds no
    /// members and only names the same dispinterface.
    /// </summary>
    [ComImport]
    [CoClass(typeof(ViewGwdClass))]
    [Guid("C8ACF863-FA6B-11D3-8830-52544CBA783B")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ViewGwd : _DViewGwd
    {
    }

    [ComImport]
    [Guid("C8ACF863-FA6B-11D3-8830-52544CBA783B")]
    [TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FHidden)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public partial interface _DViewGwd
    {
        /// <summary>
        /// DispIds 0x65 through 0x76 number the control's methods in sequence. The interface is
        /// IDispatch-only, so changing one of these values sends the call to a different member or
        /// to none, while renaming the .NET method has no effect on binding.
        /// </summary>
        [DispId(0x65)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ZoomFit();
        [DispId(0x66)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Redraw();
        /// <summary>
        /// The factor goes to the control as a double, and nothing on the managed side checks its
        /// range, so zero or negative values reach the control unchanged.
        /// </summary>
        [DispId(0x67)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ZoomByFactor(double factor);
        /// <summary>
        /// Shares the name Zoom with the event of DispId 8 in _DViewGwdEvents. The two sit in
        /// different interfaces, so their DispIds and their directions are independent.
        /// </summary>
        [DispId(0x68)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Zoom(double PointX, double PointY, double PointZ, double Height);
        [DispId(0x69)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Print();
        /// <summary>
        /// UnmanagedType.Struct marshals both object parameters as VARIANTs. Because pDC is passed
        /// by reference, the control can write a new value back into the caller's variable. The
        /// bool result comes back through the dispatch return value and is converted to a .NET
        /// bool.
        /// </summary>
        [DispId(0x6a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Output([MarshalAs(UnmanagedType.Struct)] ref object pDC, [MarshalAs(UnmanagedType.Struct)] object rect, int bColorToWidth);
        [DispId(0x6b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool PenAssign();
        /// <summary>
        /// Takes the device-context handle as an int and the target rectangle as four separate ints
        /// in the order top, left, bottom, right. This differs from the left, top, right, bottom
        /// order of a Win32 RECT, and nothing here checks the order, so callers must follow it.
        /// </summary>
        [DispId(0x6c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool Output2(int hDC, int top, int left, int bottom, int right, int bColorToWidth);
        [DispId(0x6d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool OutputPreviewBmp([MarshalAs(UnmanagedType.BStr)] string filename);
        /// <summary>
        /// Both paths and field names cross as BSTRs; a null .NET string is marshaled as a null
        /// BSTR rather than an empty one.
        /// </summary>
        [DispId(0x6e)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool BmpSign([MarshalAs(UnmanagedType.BStr)] string BmpFilePath, [MarshalAs(UnmanagedType.BStr)] string FieldName);
        [DispId(0x6f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EnterMkMode();
        [DispId(0x70)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ExitMkMode();
        [DispId(0x71)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool InsertSign([MarshalAs(UnmanagedType.BStr)] string insertfilename, [MarshalAs(UnmanagedType.BStr)] string FieldName);
        /// <summary>
        /// The text and field name travel as BSTRs, and chHeight travels as a double in the third
        /// position.
        /// </summary>
        [DispId(0x72)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool TextSign([MarshalAs(UnmanagedType.BStr)] string TextString, [MarshalAs(UnmanagedType.BStr)] string FieldName, double chHeight);
        [DispId(0x73)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool GetDrawingSize(int width, int Height);
        [DispId(0x74)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool ExistEnityInField([MarshalAs(UnmanagedType.BStr)] string FieldName);
        [DispId(0x75)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void PrintCur();
        /// <summary>
        /// Has the same parameter list and VARIANT marshaling as Output but its own DispId 0x76, so
        /// the control sees it as a separate member.
        /// </summary>
        [DispId(0x76)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool OutputCur([MarshalAs(UnmanagedType.Struct)] ref object pDC, [MarshalAs(UnmanagedType.Struct)] object rect, int bColorToWidth);
        /// <summary>
        /// -552 is the standard DISPID_ABOUTBOX, the stock identifier containers use to show a
        /// control's About dialog, which is why it sits outside the 0x65–0x76 range.
        /// </summary>
        [DispId(-552)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void AboutBox();
    }

    /// <summary>
    /// Outgoing interface: the control calls these methods on a sink supplied by the client. Its
    /// Guid differs from the method interface's Guid, so the two must not be swapped when wiring up
    /// connection points.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("C8ACF864-FA6B-11D3-8830-52544CBA783B")]
    public interface _DViewGwdEvents
    {
        /// <summary>
        /// DispIds 1 through 11 identify the control's own events, and the sink dispatches on these
        /// numbers. Placing ShowScrollBarChange, with DispId 9, after DblClick in source order
        /// therefore changes nothing.
        /// </summary>
        [DispId(1)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SRCChange([MarshalAs(UnmanagedType.BStr)] string SRC);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void FontPathChange([MarshalAs(UnmanagedType.BStr)] string FontPath);
        [DispId(3)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void BWSPathChange([MarshalAs(UnmanagedType.BStr)] string BWSPath);
        /// <summary>
        /// The visibility flags in this and the following events arrive as ints rather than bools,
        /// so handlers receive whatever raw value the control sends.
        /// </summary>
        [DispId(4)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShowMainToolBarChange(int ShowMainToolBar);
        [DispId(5)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShowMarkupBarChange(int ShowMarkupBar);
        [DispId(6)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShowStatusBarChange(int ShowStatusBar);
        [DispId(7)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void HidePathInfoChange(int HidePathInfo);
        [DispId(8)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Zoom(double PointX, double PointY, double PointZ, double Height);
        /// <summary>
        /// -601 is the standard DISPID_DBLCLICK stock event, which carries no arguments.
        /// </summary>
        [DispId(-601)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void DblClick();
        [DispId(9)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShowScrollBarChange(int ShowScrollBar);
        /// <summary>
        /// isBegin and, in EndLoadFile, isEnd are ints passed straight through from the control.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void BeginLoadFile(int isBegin);
        [DispId(11)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void EndLoadFile(int isEnd);
    }

    [ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("VIEWGWDLib._DViewGwdEvents\0\0"), Guid("DDC2B9A5-F981-11D3-8830-52544CBA783B")]
    public partial class ViewGwdClass : _DViewGwd, ViewGwd, _DViewGwdEvents_Event
    {
        /// <summary>
        /// Each extern method repeats the DispId of its interface counterpart. InternalCall with
        /// MethodCodeType.Runtime means the runtime supplies the body and forwards the call to the
        /// wrapped COM object, so these declarations must stay in step with _DViewGwd. The class's
        /// Guid is the CLSID used to create the control. ClassInterfaceType.None means it exposes
        /// only the interfaces it lists, and ComSourceInterfaces names _DViewGwdEvents in a
        /// null-separated list as its event source.
        /// </summary>
        [DispId(0x65)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ZoomFit();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x66)]
        public virtual extern void Redraw();
        /// <summary>
        /// Attribute order differs from the neighbouring methods, but attribute order has no
        /// effect; only the DispId value matters.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x67)]
        public virtual extern void ZoomByFactor(double factor);
        [DispId(0x68)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Zoom(double PointX, double PointY, double PointZ, double Height);
        [DispId(0x69)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Print();
        [DispId(0x6a)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Output([MarshalAs(UnmanagedType.Struct)] ref object pDC, [MarshalAs(UnmanagedType.Struct)] object rect, int bColorToWidth);
        [DispId(0x6b)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool PenAssign();
        [DispId(0x6c)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool Output2(int hDC, int top, int left, int bottom, int right, int bColorToWidth);
        [DispId(0x6d)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool OutputPreviewBmp([MarshalAs(UnmanagedType.BStr)] string filename);
        [DispId(0x6e)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool BmpSign([MarshalAs(UnmanagedType.BStr)] string BmpFilePath, [MarshalAs(UnmanagedType.BStr)] string FieldName);
        [DispId(0x6f)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void EnterMkMode();
        [DispId(0x70)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ExitMkMode();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x71)]
        public virtual extern bool InsertSign([MarshalAs(UnmanagedType.BStr)] string insertfilename, [MarshalAs(UnmanagedType.BStr)] string FieldName);
        [DispId(0x72)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool TextSign([MarshalAs(UnmanagedType.BStr)] string TextString, [MarshalAs(UnmanagedType.BStr)] string FieldName, double chHeight);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x73)]
        public virtual extern bool GetDrawingSize(int width, int Height);
        [DispId(0x74)]
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern bool ExistEnityInField([MarshalAs(UnmanagedType.BStr)] string FieldName);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x75)]
        public virtual extern void PrintCur();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x76)]
        public virtual extern bool OutputCur([MarshalAs(UnmanagedType.Struct)] ref object pDC, [MarshalAs(UnmanagedType.Struct)] object rect, int bColorToWidth);
        /// <summary>
        /// Keeps DispId -552 so a container's stock About request and a direct managed call reach
        /// the same member.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-552)]
        public virtual extern void AboutBox();
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of any type library exported for COM. Each one
    /// copies the parameter list of the event with the matching name, so a handler built from it
    /// fits what the sink receives.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_SRCChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string SRC);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_FontPathChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string FontPath);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_BWSPathChangeEventHandler([MarshalAs(UnmanagedType.BStr)] string BWSPath);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_ShowMainToolBarChangeEventHandler(int ShowMainToolBar);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_ShowMarkupBarChangeEventHandler(int ShowMarkupBar);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_ShowStatusBarChangeEventHandler(int ShowStatusBar);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_HidePathInfoChangeEventHandler(int HidePathInfo);
    /// <summary>
    /// Takes the four doubles of the Zoom event in the same order: PointX, PointY, PointZ, Height.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_ZoomEventHandler(double PointX, double PointY, double PointZ, double Height);
    /// <summary>
    /// Has no parameters, matching the stock double-click event.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_ShowScrollBarChangeEventHandler(int ShowScrollBar);
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_BeginLoadFileEventHandler(int isBegin);
    /// <summary>
    /// Like BeginLoadFile's handler, it takes a single int that is passed through unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DViewGwdEvents_EndLoadFileEventHandler(int isEnd);
}
