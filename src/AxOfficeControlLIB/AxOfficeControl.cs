/*
 * Hosts an office-document control inside the host class and exposes part of its dispatch
 * interface as ordinary .NET properties, methods and events. AttachInterfaces casts the host's
 * control object to _DOfficeControl and stores it in ocx. CreateSink then connects an
 * AxOfficeControlEventMulticaster to ocx for IDOfficeCtlEvents, and DetachSink disconnects it
 * through the saved cookie. The multicaster calls back into the internal Raise methods, and each
 * of them forwards to the matching public event when it has subscribers. Forwarded members go
 * through the Ocx gate, so they throw until ocx is set, while BackColor falls back to the base
 * class color instead.
 */
namespace AxOfficeControlLIB
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using AxHost = AxHostStub.AxHost;

    /// <summary>
    /// Windows Forms wrapper of the office-document control (OfficeControlLIB._DOfficeControl), the
    /// class that AxOfficeControlEventMulticaster raises its events on, with the members UIL.Browser
    /// PDMBrowser uses. The interop holds no CLSID, so the host finds the control by the name
    /// OfficeControlLIB.OfficeControl.
    /// </summary>
    [DefaultEvent("OnDocumentOpened")]
    public class AxOfficeControl : AxHost
    {
        /// <summary>
        /// Set only by AttachInterfaces. It is left unchanged when GetOcx or the cast throws, so
        /// after a first failure it is still null, every Ocx-routed member throws, and BackColor
        /// uses the base color.
        /// </summary>
        private OfficeControlLIB._DOfficeControl ocx;
        /// <summary>
        /// Created anew on each CreateSink call and replaces any earlier sink. Holding it in a
        /// field keeps the sink reachable for as long as the connection exists.
        /// </summary>
        private AxOfficeControlEventMulticaster eventMulticaster;
        /// <summary>
        /// Handle that DetachSink disconnects. It is null until a CreateSink call gets through the
        /// connection step.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Passes the ProgID to the base constructor. The control object is not obtained here, and
        /// ocx stays null until AttachInterfaces runs.
        /// </summary>
        public AxOfficeControl() : base("OfficeControlLIB.OfficeControl")
        {
        }

        /// <summary>
        /// Builds the inbound event path: the control calls the multicaster through
        /// IDOfficeCtlEvents, and the multicaster relays each call to this wrapper's Raise methods.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                eventMulticaster = new AxOfficeControlEventMulticaster(this);
                // ocx is the event source, so AttachInterfaces must already have stored it. If
                // this line throws, eventMulticaster has already been replaced but cookie keeps
                // its earlier value, the catch drops the error, and no events reach the wrapper.
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(OfficeControlLIB.IDOfficeCtlEvents));
            }
            catch (Exception)
            {
            }
        }

        protected override void DetachSink()
        {
            try
            {
                // If no cookie was ever made, this line throws a NullReferenceException. The catch
                // absorbs that and any Disconnect failure, so detaching never passes an error to
                // the caller.
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        protected override void AttachInterfaces()
        {
            try
            {
                // An object that does not implement _DOfficeControl makes the cast throw. The
                // error is swallowed, and ocx keeps whatever it held before.
                ocx = (OfficeControlLIB._DOfficeControl)GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Every forwarded property and method goes through this gate. It returns the stored
        /// interface, or it throws InvalidActiveXStateException with the member name and access
        /// kind (get, set or invoke), so the caller can see which access came before attach.
        /// </summary>
        private OfficeControlLIB._DOfficeControl Ocx(string member, AxHost.ActiveXInvokeKind kind)
        {
            if (ocx == null) throw new AxHost.InvalidActiveXStateException(member, kind);
            return ocx;
        }

        /// <summary>
        /// Hidden keeps the designer from writing this value into generated code, since the getter
        /// goes through Ocx and throws while ocx is null. The same attribute and reason apply to
        /// every forwarded property below.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string MakerCaption
        {
            // The maker and product caption/key strings are passed through as they are. The
            // wrapper keeps no copy, so a value set here is visible only through the control.
            get { return Ocx("MakerCaption", AxHost.ActiveXInvokeKind.PropertyGet).MakerCaption; }
            set { Ocx("MakerCaption", AxHost.ActiveXInvokeKind.PropertySet).MakerCaption = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string MakerKey
        {
            get { return Ocx("MakerKey", AxHost.ActiveXInvokeKind.PropertyGet).MakerKey; }
            set { Ocx("MakerKey", AxHost.ActiveXInvokeKind.PropertySet).MakerKey = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string ProductCaption
        {
            get { return Ocx("ProductCaption", AxHost.ActiveXInvokeKind.PropertyGet).ProductCaption; }
            set { Ocx("ProductCaption", AxHost.ActiveXInvokeKind.PropertySet).ProductCaption = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string ProductKey
        {
            get { return Ocx("ProductKey", AxHost.ActiveXInvokeKind.PropertyGet).ProductKey; }
            set { Ocx("ProductKey", AxHost.ActiveXInvokeKind.PropertySet).ProductKey = value; }
        }

        /// <summary>
        /// The File* flags are plain booleans handed straight to the control's property. Nothing is
        /// cached, so reading always returns the control's current value.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileNew
        {
            get { return Ocx("FileNew", AxHost.ActiveXInvokeKind.PropertyGet).FileNew; }
            set { Ocx("FileNew", AxHost.ActiveXInvokeKind.PropertySet).FileNew = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileOpen
        {
            get { return Ocx("FileOpen", AxHost.ActiveXInvokeKind.PropertyGet).FileOpen; }
            set { Ocx("FileOpen", AxHost.ActiveXInvokeKind.PropertySet).FileOpen = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileClose
        {
            get { return Ocx("FileClose", AxHost.ActiveXInvokeKind.PropertyGet).FileClose; }
            set { Ocx("FileClose", AxHost.ActiveXInvokeKind.PropertySet).FileClose = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileSave
        {
            get { return Ocx("FileSave", AxHost.ActiveXInvokeKind.PropertyGet).FileSave; }
            set { Ocx("FileSave", AxHost.ActiveXInvokeKind.PropertySet).FileSave = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileSaveAs
        {
            get { return Ocx("FileSaveAs", AxHost.ActiveXInvokeKind.PropertyGet).FileSaveAs; }
            set { Ocx("FileSaveAs", AxHost.ActiveXInvokeKind.PropertySet).FileSaveAs = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FilePrint
        {
            get { return Ocx("FilePrint", AxHost.ActiveXInvokeKind.PropertyGet).FilePrint; }
            set { Ocx("FilePrint", AxHost.ActiveXInvokeKind.PropertySet).FilePrint = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FilePrintPreview
        {
            get { return Ocx("FilePrintPreview", AxHost.ActiveXInvokeKind.PropertyGet).FilePrintPreview; }
            set { Ocx("FilePrintPreview", AxHost.ActiveXInvokeKind.PropertySet).FilePrintPreview = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FilePageSetup
        {
            get { return Ocx("FilePageSetup", AxHost.ActiveXInvokeKind.PropertyGet).FilePageSetup; }
            set { Ocx("FilePageSetup", AxHost.ActiveXInvokeKind.PropertySet).FilePageSetup = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool FileProperties
        {
            get { return Ocx("FileProperties", AxHost.ActiveXInvokeKind.PropertyGet).FileProperties; }
            set { Ocx("FileProperties", AxHost.ActiveXInvokeKind.PropertySet).FileProperties = value; }
        }

        /// <summary>
        /// IsShowToolMenu, Toolbars and Menubar follow the same pass-through pattern. Setting any
        /// of them before attach throws; the value is not remembered for later.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IsShowToolMenu
        {
            get { return Ocx("IsShowToolMenu", AxHost.ActiveXInvokeKind.PropertyGet).IsShowToolMenu; }
            set { Ocx("IsShowToolMenu", AxHost.ActiveXInvokeKind.PropertySet).IsShowToolMenu = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool Toolbars
        {
            get { return Ocx("Toolbars", AxHost.ActiveXInvokeKind.PropertyGet).Toolbars; }
            set { Ocx("Toolbars", AxHost.ActiveXInvokeKind.PropertySet).Toolbars = value; }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool Menubar
        {
            get { return Ocx("Menubar", AxHost.ActiveXInvokeKind.PropertyGet).Menubar; }
            set { Ocx("Menubar", AxHost.ActiveXInvokeKind.PropertySet).Menubar = value; }
        }

        public override Color BackColor
        {
            // Unlike the forwarded properties, this getter never throws. With no control, or when
            // PropsValid returns false, it returns the color held by the base class.
            get { return ocx != null && PropsValid() ? GetColorFromOleColor(ocx.BackColor) : base.BackColor; }
            set
            {
                // The base class is updated first and always. A color set before attach is
                // therefore still what the getter reports.
                base.BackColor = value;
                // Converts the managed Color to the control's uint form, and only when a control
                // is attached.
                if (ocx != null) ocx.BackColor = GetOleColorFromColor(value);
            }
        }

        /// <summary>
        /// readOnly and documentType are optional only on the C# side. Their null defaults are
        /// forwarded unchanged, and the control decides how to treat them.
        /// </summary>
        public virtual void OpenLocalFile(string localFile, object readOnly = null, object documentType = null)
        {
            Ocx("OpenLocalFile", AxHost.ActiveXInvokeKind.MethodInvoke).OpenLocalFile(localFile, readOnly, documentType);
        }

        /// <summary>
        /// overwrite follows the same rule: when the caller omits it, null is sent unchanged.
        /// </summary>
        public virtual void SaveToLocal(string localFile, object overwrite = null)
        {
            Ocx("SaveToLocal", AxHost.ActiveXInvokeKind.MethodInvoke).SaveToLocal(localFile, overwrite);
        }

        /// <summary>
        /// Takes a plain bool, so unlike the two file methods above it has no optional argument.
        /// Like them, it throws before attach.
        /// </summary>
        public virtual void SetReadOnly(bool isReadOnly)
        {
            Ocx("SetReadOnly", AxHost.ActiveXInvokeKind.MethodInvoke).SetReadOnly(isReadOnly);
        }

        /// <summary>
        /// Each event below is paired with an internal Raise method that the multicaster calls. The
        /// Raise method checks for subscribers first, so an event with none is dropped without
        /// error. Handlers receive whatever sender and argument object the multicaster built.
        /// </summary>
        public event IDOfficeCtlEvents_OnSecSignSetInfoEventHandler OnSecSignSetInfo;
        internal void RaiseOnOnSecSignSetInfo(object sender, IDOfficeCtlEvents_OnSecSignSetInfoEvent e) { if (OnSecSignSetInfo != null) OnSecSignSetInfo(sender, e); }

        public event IDOfficeCtlEvents_OnWordBeforeDoubleClickEventHandler OnWordBeforeDoubleClick;
        internal void RaiseOnOnWordBeforeDoubleClick(object sender, IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent e) { if (OnWordBeforeDoubleClick != null) OnWordBeforeDoubleClick(sender, e); }

        public event IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEventHandler OnCustomButtonOnMenuCmd;
        internal void RaiseOnOnCustomButtonOnMenuCmd(object sender, IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent e) { if (OnCustomButtonOnMenuCmd != null) OnCustomButtonOnMenuCmd(sender, e); }

        public event IDOfficeCtlEvents_OnScreenModeChangedEventHandler OnScreenModeChanged;
        internal void RaiseOnOnScreenModeChanged(object sender, IDOfficeCtlEvents_OnScreenModeChangedEvent e) { if (OnScreenModeChanged != null) OnScreenModeChanged(sender, e); }

        public event IDOfficeCtlEvents_OnSecSignDeletedEventHandler OnSecSignDeleted;
        internal void RaiseOnOnSecSignDeleted(object sender, IDOfficeCtlEvents_OnSecSignDeletedEvent e) { if (OnSecSignDeleted != null) OnSecSignDeleted(sender, e); }

        public event IDOfficeCtlEvents_AfterFileCommandEventHandler AfterFileCommand;
        internal void RaiseOnAfterFileCommand(object sender, IDOfficeCtlEvents_AfterFileCommandEvent e) { if (AfterFileCommand != null) AfterFileCommand(sender, e); }

        /// <summary>
        /// The control-side callback behind this event has a ref cancel flag; see
        /// IDOfficeCtlEvents.
        /// </summary>
        public event IDOfficeCtlEvents_OnFileCommandEventHandler OnFileCommand;
        internal void RaiseOnOnFileCommand(object sender, IDOfficeCtlEvents_OnFileCommandEvent e) { if (OnFileCommand != null) OnFileCommand(sender, e); }

        /// <summary>
        /// This event is named by the class's DefaultEvent attribute, so a designer uses it as the
        /// default event for this control.
        /// </summary>
        public event IDOfficeCtlEvents_OnDocumentOpenedEventHandler OnDocumentOpened;
        internal void RaiseOnOnDocumentOpened(object sender, IDOfficeCtlEvents_OnDocumentOpenedEvent e) { if (OnDocumentOpened != null) OnDocumentOpened(sender, e); }

        /// <summary>
        /// The control's callback here takes no arguments, so the event is exposed as a plain
        /// EventHandler and handlers get EventArgs rather than a typed argument object. The same
        /// holds for AfterPreviewClosed, AfterCheckSign and the three slide-show events.
        /// </summary>
        public event EventHandler OnDocumentClosed;
        internal void RaiseOnOnDocumentClosed(object sender, EventArgs e) { if (OnDocumentClosed != null) OnDocumentClosed(sender, e); }

        public event EventHandler AfterPreviewClosed;
        internal void RaiseOnAfterPreviewClosed(object sender, EventArgs e) { if (AfterPreviewClosed != null) AfterPreviewClosed(sender, e); }

        public event IDOfficeCtlEvents_OnStatusChangeEventHandler OnStatusChange;
        internal void RaiseOnOnStatusChange(object sender, IDOfficeCtlEvents_OnStatusChangeEvent e) { if (OnStatusChange != null) OnStatusChange(sender, e); }

        public event IDOfficeCtlEvents_OnWebGetFinishedEventHandler OnWebGetFinished;
        internal void RaiseOnOnWebGetFinished(object sender, IDOfficeCtlEvents_OnWebGetFinishedEvent e) { if (OnWebGetFinished != null) OnWebGetFinished(sender, e); }

        public event IDOfficeCtlEvents_OnWebExecuteFinishedEventHandler OnWebExecuteFinished;
        internal void RaiseOnOnWebExecuteFinished(object sender, IDOfficeCtlEvents_OnWebExecuteFinishedEvent e) { if (OnWebExecuteFinished != null) OnWebExecuteFinished(sender, e); }

        public event IDOfficeCtlEvents_OnCustomMenuCmdEventHandler OnCustomMenuCmd;
        internal void RaiseOnOnCustomMenuCmd(object sender, IDOfficeCtlEvents_OnCustomMenuCmdEvent e) { if (OnCustomMenuCmd != null) OnCustomMenuCmd(sender, e); }

        public event IDOfficeCtlEvents_OnCustomFileMenuCmdEventHandler OnCustomFileMenuCmd;
        internal void RaiseOnOnCustomFileMenuCmd(object sender, IDOfficeCtlEvents_OnCustomFileMenuCmdEvent e) { if (OnCustomFileMenuCmd != null) OnCustomFileMenuCmd(sender, e); }

        public event IDOfficeCtlEvents_AfterHandSignOrDrawEventHandler AfterHandSignOrDraw;
        internal void RaiseOnAfterHandSignOrDraw(object sender, IDOfficeCtlEvents_AfterHandSignOrDrawEvent e) { if (AfterHandSignOrDraw != null) AfterHandSignOrDraw(sender, e); }

        /// <summary>
        /// Another argument-free callback, exposed as a plain EventHandler like OnDocumentClosed.
        /// </summary>
        public event EventHandler AfterCheckSign;
        internal void RaiseOnAfterCheckSign(object sender, EventArgs e) { if (AfterCheckSign != null) AfterCheckSign(sender, e); }

        public event IDOfficeCtlEvents_OnSignSelectEventHandler OnSignSelect;
        internal void RaiseOnOnSignSelect(object sender, IDOfficeCtlEvents_OnSignSelectEvent e) { if (OnSignSelect != null) OnSignSelect(sender, e); }

        public event IDOfficeCtlEvents_OnSheetSelectionChangeEventHandler OnSheetSelectionChange;
        internal void RaiseOnOnSheetSelectionChange(object sender, IDOfficeCtlEvents_OnSheetSelectionChangeEvent e) { if (OnSheetSelectionChange != null) OnSheetSelectionChange(sender, e); }

        public event IDOfficeCtlEvents_OnSheetBeforeDoubleClickEventHandler OnSheetBeforeDoubleClick;
        internal void RaiseOnOnSheetBeforeDoubleClick(object sender, IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent e) { if (OnSheetBeforeDoubleClick != null) OnSheetBeforeDoubleClick(sender, e); }

        public event IDOfficeCtlEvents_OnSheetBeforeRightClickEventHandler OnSheetBeforeRightClick;
        internal void RaiseOnOnSheetBeforeRightClick(object sender, IDOfficeCtlEvents_OnSheetBeforeRightClickEvent e) { if (OnSheetBeforeRightClick != null) OnSheetBeforeRightClick(sender, e); }

        public event IDOfficeCtlEvents_OnWordWPSSelChangeEventHandler OnWordWPSSelChange;
        internal void RaiseOnOnWordWPSSelChange(object sender, IDOfficeCtlEvents_OnWordWPSSelChangeEvent e) { if (OnWordWPSSelChange != null) OnWordWPSSelChange(sender, e); }

        public event IDOfficeCtlEvents_OnSheetChangeEventHandler OnSheetChange;
        internal void RaiseOnOnSheetChange(object sender, IDOfficeCtlEvents_OnSheetChangeEvent e) { if (OnSheetChange != null) OnSheetChange(sender, e); }

        /// <summary>
        /// This is the variant of OnCustomMenuCmd whose callback also carries submenu positions; it
        /// has its own event and handler type.
        /// </summary>
        public event IDOfficeCtlEvents_OnCustomMenuCmd2EventHandler OnCustomMenuCmd2;
        internal void RaiseOnOnCustomMenuCmd2(object sender, IDOfficeCtlEvents_OnCustomMenuCmd2Event e) { if (OnCustomMenuCmd2 != null) OnCustomMenuCmd2(sender, e); }

        public event IDOfficeCtlEvents_AfterOpenFromURLEventHandler AfterOpenFromURL;
        internal void RaiseOnAfterOpenFromURL(object sender, IDOfficeCtlEvents_AfterOpenFromURLEvent e) { if (AfterOpenFromURL != null) AfterOpenFromURL(sender, e); }

        public event IDOfficeCtlEvents_BeforeOriginalMenuCommandEventHandler BeforeOriginalMenuCommand;
        internal void RaiseOnBeforeOriginalMenuCommand(object sender, IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent e) { if (BeforeOriginalMenuCommand != null) BeforeOriginalMenuCommand(sender, e); }

        public event IDOfficeCtlEvents_BeforeAddSignEventHandler BeforeAddSign;
        internal void RaiseOnBeforeAddSign(object sender, IDOfficeCtlEvents_BeforeAddSignEvent e) { if (BeforeAddSign != null) BeforeAddSign(sender, e); }

        public event IDOfficeCtlEvents_OnDocActivatedEventHandler OnDocActivated;
        internal void RaiseOnOnDocActivated(object sender, IDOfficeCtlEvents_OnDocActivatedEvent e) { if (OnDocActivated != null) OnDocActivated(sender, e); }

        public event IDOfficeCtlEvents_OnPrintPrnFromURLEventEventHandler OnPrintPrnFromURLEvent;
        internal void RaiseOnOnPrintPrnFromURLEvent(object sender, IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent e) { if (OnPrintPrnFromURLEvent != null) OnPrintPrnFromURLEvent(sender, e); }

        public event IDOfficeCtlEvents_OnWordBeforeRightClickEventHandler OnWordBeforeRightClick;
        internal void RaiseOnOnWordBeforeRightClick(object sender, IDOfficeCtlEvents_OnWordBeforeRightClickEvent e) { if (OnWordBeforeRightClick != null) OnWordBeforeRightClick(sender, e); }

        public event IDOfficeCtlEvents_OnPPTBeforeRightClickEventHandler OnPPTBeforeRightClick;
        internal void RaiseOnOnPPTBeforeRightClick(object sender, IDOfficeCtlEvents_OnPPTBeforeRightClickEvent e) { if (OnPPTBeforeRightClick != null) OnPPTBeforeRightClick(sender, e); }

        public event IDOfficeCtlEvents_BeforeDocUploadedEventHandler BeforeDocUploaded;
        internal void RaiseOnBeforeDocUploaded(object sender, IDOfficeCtlEvents_BeforeDocUploadedEvent e) { if (BeforeDocUploaded != null) BeforeDocUploaded(sender, e); }

        public event IDOfficeCtlEvents_OnBeforeDoSecSignEventHandler OnBeforeDoSecSign;
        internal void RaiseOnOnBeforeDoSecSign(object sender, IDOfficeCtlEvents_OnBeforeDoSecSignEvent e) { if (OnBeforeDoSecSign != null) OnBeforeDoSecSign(sender, e); }

        public event IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEventHandler OnBeforeDoSecSignFromEkey;
        internal void RaiseOnOnBeforeDoSecSignFromEkey(object sender, IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent e) { if (OnBeforeDoSecSignFromEkey != null) OnBeforeDoSecSignFromEkey(sender, e); }

        public event IDOfficeCtlEvents_AfterPublishAsPDFToURLEventHandler AfterPublishAsPDFToURL;
        internal void RaiseOnAfterPublishAsPDFToURL(object sender, IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent e) { if (AfterPublishAsPDFToURL != null) AfterPublishAsPDFToURL(sender, e); }

        /// <summary>
        /// The slide-show events map one to one onto the parameterless OnPPTSlideShow callbacks of
        /// the event interface.
        /// </summary>
        public event EventHandler OnPPTSlideShowBegin;
        internal void RaiseOnOnPPTSlideShowBegin(object sender, EventArgs e) { if (OnPPTSlideShowBegin != null) OnPPTSlideShowBegin(sender, e); }

        public event EventHandler OnPPTSlideShowEnd;
        internal void RaiseOnOnPPTSlideShowEnd(object sender, EventArgs e) { if (OnPPTSlideShowEnd != null) OnPPTSlideShowEnd(sender, e); }

        /// <summary>
        /// To relay a new callback, add an event and a Raise method here in the same pattern, plus
        /// a call to that Raise method from the multicaster.
        /// </summary>
        public event EventHandler OnPPTSlideShowNextSlide;
        internal void RaiseOnOnPPTSlideShowNextSlide(object sender, EventArgs e) { if (OnPPTSlideShowNextSlide != null) OnPPTSlideShowNextSlide(sender, e); }
    }
}
