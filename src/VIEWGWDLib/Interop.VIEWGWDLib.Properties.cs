/*
 * Declares the same properties of the view control on both the _DViewGwd dispatch interface and
 * the ViewGwdClass COM class, each tagged with a DispId. Callers reach the control through these
 * members, and the runtime turns every get or set into a call on the COM object by that DispId.
 * The interface and the class must carry the same DispId for each property name, because a
 * mismatch would read or write a different property of the control with no compile-time error.
 */
namespace VIEWGWDLib
{
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The control's properties, which the decompiled interface leaves out and the AxViewGwd
    /// wrapper (AxVIEWGWDLib) reads and writes, with the DispIds the wrapper gives them.
    /// </summary>
    public partial interface _DViewGwd
    {
        /// <summary>
        /// String properties marshal as BSTR in both directions: the getter receives a BSTR that
        /// becomes a .NET string, and the setter passes the value out as a BSTR.
        /// </summary>
        [DispId(1)]
        string SRC { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// DispId -501 is the standard OLE id for the stock BackColor property, and ComAliasName
        /// records the type-library alias of the unsigned 32-bit value that arrives here as uint.
        /// </summary>
        [DispId(-501)][ComAliasName("System.UInt32")]
        uint BackColor { get; set; }
        [DispId(2)]
        string FontPath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(3)]
        string BWSPath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Booleans on a COM interface marshal by default as VARIANT_BOOL, where true is -1, so the
        /// control sees its own truth value rather than a one-byte bool.
        /// </summary>
        [DispId(4)]
        bool ShowMainToolBar { get; set; }
        [DispId(5)]
        bool ShowMarkupBar { get; set; }
        [DispId(6)]
        bool ShowStatusBar { get; set; }
        [DispId(7)]
        bool HidePathInfo { get; set; }
        [DispId(8)]
        bool OutputOnly { get; set; }
        [DispId(9)]
        bool ShowScrollBar { get; set; }
        [DispId(10)]
        bool Zoomable { get; set; }
        /// <summary>
        /// Apart from BackColor, the DispIds run from 1 to 13 in declaration order, so a new
        /// property needs an unused id on both declarations.
        /// </summary>
        [DispId(11)]
        string DefFilePath { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(12)]
        string BWSName { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(13)]
        string PLMLicense { [return: MarshalAs(UnmanagedType.BStr)] get; [param: MarshalAs(UnmanagedType.BStr)] set; }
    }

    public partial class ViewGwdClass
    {
        /// <summary>
        /// Each member is extern with InternalCall and MethodCodeType.Runtime, so it has no body
        /// here; the runtime supplies one that forwards to the wrapped COM object.
        /// </summary>
        [DispId(1)]
        public virtual extern string SRC { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        /// <summary>
        /// This uses the same -501 id and alias as the interface, which keeps the class view and
        /// the interface view of BackColor pointing at one property.
        /// </summary>
        [DispId(-501)][ComAliasName("System.UInt32")]
        public virtual extern uint BackColor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(2)]
        public virtual extern string FontPath { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(3)]
        public virtual extern string BWSPath { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        /// <summary>
        /// The accessors are virtual, so a derived class can override one while calls on the
        /// interface still dispatch by the same id.
        /// </summary>
        [DispId(4)]
        public virtual extern bool ShowMainToolBar { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(5)]
        public virtual extern bool ShowMarkupBar { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(6)]
        public virtual extern bool ShowStatusBar { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(7)]
        public virtual extern bool HidePathInfo { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(8)]
        public virtual extern bool OutputOnly { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(9)]
        public virtual extern bool ShowScrollBar { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(10)]
        public virtual extern bool Zoomable { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(11)]
        public virtual extern string DefFilePath { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        [DispId(12)]
        public virtual extern string BWSName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
        /// <summary>
        /// This is the last id, 13, and the interface declaration above must stay in step with it
        /// whenever either one changes.
        /// </summary>
        [DispId(13)]
        public virtual extern string PLMLicense { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] get; [param: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)] set; }
    }
}
