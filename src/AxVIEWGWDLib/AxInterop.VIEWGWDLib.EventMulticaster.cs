/*
 * Forwards events from the COM view control to its managed wrapper. Each callback in the event
 * interface packs its arguments into an event-arguments object and hands it to the matching
 * RaiseOn method on the stored AxViewGwd, with that wrapper as the sender. The only state is the
 * parent reference given at construction, which every callback shares. Nothing is queued, filtered
 * or converted here, so handlers see each value exactly as the control sent it.
 */
namespace AxVIEWGWDLib
{
    
    
    /// <summary>
    /// With ClassInterfaceType.None, COM gets no generated class interface and sees only the
    /// implemented _DViewGwdEvents interface, so the control's callbacks reach these methods
    /// through that interface alone.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxViewGwdEventMulticaster : VIEWGWDLib._DViewGwdEvents
    {
        
        /// <summary>
        /// The wrapper that receives every forwarded event. It is also passed as the sender, so
        /// handlers see the managed control rather than this multicaster.
        /// </summary>
        private AxViewGwd parent;
        
        /// <summary>
        ///initializes a new instance of the AxViewGwdEventMulticaster class.
        /// </summary>
        public AxViewGwdEventMulticaster(AxViewGwd parent)
        {
            // No null check is made here, yet every callback dereferences parent, so the
            // constructor must be given a live wrapper.
            this.parent = parent;
        }
     
        /// <summary>
        ///当发生 SRC 属性值改变的时候触发,给出当前的 SRC 
        /// </summary>
        public virtual void SRCChange(string sRC)
        {
            // A new arguments object is built for each call and carries the string exactly as the
            // control supplied it.
            _DViewGwdEvents_SRCChangeEvent e = new _DViewGwdEvents_SRCChangeEvent(sRC);
            this.parent.RaiseOnSRCChange(this.parent, e);
        }
        
        /// <summary>
        ///当发生 FontPath 属性值改变的时候触发,给出当前的 FontPath
        /// </summary>
        public virtual void FontPathChange(string fontPath)
        {
            _DViewGwdEvents_FontPathChangeEvent e = new _DViewGwdEvents_FontPathChangeEvent(fontPath);
            this.parent.RaiseOnFontPathChange(this.parent, e);
        }
        
        /// <summary>
        ///当发生 BWSPath 属性值改变的时候触发,给出当前的 BWSPath
        /// </summary>
        public virtual void BWSPathChange(string bWSPath)
        {
            _DViewGwdEvents_BWSPathChangeEvent e = new _DViewGwdEvents_BWSPathChangeEvent(bWSPath);
            this.parent.RaiseOnBWSPathChange(this.parent, e);
        }
        
        /// <summary>
        ///当发生 ShowMainToolBar 属性值改变的时候触发,给出当前的 ShowMainToolBar
        /// </summary>
        public virtual void ShowMainToolBarChange(int showMainToolBar)
        {
            // The toolbar flag arrives as an int, not a bool, and is forwarded unchanged; no
            // mapping to true or false happens here.
            _DViewGwdEvents_ShowMainToolBarChangeEvent e = new _DViewGwdEvents_ShowMainToolBarChangeEvent(showMainToolBar);
            this.parent.RaiseOnShowMainToolBarChange(this.parent, e);
        }
        
        /// <summary>
        ///当发生 ShowMarkupBar 属性值改变的时候触发,给出当前的 ShowMarkupBar
        /// </summary>
        public virtual void ShowMarkupBarChange(int showMarkupBar)
        {
            _DViewGwdEvents_ShowMarkupBarChangeEvent e = new _DViewGwdEvents_ShowMarkupBarChangeEvent(showMarkupBar);
            this.parent.RaiseOnShowMarkupBarChange(this.parent, e);
        }
        
        /// <summary>
        ///当发生 ShowStatusBar 属性值改变的时候触发,给出当前的 ShowStatusBar
        /// </summary>
        public virtual void ShowStatusBarChange(int showStatusBar)
        {
            _DViewGwdEvents_ShowStatusBarChangeEvent e = new _DViewGwdEvents_ShowStatusBarChangeEvent(showStatusBar);
            this.parent.RaiseOnShowStatusBarChange(this.parent, e);
        }
     
        /// <summary>
        ///当发生 HidePathInfo 属性值改变的时候触发,给出当前的 HidePathInfo
        /// </summary>
        public virtual void HidePathInfoChange(int hidePathInfo)
        {
            _DViewGwdEvents_HidePathInfoChangeEvent e = new _DViewGwdEvents_HidePathInfoChangeEvent(hidePathInfo);
            this.parent.RaiseOnHidePathInfoChange(this.parent, e);
        }
        
        /// <summary>
        ///当前缩放结束以后触发 Zoom 事件，给出高度和中心点坐标.
        /// </summary>
        /// <param name="pointX">x 坐标值</param>
        /// <param name="pointY">y 坐标值</param>
        /// <param name="pointZ">z 坐标值</param>
        /// <param name="height">高度</param>
        public virtual void Zoom(double pointX, double pointY, double pointZ, double height)
        {
            // The arguments go in the order x, y, z and then height, and must match the order of
            // the event-arguments constructor.
            _DViewGwdEvents_ZoomEvent e = new _DViewGwdEvents_ZoomEvent(pointX, pointY, pointZ, height);
            this.parent.RaiseOnZoomEvent(this.parent, e);
        }
        
        /// <summary>
        ///当该控件双击以后触发
        /// </summary>
        public virtual void DblClick()
        {
            // A double-click carries no data, so a plain EventArgs is used instead of a dedicated
            // arguments type.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnDblClick(this.parent, e);
        }
        
        /// <summary>
        ///当发生 ShowScrollBar 属性值改变的时候触发,给出当前的 ShowScrollBar
        /// </summary>
        public virtual void ShowScrollBarChange(int showScrollBar)
        {
            _DViewGwdEvents_ShowScrollBarChangeEvent e = new _DViewGwdEvents_ShowScrollBarChangeEvent(showScrollBar);
            this.parent.RaiseOnShowScrollBarChange(this.parent, e);
        }
        
        /// <summary>
        ///当开始加载文件时触发
        /// </summary>
        public virtual void BeginLoadFile(int isBegin)
        {
            // isBegin is forwarded as a raw int and never inspected, so the event fires whether
            // the value is zero or not.
            _DViewGwdEvents_BeginLoadFileEvent e = new _DViewGwdEvents_BeginLoadFileEvent(isBegin);
            this.parent.RaiseOnBeginLoadFile(this.parent, e);
        }
     
        /// <summary>
        ///当加载文件结束时触发
        /// </summary>
        public virtual void EndLoadFile(int isEnd)
        {
            // The same holds for isEnd: the raw int reaches handlers untouched, and they must
            // interpret its value themselves.
            _DViewGwdEvents_EndLoadFileEvent e = new _DViewGwdEvents_EndLoadFileEvent(isEnd);
            this.parent.RaiseOnEndLoadFile(this.parent, e);
        }
    }
}
