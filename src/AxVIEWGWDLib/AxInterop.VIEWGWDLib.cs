/*
 * Hosts an ActiveX drawing-viewer control inside Windows Forms and exposes its COM interface as
 * ordinary .NET properties, methods and events. AttachInterfaces casts the hosted object to
 * _DViewGwd and stores it in ocx, CreateSink connects an event sink to the control's
 * _DViewGwdEvents connection point, and DetachSink disconnects it again. Every wrapper member
 * except BackColor throws InvalidActiveXStateException while ocx is null; once it is set, the
 * wrapper forwards its arguments unchanged and returns the control's result. The internal RaiseOn
 * methods fire the public events, and small argument classes at the end of the namespace carry
 * each event's values as public fields set once in their constructors.
 */
using Microsoft.Win32;
using System;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using VIEWGWDLib;
using ComTypes = System.Runtime.InteropServices.ComTypes;
namespace AxVIEWGWDLib
{
    /// <summary>
    /// Each delegate pairs one AxViewGwd event with one argument class defined at the end of this
    /// namespace. That argument class does not derive from EventArgs, so handlers read its public
    /// fields directly.
    /// </summary>
    public delegate void _DViewGwdEvents_SRCChangeEventHandler
        (object sender, _DViewGwdEvents_SRCChangeEvent e);

    public delegate void _DViewGwdEvents_FontPathChangeEventHandler
        (object sender, _DViewGwdEvents_FontPathChangeEvent e);

    public delegate void _DViewGwdEvents_BWSPathChangeEventHandler
        (object sender, _DViewGwdEvents_BWSPathChangeEvent e);

    public delegate void _DViewGwdEvents_ShowMainToolBarChangeEventHandler
        (object sender, _DViewGwdEvents_ShowMainToolBarChangeEvent e);

    public delegate void _DViewGwdEvents_ShowMarkupBarChangeEventHandler
        (object sender, _DViewGwdEvents_ShowMarkupBarChangeEvent e);

    public delegate void _DViewGwdEvents_ShowStatusBarChangeEventHandler
        (object sender, _DViewGwdEvents_ShowStatusBarChangeEvent e);

    public delegate void _DViewGwdEvents_HidePathInfoChangeEventHandler
        (object sender, _DViewGwdEvents_HidePathInfoChangeEvent e);

    /// <summary>
    /// Matches the ZoomEvent event, whose argument carries the same four doubles, in the same
    /// order, as the Zoom method's parameters.
    /// </summary>
    public delegate void _DViewGwdEvents_ZoomEventHandler
        (object sender, _DViewGwdEvents_ZoomEvent e);

    public delegate void _DViewGwdEvents_ShowScrollBarChangeEventHandler
        (object sender, _DViewGwdEvents_ShowScrollBarChangeEvent e);

    public delegate void _DViewGwdEvents_BeginLoadFileEventHandler
        (object sender, _DViewGwdEvents_BeginLoadFileEvent e);

    public delegate void _DViewGwdEvents_EndLoadFileEventHandler
        (object sender, _DViewGwdEvents_EndLoadFileEvent e);

    /// <summary>
    /// SRCChange is what the Windows Forms designer treats as the default event, and the Clsid
    /// attribute names the COM class to create. The constructor passes the same GUID string to the
    /// base class, so the two values must be changed together.
    /// </summary>
    [DefaultEvent("SRCChange")]
    [DesignTimeVisible(true)]
    [AxHost.Clsid("{ddc2b9a5-f981-11d3-8830-52544cba783b}")]
    public class AxViewGwd : AxHostStub.AxHost
    {
        /// <summary>
        /// Builds the event sink and registers it with the control's connection point for
        /// _DViewGwdEvents. It reads this.ocx, so it depends on AttachInterfaces having already
        /// stored the interface.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                // The multicaster is created with a reference to this control; it is the sink
                // object handed to the connection point on the next statement.
                this.eventMulticaster = 
                    new AxViewGwdEventMulticaster(this);
                // The cookie keeps the connection alive and is the handle DetachSink later uses to
                // disconnect. If this constructor throws, the catch below leaves the cookie field
                // unset and no control events reach the sink.
                this.cookie = 
                    new ConnectionPointCookie(this.ocx, 
                    this.eventMulticaster, 
                    typeof(VIEWGWDLib._DViewGwdEvents));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Ends the event connection created by CreateSink. Any failure, including a cookie that
        /// was never created, is caught and ignored, so this method returns normally either way.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // After this call the control no longer delivers events to the multicaster, so no
                // RaiseOn method is reached from the control until a new sink is created.
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Fetches the hosted COM object and keeps it as the typed _DViewGwd interface used by
        /// every member below.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // If the hosted object does not implement _DViewGwd, the cast throws and the catch
                // leaves ocx null. From then on every property and method except BackColor throws
                // InvalidActiveXStateException.
                this.ocx = (_DViewGwd) this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Typed COM interface of the hosted control. It is null until AttachInterfaces succeeds,
        /// and every wrapper member tests it before making a call.
        /// </summary>
        private VIEWGWDLib._DViewGwd ocx;
        /// <summary>
        /// Sink object registered with the connection point; created together with the cookie in
        /// CreateSink.
        /// </summary>
        private AxViewGwdEventMulticaster eventMulticaster;
        /// <summary>
        /// Connection handle from CreateSink, used only by DetachSink to disconnect.
        /// </summary>
        private ConnectionPointCookie cookie;

        /// <summary>
        /// The GUID passed to the base constructor is the same one given in the Clsid attribute on
        /// this class.
        /// </summary>
        public AxViewGwd() : base("ddc2b9a5-f981-11d3-8830-52544cba783b")
        {
            // Registers AboutBox with the base class as the about-box callback, so the base can
            // open the dialog through this wrapper's own ocx check.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }

        /// <summary>
        /// The Hidden serialization setting stops the designer from writing this value into
        /// generated code. The same pattern covers every COM-backed property below, because reading
        /// one with no attached interface would throw.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(1)]
        public virtual String SRC
        {
            get
            {
                // Before AttachInterfaces has stored the interface there is nothing to forward to,
                // so the getter reports an invalid ActiveX state rather than a null reference.
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("SRC", ActiveXInvokeKind.PropertyGet);
                }
                // The string comes straight from the COM property; this wrapper does no caching,
                // so each read makes a fresh call to the control.
                return this.ocx.SRC;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("SRC", ActiveXInvokeKind.PropertySet);
                }
                // The value is forwarded unchanged. Whether setting it raises SRCChange is up to
                // the control.
                this.ocx.SRC = value;
            }
        }

        /// <summary>
        /// Unlike the other properties, BackColor never throws when ocx is null. The getter falls
        /// back to the base value, and the setter always updates the base value. -501 is the
        /// standard OLE dispatch id for the background color.
        /// </summary>
        [Browsable(true)]
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(-501)]
        [ComAliasName("System.UInt32")]
        public override Color BackColor
        {
            get
            {
                // The control is asked only when an interface is attached and the base class's
                // PropsValid check passes; otherwise the getter uses the locally stored color.
                if ((this.ocx != null) && PropsValid())
                {
                    return GetColorFromOleColor(this.ocx.BackColor);
                }
                else
                {
                    // With no attached control this returns whatever the setter last stored in the
                    // base class, so the value survives until the control exists.
                    return base.BackColor;
                }
            }
            set
            {
                // The base value is stored first, so it is kept even when no control is attached
                // yet and the line below is skipped.
                base.BackColor = value;
                if (this.ocx != null)
                {
                    // The .NET Color is converted to the OLE color form that the COM property
                    // expects before it is pushed to the control.
                    this.ocx.BackColor = GetOleColorFromColor(value);
                }
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern as SRC: the string goes to and from the control
        /// unchanged, and both accessors throw while ocx is null.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(2)]
        public virtual String FontPath
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("FontPath", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.FontPath;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("FontPath", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.FontPath = value;
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern as SRC, using DispId 3.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(3)]
        public virtual String BWSPath
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("BWSPath", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BWSPath;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("BWSPath", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BWSPath = value;
            }
        }

        /// <summary>
        /// The COM-side flag is exposed as bool here, but ShowMainToolBarChange delivers the new
        /// value as an int field.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(4)]
        public virtual bool ShowMainToolBar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowMainToolBar", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowMainToolBar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowMainToolBar", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowMainToolBar = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(5)]
        public virtual bool ShowMarkupBar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowMarkupBar", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowMarkupBar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowMarkupBar", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowMarkupBar = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(6)]
        public virtual bool ShowStatusBar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowStatusBar", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowStatusBar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowStatusBar", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowStatusBar = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(7)]
        public virtual bool HidePathInfo
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("HidePathInfo", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.HidePathInfo;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("HidePathInfo", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.HidePathInfo = value;
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern. This flag has no matching change event among those
        /// declared below.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(8)]
        public virtual bool OutputOnly
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("OutputOnly", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.OutputOnly;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("OutputOnly", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.OutputOnly = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(9)]
        public virtual bool ShowScrollBar
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowScrollBar", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ShowScrollBar;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("ShowScrollBar", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ShowScrollBar = value;
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern. Like OutputOnly, this flag has no change event of its
        /// own.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(10)]
        public virtual bool Zoomable
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("Zoomable", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Zoomable;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("Zoomable", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Zoomable = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(11)]
        public virtual String DefFilePath
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("DefFilePath", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.DefFilePath;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("DefFilePath", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.DefFilePath = value;
            }
        }

        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(12)]
        public virtual String BWSName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("BWSName", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.BWSName;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("BWSName", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.BWSName = value;
            }
        }

        /// <summary>
        /// Same guard-and-forward pattern as the other string properties; the value is passed to
        /// the control without any checks.
        /// </summary>
        [DesignerSerializationVisibility
            (DesignerSerializationVisibility.Hidden)]
        [DispId(13)]
        public virtual String PLMLicense
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("PLMLicense", ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.PLMLicense;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new InvalidActiveXStateException
                        ("PLMLicense", ActiveXInvokeKind.PropertySet);
                }
                this.ocx.PLMLicense = value;
            }
        }



        /// <summary>
        /// Subscribing to an event does nothing on its own. Each event fires only when its internal
        /// RaiseOn method further down is called.
        /// </summary>
        public event _DViewGwdEvents_SRCChangeEventHandler SRCChange;

        public event _DViewGwdEvents_FontPathChangeEventHandler
            FontPathChange;

        public event _DViewGwdEvents_BWSPathChangeEventHandler
            BWSPathChange;

        public event _DViewGwdEvents_ShowMainToolBarChangeEventHandler
            ShowMainToolBarChange;

        public event _DViewGwdEvents_ShowMarkupBarChangeEventHandler
            ShowMarkupBarChange;

        public event _DViewGwdEvents_ShowStatusBarChangeEventHandler
            ShowStatusBarChange;

        public event _DViewGwdEvents_HidePathInfoChangeEventHandler
            HidePathInfoChange;

        /// <summary>
        /// Carries the four zoom values of the argument class; it is a separate event from the Zoom
        /// method, which only forwards a request to the control.
        /// </summary>
        public event _DViewGwdEvents_ZoomEventHandler ZoomEvent;

        /// <summary>
        /// The only event that uses the standard EventHandler; it has no custom argument class.
        /// </summary>
        public event EventHandler DblClick;

        public event _DViewGwdEvents_ShowScrollBarChangeEventHandler
            ShowScrollBarChange;

        public event _DViewGwdEvents_BeginLoadFileEventHandler BeginLoadFile;

        public event _DViewGwdEvents_EndLoadFileEventHandler EndLoadFile;

        /// <summary>
        /// 功能：把画图区所有内容整图缩放到图框内大小
        /// 参数：无
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub ZoomFit() 
        ///    CtlName.ZoomFit 
        /// End Sub 
        /// </remarks>
        public virtual void ZoomFit()
        {
            // Every method wrapper begins with this guard and reports MethodInvoke as the kind of
            // call that failed.
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("ZoomFit",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // No return value, so success or failure of the zoom is visible only through the
            // control's own behaviour or events.
            this.ocx.ZoomFit();
        }

        /// <summary>
        /// 功能：重画控件的画图区
        /// 参数：无
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub Redraw() 
        ///    CtlName.Redraw 
        /// End Sub 
        /// </remarks>
        public virtual void Redraw()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Redraw",
                    ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Redraw();
        }

        /// <summary>
        /// 功能：按照比例缩放画图区所有实体的大小
        /// 参数：double factor 比例值
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub ZoomByFactor() 
        ///    CtlName.ZoomByFactor 1.2
        /// End Sub 
        /// </remarks>
        public virtual void ZoomByFactor(double factor)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("ZoomByFactor",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // The factor goes to the control unchanged; this wrapper does no range checks.
            this.ocx.ZoomByFactor(factor);
        }

        /// <summary>
        /// 功能：将画图区的当前视窗内容按缩放中心的要求局部缩放到某个大小
        /// 参数：double PointX 缩放中心－X 坐标  
        ///       double PointY 缩放中心－Y 坐标 
        ///       double PointZ 缩放中心－Z 坐标 
        ///       double Height 缩放后的显示高度
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub Zoom() 
        ///    CtlName.Zoom  10.0, 20.0, 0.0, 300 
        /// End Sub 
        /// </remarks>
        public virtual void Zoom(double pointX, double pointY, 
            double pointZ, double height)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Zoom",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // All four coordinates are forwarded in the same order in which they were received.
            this.ocx.Zoom(pointX, pointY, pointZ, height);
        }

        /// <summary>
        /// 功能：启动打印工作
        /// 参数：无
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub Print() 
        ///    CtlName.Print 
        /// End Sub 
        /// </remarks>
        public virtual void Print()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Print",
                    ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Print();
        }

        /// <summary>
        /// 功能：屏幕到绘图设备输出（设备句柄指针）
        /// 参数：LPUNKNOWN pDC 用户绘图设备的句柄
        ///       LPCRECT rect 坐标范围
        ///       int bColorToWidth 彩色线宽对应
        /// 返回：TRUE 绘图设备输出成功 FALSE 绘图设备输出失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub Output() 
        ///    CtlName.Output pDC, rect, bColorToWidth
        /// Set OBJ = pDC
        /// OBJ.Handle = screen.Handle
        /// Rect = Array(0, 0, 2000, 2000)
        /// nCtlName.Output(pDC, rect, bColorToWidth)
        /// End Sub 
        /// </remarks>
        public virtual bool Output(ref object pDC, object rect, 
                                    int bColorToWidth)
        {
            // pDC is passed by reference, so any replacement object the control writes back
            // reaches the caller's variable. rect is forwarded as an untyped object.
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Output",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // The control's bool result is returned unchanged to report whether output succeeded.
            bool retVal = 
                this.ocx.Output(ref pDC, rect, bColorToWidth);
            return retVal;
        }

        /// <summary>
        /// 功能：笔绘定义控制
        /// 参数：无
        /// 返回：TRUE 笔绘定义控制成功 FALSE 笔绘定义控制失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub PenAssign() 
        ///    CtlName.PenAssign 
        /// End Sub 
        /// </remarks>
        public virtual bool PenAssign()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("PenAssign",
                    ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.PenAssign();
        }

        /// <summary>
        /// 功能：将画图区内容通过DC的句柄范围，并附加极限矩形坐标限制和彩色绘图设备
        ///       的大小输出到绘图设备
        /// 参数：int hDC 用户绘图设备的句柄
        ///       int top 输出极限坐标
        ///       int left 输出极限坐标
        ///       int bottom 输出极限坐标
        ///       int right 输出极限坐标
        ///       int bColorToWidth 彩色线宽对应
        /// 返回：TRUE 绘图设备输出成功 FALSE 绘图设备输出失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub Output2_Click() 
        ///    CtlName.Output2(hDC, top, left, bottom, right, bColorToWidth) 
        /// End Sub 
        /// </remarks>
        public virtual bool Output2(int hDC, int top, int left, int bottom,
                                    int right, int bColorToWidth)
        {
            // The four bounds are forwarded in the order top, left, bottom, right, not the
            // left-top-right-bottom order of a Win32 RECT, so callers must keep this argument
            // order.
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("Output2",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // hDC is a plain int handle rather than the object used by Output, so it crosses the
            // COM boundary as a number.
            bool retVal = this.ocx.Output2(hDC, top, left, bottom, right,
                                            bColorToWidth);
            return retVal;
        }

        /// <summary>
        /// 功能: 输出BMP格式的预览图像
        /// 参数: string filename输出预览图像文件路径名
        /// 返回: TRUE 输出成功 FALSE 输出失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub OutputPreviewBmp_Click() 
        ///    CtlName.OutputPreviewBmp(filename) 
        /// End Sub 
        /// </remarks>
        public virtual bool OutputPreviewBmp(string filename) 
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("OutputPreviewBmp",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // The file name is passed as given, and the control's bool result is returned
            // unchanged.
            return this.ocx.OutputPreviewBmp(filename);
        }

        /// <summary>
        /// 功能：签章功能
        /// 参数：string bmpFilePath BMP图片文件绝对路径
        ///       string fieldName 拖拽图片到好地的哪个目标框内，目标框名称
        /// 返回：TRUE 插入成功 FALSE 插入失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub MyBmpSign_Click() 
        ///    CtlName.BmpSign(bmpFilePath, fieldName) 
        /// End Sub 
        /// </remarks>
        public virtual bool BmpSign(string bmpFilePath, string fieldName)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("BmpSign",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Both strings go to the control unchanged; this wrapper does not check whether the
            // file exists or whether the field name is empty.
            return this.ocx.BmpSign(bmpFilePath, fieldName);
        }

        /// <summary>
        /// 功能：进入变更模式
        /// 参数：NULL
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub EnterMkMode_Click() 
        ///    CtlName.EnterMkMode 
        /// End Sub 
        /// </remarks>
        public virtual void EnterMkMode()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("EnterMkMode",
                    ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.EnterMkMode();
        }

        /// <summary>
        /// 功能：停止变更模式
        /// 参数：NULL
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub ExitMkMode_Click() 
        ///    CtlName.ExitMkMode 
        /// End Sub 
        /// </remarks>
        public virtual void ExitMkMode()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("ExitMkMode",
                    ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ExitMkMode();
        }

        /// <summary>
        /// 功能：截图签章
        /// 参数： 
        ///       string insertfilename - 将要插入的截图文件名称
        ///       string fieldName - 拖拽截图到好地的哪个目标框内，目标框名称
        /// 返回：插入截图成功则返回 true 插入截图失败则返回 false
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub MyInsertSign_Click() 
        ///    CtlName.InsertSign(insertfilename, fieldName) 
        /// End Sub 
        /// </remarks>
        public virtual bool InsertSign(string insertfilename, string fieldName)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("InsertSign",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Forwards both names unchanged and returns the control's success flag.
            return this.ocx.InsertSign(insertfilename, fieldName);
        }

        /// <summary>
        /// 功能 ：文字签章
        /// 参数 ：string TextString 签章文字
        ///        string fieldName- 拖拽文字到好地的哪个目标框内，目标框名称不能为空
        ///        double ChHeight– 签章文字大小，0.01~1之间  
        /// 返回 ： bool TRUE 成功
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub MyTextSign_Click() 
        ///    CtlName.TextSign(TextString, fieldName, ChHeight) 
        /// End Sub 
        /// </remarks>
        public virtual bool TextSign(string textString, string fieldName,
                                    double chHeight)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("TextSign",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // chHeight is passed through without any range check in this wrapper, so values
            // outside the documented range reach the control.
            return this.ocx.TextSign(textString, fieldName, chHeight);
        }

        /// <summary>
        /// 功能：获取图纸大小
        /// 参数：int width- 宽
        ///       int height- 高
        /// 返回：TRUE 获取成功 FALSE 获取失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub MyGetDrawingSize_Click() 
        ///    CtlName.GetDrawingSize(width, height) 
        /// End Sub 
        /// </remarks>
        public virtual bool GetDrawingSize(int width, int height)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("GetDrawingSize",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Both integers are passed by value, so any size the control works out cannot be seen
            // in the caller's variables; only the bool result comes back.
            return this.ocx.GetDrawingSize(width, height);
        }

        /// <summary>
        /// 功能：获取图纸是否有该字段的数据
        /// 参数：string fieldName- 字段名称
        /// 返回：TRUE 有 FALSE没有
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub MyExistEnityInField_Click() 
        ///    CtlName.ExistEnityInField(fieldName) 
        /// End Sub 
        /// </remarks>
        public virtual bool ExistEnityInField(string fieldName)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("ExistEnityInField",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Returns the control's answer directly. The name is passed exactly as spelled,
            // including the member name ExistEnityInField.
            return this.ocx.ExistEnityInField(fieldName);
        }

        /// <summary>
        /// 功能：打印当前的画面截图
        /// 参数：无
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub PrintCur_Click() 
        ///    CtlName.PrintCur 
        /// End Sub 
        /// </remarks>
        public virtual void PrintCur()
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("PrintCur",
                    ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.PrintCur();
        }

        /// <summary>
        /// 功能：将当前的截图内容通过DC的句柄范围 ，并附加极限矩形坐标限制和彩色绘图
        ///       设备的大小输出到绘图设备
        /// 参数：
        ///     LPUNKNOWN pDC 用户绘图设备的句柄
        ///     LPCRECT rect-坐标范围
        ///     int  bColorToWidth彩色线宽对应
        /// 返回：TRUE绘图设备输出成功 FALSE绘图设备输出失败
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Private Sub OutputCur_Click() 
        ///    CtlName.OutputCur pDC, rect, bColorToWidth 
        /// End Sub 
        /// </remarks>
        public virtual bool OutputCur(ref object pDC, object rect, int bColorToWidth)
        {
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("OutputCur",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Same argument handling as Output: pDC is passed by reference and the bool result is
            // returned directly.
            return this.ocx.OutputCur(ref pDC, rect, bColorToWidth);
        }

        /// <summary>
        /// 功能：显示关于对话框
        /// 参数：无
        /// </summary>
        /// <remarks>
        /// called by VB6.0 as following:
        /// Public Sub AboutBox() 
        ///    CtlName.AboutBox 
        /// End Sub 
        /// </remarks>
        public virtual void AboutBox()
        {
            // Because the constructor registers this method as the about-box callback, the base
            // class's about-box request also goes through this guard and throws while ocx is null.
            if (this.ocx == null)
            {
                throw new InvalidActiveXStateException("AboutBox",
                    ActiveXInvokeKind.MethodInvoke);
            }
            // Asks the control to show its own about dialog.
            this.ocx.AboutBox();
        }

        #region Event pass-throughs 

        /// <summary>
        /// Each RaiseOn method is internal, so only code in this assembly can fire the matching
        /// public event.
        /// </summary>
        internal void RaiseOnSRCChange(object sender,
            _DViewGwdEvents_SRCChangeEvent e)
        {
            // With no subscribers the call does nothing. Otherwise every handler receives the
            // sender passed in, which need not be this control.
            if (SRCChange != null)
                SRCChange(sender, e);
        }

        internal void RaiseOnFontPathChange(object sender,
            _DViewGwdEvents_FontPathChangeEvent e)
        {
            if (FontPathChange != null)
                FontPathChange(sender, e);
        }

        internal void RaiseOnBWSPathChange(object sender,
            _DViewGwdEvents_BWSPathChangeEvent e)
        {
            if (BWSPathChange != null)
                BWSPathChange(sender, e);
        }

        internal void RaiseOnShowMainToolBarChange(object sender, 
            _DViewGwdEvents_ShowMainToolBarChangeEvent e)
        {
            if (ShowMainToolBarChange != null)
                ShowMainToolBarChange(sender, e);
        }

        internal void RaiseOnShowMarkupBarChange(object sender,
            _DViewGwdEvents_ShowMarkupBarChangeEvent e)
        {
            if (ShowMarkupBarChange != null)
                ShowMarkupBarChange(sender, e);
        }

        internal void RaiseOnShowStatusBarChange(object sender,
            _DViewGwdEvents_ShowStatusBarChangeEvent e)
        {
            if (ShowStatusBarChange != null)
                ShowStatusBarChange(sender, e);
        }

        internal void RaiseOnHidePathInfoChange(object sender,
            _DViewGwdEvents_HidePathInfoChangeEvent e)
        {
            if (HidePathInfoChange != null)
                HidePathInfoChange(sender, e);
        }

        internal void RaiseOnZoomEvent(object sender, 
            _DViewGwdEvents_ZoomEvent e)
        {
            if (ZoomEvent != null)
                ZoomEvent(sender, e);
        }

        /// <summary>
        /// Passes along the EventArgs it was given rather than creating a new one.
        /// </summary>
        internal void RaiseOnDblClick(object sender, 
            System.EventArgs e)
        {
            if (DblClick != null)
                DblClick(sender, e);
        }

        internal void RaiseOnShowScrollBarChange(object sender, 
            _DViewGwdEvents_ShowScrollBarChangeEvent e)
        {
            if (ShowScrollBarChange != null)
                ShowScrollBarChange(sender, e);
        }

        /// <summary>
        /// Same null-check-then-invoke pattern as the other RaiseOn methods, with the begin-load
        /// argument forwarded as is.
        /// </summary>
        internal void RaiseOnBeginLoadFile(Object sender,
            _DViewGwdEvents_BeginLoadFileEvent e)
        {
            if (BeginLoadFile != null)
                BeginLoadFile(sender, e);
        }

        internal void RaiseOnEndLoadFile(object sender,
            _DViewGwdEvents_EndLoadFileEvent e) 
        {
            if (EndLoadFile != null)
                EndLoadFile(sender, e);
        }

        #endregion
    }

    /// <summary>
    /// Argument classes like this one are plain holders: one public field per value, set once by
    /// the constructor and readable or writable by any handler.
    /// </summary>
    public class _DViewGwdEvents_SRCChangeEvent
    {
        public string sRC;

        public _DViewGwdEvents_SRCChangeEvent(string sRC)
        {
            this.sRC = sRC;
        }
    }

    public class _DViewGwdEvents_FontPathChangeEvent
    {
        public string fontPath;

        public _DViewGwdEvents_FontPathChangeEvent(string fontPath)
        {
            this.fontPath = fontPath;
        }
    }

    public class _DViewGwdEvents_BWSPathChangeEvent
    {
        public string bWSPath;

        public _DViewGwdEvents_BWSPathChangeEvent(string bWSPath)
        {
            this.bWSPath = bWSPath;
        }
    }

    /// <summary>
    /// The new toolbar state arrives as an int, not as the bool used by the ShowMainToolBar
    /// property. The same int form is used by the other show and hide change events.
    /// </summary>
    public class _DViewGwdEvents_ShowMainToolBarChangeEvent
    {
        public int showMainToolBar;

        public _DViewGwdEvents_ShowMainToolBarChangeEvent(int showMainToolBar)
        {
            this.showMainToolBar = showMainToolBar;
        }
    }

    public class _DViewGwdEvents_ShowMarkupBarChangeEvent
    {
        public int showMarkupBar;

        public _DViewGwdEvents_ShowMarkupBarChangeEvent(int showMarkupBar)
        {
            this.showMarkupBar = showMarkupBar;
        }
    }

    public class _DViewGwdEvents_ShowStatusBarChangeEvent
    {
        public int showStatusBar;

        public _DViewGwdEvents_ShowStatusBarChangeEvent(int showStatusBar)
        {
            this.showStatusBar = showStatusBar;
        }
    }

    public class _DViewGwdEvents_HidePathInfoChangeEvent
    {
        public int hidePathInfo;

        public _DViewGwdEvents_HidePathInfoChangeEvent(int hidePathInfo)
        {
            this.hidePathInfo = hidePathInfo;
        }
    }

    /// <summary>
    /// Holds the same four values, in the same order, that the Zoom method passes to the control.
    /// </summary>
    public class _DViewGwdEvents_ZoomEvent
    {
        public double pointX;

        public double pointY;

        public double pointZ;

        public double height;

        public _DViewGwdEvents_ZoomEvent(double pointX, double pointY,
            double pointZ, double height)
        {
            // Each field is set from the parameter of the same name, in declaration order.
            this.pointX = pointX;
            this.pointY = pointY;
            this.pointZ = pointZ;
            this.height = height;
        }
    }

    public class _DViewGwdEvents_ShowScrollBarChangeEvent
    {
        public int showScrollBar;

        public _DViewGwdEvents_ShowScrollBarChangeEvent(int showScrollBar)
        {
            this.showScrollBar = showScrollBar;
        }
    }

    /// <summary>
    /// Carries a single int flag for the start of a file load, set only by the constructor.
    /// </summary>
    public class _DViewGwdEvents_BeginLoadFileEvent
    {
        public int isBegin;

        public _DViewGwdEvents_BeginLoadFileEvent(int isBegin)
        {
            this.isBegin = isBegin;
        }
    }

    /// <summary>
    /// Pairs with BeginLoadFile and carries a single int flag for the end of a file load.
    /// </summary>
    public class _DViewGwdEvents_EndLoadFileEvent
    {
        public int isEnd;

        public _DViewGwdEvents_EndLoadFileEvent(int isEnd)
        {
            this.isEnd = isEnd;
        }
    }
}
