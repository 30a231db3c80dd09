/*
 * Turns callbacks from the COM event interface IDOfficeCtlEvents into .NET events on the
 * AxOfficeControl that owns them. AxOfficeControlEventMulticaster implements that interface. Each
 * callback packs its arguments into the matching IDOfficeCtlEvents_*Event object, or into a fresh
 * EventArgs when the callback has no arguments. It then passes that object to a RaiseOn... method
 * on the parent control, with the parent as sender. For callbacks with a ref bool isCancel, the
 * flag is copied into the event object before raising and copied back afterwards, so a handler's
 * choice reaches the control. The delegate types at the end give each argument class a (sender,
 * event object) handler signature. Apart from the parent reference, the multicaster keeps no
 * state.
 */
namespace AxOfficeControlLIB
{
    using System;
    using System.Windows.Forms;
    using System.Runtime.InteropServices;
    
    /// <summary>
    /// Holds the arguments of OnSecSignSetInfo. Like every argument class here, it has public,
    /// writable fields and a constructor that copies its parameters without checks, so null strings
    /// or objects pass through exactly as the control sent them.
    /// </summary>
    public class IDOfficeCtlEvents_OnSecSignSetInfoEvent {        
        public string username;
        public int signType;
        /// <summary>
        /// Untyped object handed over from the callback; handlers must cast it to whatever runtime
        /// type they expect.
        /// </summary>
        public object secSignObject;
        public IDOfficeCtlEvents_OnSecSignSetInfoEvent(string username, int signType, object secSignObject) {
            this.username = username;
            this.signType = signType;
            this.secSignObject = secSignObject;
        }
    }
    
    /// <summary>
    /// Arguments for OnWordBeforeDoubleClick. isCancel starts with the value the control passed in,
    /// and the multicaster reads it back after raising.
    /// </summary>
    public class IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent {        
        public object selection;
        /// <summary>
        /// The only field here that OnWordBeforeDoubleClick copies back to the caller; changes to
        /// the selection field itself go nowhere.
        /// </summary>
        public bool isCancel;
        public IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent(object selection, bool isCancel) {
            this.selection = selection;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Arguments for OnCustomButtonOnMenuCmd, forwarded unchanged. Nothing in this code relates
    /// btnPos to btnID, so handlers should match on whichever one they rely on.
    /// </summary>
    public class IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent {        
        public int btnPos;
        public string btnCaption;
        public int btnID;
        public IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent(int btnPos, string btnCaption, int btnID) {
            this.btnPos = btnPos;
            this.btnCaption = btnCaption;
            this.btnID = btnID;
        }
    }
    
    /// <summary>
    /// Single flag from OnScreenModeChanged. The callback is one-way, so writing to the field has
    /// no effect on the control.
    /// </summary>
    public class IDOfficeCtlEvents_OnScreenModeChangedEvent {        
        public bool isFullScreenMode;
        public IDOfficeCtlEvents_OnScreenModeChangedEvent(bool isFullScreenMode) {
            this.isFullScreenMode = isFullScreenMode;
        }
    }
    
    /// <summary>
    /// Arguments for OnSecSignDeleted. Five strings and one object are copied in order, so swapping
    /// two string parameters at a call site would silently mislabel fields.
    /// </summary>
    public class IDOfficeCtlEvents_OnSecSignDeletedEvent {        
        public string username;
        public string signName;
        public string signUser;
        public string signSN;
        public string ekeySN;
        /// <summary>
        /// Comes from a parameter marked [Optional], so the control may omit it; handlers should
        /// not assume it holds a meaningful value.
        /// </summary>
        public object userData;
        public IDOfficeCtlEvents_OnSecSignDeletedEvent(string username, string signName, string signUser, string signSN, string ekeySN, object userData) {
            this.username = username;
            this.signName = signName;
            this.signUser = signUser;
            this.signSN = signSN;
            this.ekeySN = ekeySN;
            this.userData = userData;
        }
    }
    
    /// <summary>
    /// Wraps the ntkoFileCommandType reported by AfterFileCommand. Unlike OnFileCommandEvent it has
    /// no cancel flag, and AfterFileCommand writes nothing back.
    /// </summary>
    public class IDOfficeCtlEvents_AfterFileCommandEvent {        
        public OfficeControlLIB.ntkoFileCommandType item;
        public IDOfficeCtlEvents_AfterFileCommandEvent(OfficeControlLIB.ntkoFileCommandType item) {
            this.item = item;
        }
    }
    
    /// <summary>
    /// Counterpart of AfterFileCommandEvent for OnFileCommand. The isCancel field is copied back to
    /// the control's ref parameter after handlers run.
    /// </summary>
    public class IDOfficeCtlEvents_OnFileCommandEvent {        
        public OfficeControlLIB.ntkoFileCommandType item;
        public bool isCancel;
        public IDOfficeCtlEvents_OnFileCommandEvent(OfficeControlLIB.ntkoFileCommandType item, bool isCancel) {
            this.item = item;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Carries the file string and an untyped document reference from OnDocumentOpened without
    /// inspecting either.
    /// </summary>
    public class IDOfficeCtlEvents_OnDocumentOpenedEvent {        
        public string file;
        public object document;
        public IDOfficeCtlEvents_OnDocumentOpenedEvent(string file, object document) {
            this.file = file;
            this.document = document;
        }
    }
    
    /// <summary>
    /// statusCode is declared object here and in AfterOpenFromURLEvent, but int in
    /// OnPrintPrnFromURLEventEvent. Handlers therefore need to check its runtime type before
    /// converting it.
    /// </summary>
    public class IDOfficeCtlEvents_OnStatusChangeEvent {        
        public string statusText;
        public object statusCode;
        public IDOfficeCtlEvents_OnStatusChangeEvent(string statusText, object statusCode) {
            this.statusText = statusText;
            this.statusCode = statusCode;
        }
    }
    
    /// <summary>
    /// retData is the string passed to OnWebGetFinished; it may be null or empty, and no parsing
    /// happens here.
    /// </summary>
    public class IDOfficeCtlEvents_OnWebGetFinishedEvent {        
        public string retData;
        public IDOfficeCtlEvents_OnWebGetFinishedEvent(string retData) {
            this.retData = retData;
        }
    }
    
    /// <summary>
    /// Same single-string shape as OnWebGetFinishedEvent. It is kept as a separate class so each
    /// callback gets its own handler delegate type.
    /// </summary>
    public class IDOfficeCtlEvents_OnWebExecuteFinishedEvent {        
        public string retData;
        public IDOfficeCtlEvents_OnWebExecuteFinishedEvent(string retData) {
            this.retData = retData;
        }
    }
    
    /// <summary>
    /// Arguments for OnCustomMenuCmd. Its fields are identical to OnCustomFileMenuCmdEvent, but the
    /// two are distinct types so a handler of one cannot be attached to the other.
    /// </summary>
    public class IDOfficeCtlEvents_OnCustomMenuCmdEvent {        
        public int menuIndex;
        public string menuCaption;
        public int myMenuID;
        public IDOfficeCtlEvents_OnCustomMenuCmdEvent(int menuIndex, string menuCaption, int myMenuID) {
            this.menuIndex = menuIndex;
            this.menuCaption = menuCaption;
            this.myMenuID = myMenuID;
        }
    }
    
    /// <summary>
    /// Arguments for OnCustomFileMenuCmd, copied field for field in the same order as
    /// OnCustomMenuCmdEvent.
    /// </summary>
    public class IDOfficeCtlEvents_OnCustomFileMenuCmdEvent {        
        public int menuIndex;
        public string menuCaption;
        public int myMenuID;
        public IDOfficeCtlEvents_OnCustomFileMenuCmdEvent(int menuIndex, string menuCaption, int myMenuID) {
            this.menuIndex = menuIndex;
            this.menuCaption = menuCaption;
            this.myMenuID = myMenuID;
        }
    }
    
    /// <summary>
    /// Arguments for AfterHandSignOrDraw. Here isCanceled is a by-value input reported by the
    /// control. A handler that changes it affects only this object, because AfterHandSignOrDraw has
    /// no ref parameter to copy back into.
    /// </summary>
    public class IDOfficeCtlEvents_AfterHandSignOrDrawEvent {        
        /// <summary>
        /// An int forwarded as is; no range is checked, and this code gives its values no meaning.
        /// </summary>
        public int drawOrSign;
        public bool isCanceled;
        public IDOfficeCtlEvents_AfterHandSignOrDrawEvent(int drawOrSign, bool isCanceled) {
            this.drawOrSign = drawOrSign;
            this.isCanceled = isCanceled;
        }
    }
    
    /// <summary>
    /// Arguments for OnSignSelect: a validity flag and an info string. The string is not parsed or
    /// checked against the flag.
    /// </summary>
    public class IDOfficeCtlEvents_OnSignSelectEvent {        
        public bool isValidSign;
        public string signInfo;
        public IDOfficeCtlEvents_OnSignSelectEvent(bool isValidSign, string signInfo) {
            this.isValidSign = isValidSign;
            this.signInfo = signInfo;
        }
    }
    
    /// <summary>
    /// Arguments for OnSheetSelectionChange: sheet name plus row and column ints, forwarded without
    /// bounds checks.
    /// </summary>
    public class IDOfficeCtlEvents_OnSheetSelectionChangeEvent {        
        public string sheetName;
        public int row;
        public int col;
        public IDOfficeCtlEvents_OnSheetSelectionChangeEvent(string sheetName, int row, int col) {
            this.sheetName = sheetName;
            this.row = row;
            this.col = col;
        }
    }
    
    /// <summary>
    /// Arguments for OnSheetBeforeDoubleClick. This is the sheet cell data of
    /// OnSheetSelectionChangeEvent plus an isCancel flag that is copied back to the control.
    /// </summary>
    public class IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent {        
        public string sheetName;
        public int row;
        public int col;
        public bool isCancel;
        public IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent(string sheetName, int row, int col, bool isCancel) {
            this.sheetName = sheetName;
            this.row = row;
            this.col = col;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Same fields as OnSheetBeforeDoubleClickEvent. OnSheetBeforeRightClick likewise returns
    /// isCancel to the control after raising.
    /// </summary>
    public class IDOfficeCtlEvents_OnSheetBeforeRightClickEvent {        
        public string sheetName;
        public int row;
        public int col;
        public bool isCancel;
        public IDOfficeCtlEvents_OnSheetBeforeRightClickEvent(string sheetName, int row, int col, bool isCancel) {
            this.sheetName = sheetName;
            this.row = row;
            this.col = col;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// One untyped selection object from OnWordWPSSelChange. Nothing is read back.
    /// </summary>
    public class IDOfficeCtlEvents_OnWordWPSSelChangeEvent {        
        public object selection;
        public IDOfficeCtlEvents_OnWordWPSSelChangeEvent(object selection) {
            this.selection = selection;
        }
    }
    
    /// <summary>
    /// Arguments for OnSheetChange, with the same sheetName, row and col fields as the
    /// selection-change event but no cancel flag.
    /// </summary>
    public class IDOfficeCtlEvents_OnSheetChangeEvent {        
        public string sheetName;
        public int row;
        public int col;
        public IDOfficeCtlEvents_OnSheetChangeEvent(string sheetName, int row, int col) {
            this.sheetName = sheetName;
            this.row = row;
            this.col = col;
        }
    }
    
    /// <summary>
    /// Arguments for OnCustomMenuCmd2. It carries three nested position levels plus caption and ID,
    /// where OnCustomMenuCmdEvent carries only one index.
    /// </summary>
    public class IDOfficeCtlEvents_OnCustomMenuCmd2Event {        
        public int menuPos;
        public int submenuPos;
        public int subsubmenuPos;
        public string menuCaption;
        public int myMenuID;
        public IDOfficeCtlEvents_OnCustomMenuCmd2Event(int menuPos, int submenuPos, int subsubmenuPos, string menuCaption, int myMenuID) {
            this.menuPos = menuPos;
            this.submenuPos = submenuPos;
            this.subsubmenuPos = subsubmenuPos;
            this.menuCaption = menuCaption;
            this.myMenuID = myMenuID;
        }
    }
    
    /// <summary>
    /// Arguments for AfterOpenFromURL. statusCode comes from an [Optional] parameter, so it may be
    /// absent when the control omits it.
    /// </summary>
    public class IDOfficeCtlEvents_AfterOpenFromURLEvent {        
        public object document;
        public object statusCode;
        public IDOfficeCtlEvents_AfterOpenFromURLEvent(object document, object statusCode) {
            this.document = document;
            this.statusCode = statusCode;
        }
    }
    
    /// <summary>
    /// Arguments for BeforeOriginalMenuCommand. menuTitle is informational, and isCancel is copied
    /// back to the control after handlers run.
    /// </summary>
    public class IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent {        
        public string menuTitle;
        public bool isCancel;
        public IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent(string menuTitle, bool isCancel) {
            this.menuTitle = menuTitle;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Arguments for BeforeAddSign. Only isCancel flows back; edits to signName or signUser stay
    /// local to this object.
    /// </summary>
    public class IDOfficeCtlEvents_BeforeAddSignEvent {        
        public string signName;
        public string signUser;
        public bool isCancel;
        public IDOfficeCtlEvents_BeforeAddSignEvent(string signName, string signUser, bool isCancel) {
            this.signName = signName;
            this.signUser = signUser;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Single flag from OnDocActivated, forwarded one-way.
    /// </summary>
    public class IDOfficeCtlEvents_OnDocActivatedEvent {        
        public bool isActivated;
        public IDOfficeCtlEvents_OnDocActivatedEvent(bool isActivated) {
            this.isActivated = isActivated;
        }
    }
    
    /// <summary>
    /// Arguments for the callback OnPrintPrnFromURLEvent. The doubled "Event" in the class name
    /// comes from appending Event to a callback name that already ends in Event. Here statusCode is
    /// a plain int.
    /// </summary>
    public class IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent {        
        public int statusCode;
        /// <summary>
        /// The field name keeps the parameter's casing as uRL.
        /// </summary>
        public string uRL;
        public string docName;
        public string moreInfo;
        public IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent(int statusCode, string uRL, string docName, string moreInfo) {
            this.statusCode = statusCode;
            this.uRL = uRL;
            this.docName = docName;
            this.moreInfo = moreInfo;
        }
    }
    
    /// <summary>
    /// Arguments for OnWordBeforeRightClick, with the same shape as OnWordBeforeDoubleClickEvent.
    /// isCancel is returned to the control.
    /// </summary>
    public class IDOfficeCtlEvents_OnWordBeforeRightClickEvent {        
        public object selection;
        public bool isCancel;
        public IDOfficeCtlEvents_OnWordBeforeRightClickEvent(object selection, bool isCancel) {
            this.selection = selection;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Same shape as the Word right-click arguments, raised from OnPPTBeforeRightClick, and
    /// isCancel is returned the same way.
    /// </summary>
    public class IDOfficeCtlEvents_OnPPTBeforeRightClickEvent {        
        public object selection;
        public bool isCancel;
        public IDOfficeCtlEvents_OnPPTBeforeRightClickEvent(object selection, bool isCancel) {
            this.selection = selection;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Arguments for BeforeDocUploaded. It holds one untyped object and has no cancel flag, so
    /// handlers cannot stop anything through this class.
    /// </summary>
    public class IDOfficeCtlEvents_BeforeDocUploadedEvent {        
        public object controlFileData;
        public IDOfficeCtlEvents_BeforeDocUploadedEvent(object controlFileData) {
            this.controlFileData = controlFileData;
        }
    }
    
    /// <summary>
    /// Arguments for OnBeforeDoSecSign. Four strings are copied positionally, and isCancel is
    /// copied back to the control after raising.
    /// </summary>
    public class IDOfficeCtlEvents_OnBeforeDoSecSignEvent {        
        public string username;
        public string signName;
        public string signUser;
        public string signSN;
        public bool isCancel;
        public IDOfficeCtlEvents_OnBeforeDoSecSignEvent(string username, string signName, string signUser, string signSN, bool isCancel) {
            this.username = username;
            this.signName = signName;
            this.signUser = signUser;
            this.signSN = signSN;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Same as OnBeforeDoSecSignEvent plus ekeySN. OnBeforeDoSecSignFromEkey returns isCancel in
    /// the same way.
    /// </summary>
    public class IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent {        
        public string username;
        public string signName;
        public string signUser;
        public string signSN;
        public string ekeySN;
        public bool isCancel;
        public IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent(string username, string signName, string signUser, string signSN, string ekeySN, bool isCancel) {
            this.username = username;
            this.signName = signName;
            this.signUser = signUser;
            this.signSN = signSN;
            this.ekeySN = ekeySN;
            this.isCancel = isCancel;
        }
    }
    
    /// <summary>
    /// Arguments for AfterPublishAsPDFToURL. errorCode is an untyped object, so its runtime type
    /// must be checked before it is used as a number.
    /// </summary>
    public class IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent {        
        public string retData;
        public object errorCode;
        public IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent(string retData, object errorCode) {
            this.retData = retData;
            this.errorCode = errorCode;
        }
    }

    /// <summary>
    /// ClassInterfaceType.None stops COM interop from generating a class interface, so COM callers
    /// reach this object only through the IDOfficeCtlEvents interface it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxOfficeControlEventMulticaster :  OfficeControlLIB.IDOfficeCtlEvents {
        /// <summary>
        /// Target of every callback and also the sender passed with each event. It is set once in
        /// the constructor; if it is null, the first callback throws NullReferenceException.
        /// </summary>
        private AxOfficeControl parent;
    
        /// <summary>
        /// Stores the control whose RaiseOn... methods every callback forwards to. Nothing here
        /// attaches this object to the COM event source.
        /// </summary>
        public AxOfficeControlEventMulticaster(AxOfficeControl parent) {
            this.parent = parent;
        }
    
        /// <summary>
        /// Every callback follows the same steps: build a fresh argument object, then call the
        /// parent's RaiseOn... method with the parent as sender. The methods are virtual, so a
        /// subclass can intercept a single callback.
        /// </summary>
        public virtual void OnSecSignSetInfo(string username, int signType, object secSignObject) {
            IDOfficeCtlEvents_OnSecSignSetInfoEvent e = new IDOfficeCtlEvents_OnSecSignSetInfoEvent(username, signType, secSignObject);
            parent.RaiseOnOnSecSignSetInfo(parent, e);
        }
    
        /// <summary>
        /// Copy-in, raise, copy-out pattern. Suppose the control passes false, and a handler sets
        /// e.isCancel to true. The next assignment then stores true in the ref parameter, so the
        /// control receives true. If no handler touches e.isCancel, the incoming value is returned
        /// unchanged.
        /// </summary>
        public virtual void OnWordBeforeDoubleClick(object selection, ref bool isCancel) {
            IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent e = new IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent(selection, isCancel);
            parent.RaiseOnOnWordBeforeDoubleClick(parent, e);
            // Must come after the raise call. Reading it earlier would return the original value
            // and ignore every handler. Because all handlers share this one e, the last write
            // wins.
            isCancel = e.isCancel;
        }
    
        public virtual void OnCustomButtonOnMenuCmd(int btnPos, string btnCaption, int btnID) {
            IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent e = new IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent(btnPos, btnCaption, btnID);
            parent.RaiseOnOnCustomButtonOnMenuCmd(parent, e);
        }
    
        /// <summary>
        /// One-way callback: nothing is returned to the control.
        /// </summary>
        public virtual void OnScreenModeChanged(bool isFullScreenMode) {
            IDOfficeCtlEvents_OnScreenModeChangedEvent e = new IDOfficeCtlEvents_OnScreenModeChangedEvent(isFullScreenMode);
            parent.RaiseOnOnScreenModeChanged(parent, e);
        }
    
        /// <summary>
        /// userData is marked [Optional] to match the COM signature, so the control may omit it; it
        /// is forwarded exactly as received.
        /// </summary>
        public virtual void OnSecSignDeleted(string username, string signName, string signUser, string signSN, string ekeySN, [Optional] object userData) {
            IDOfficeCtlEvents_OnSecSignDeletedEvent e = new IDOfficeCtlEvents_OnSecSignDeletedEvent(username, signName, signUser, signSN, ekeySN, userData);
            parent.RaiseOnOnSecSignDeleted(parent, e);
        }
    
        public virtual void AfterFileCommand(OfficeControlLIB.ntkoFileCommandType item) {
            IDOfficeCtlEvents_AfterFileCommandEvent e = new IDOfficeCtlEvents_AfterFileCommandEvent(item);
            parent.RaiseOnAfterFileCommand(parent, e);
        }
    
        /// <summary>
        /// Same copy-in, copy-out handling as OnWordBeforeDoubleClick, applied to the file-command
        /// flag.
        /// </summary>
        public virtual void OnFileCommand(OfficeControlLIB.ntkoFileCommandType item, ref bool isCancel) {
            IDOfficeCtlEvents_OnFileCommandEvent e = new IDOfficeCtlEvents_OnFileCommandEvent(item, isCancel);
            parent.RaiseOnOnFileCommand(parent, e);
            // Writes the handlers' final decision into the control's ref parameter. Removing this
            // line would make cancellation through OnFileCommand impossible.
            isCancel = e.isCancel;
        }
    
        public virtual void OnDocumentOpened(string file, object document) {
            IDOfficeCtlEvents_OnDocumentOpenedEvent e = new IDOfficeCtlEvents_OnDocumentOpenedEvent(file, document);
            parent.RaiseOnOnDocumentOpened(parent, e);
        }
    
        /// <summary>
        /// This callback has no arguments, so a new plain EventArgs is raised; handlers receive
        /// nothing beyond the sender.
        /// </summary>
        public virtual void OnDocumentClosed() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnDocumentClosed(parent, e);
        }
    
        public virtual void AfterPreviewClosed() {
            EventArgs e = new EventArgs();
            parent.RaiseOnAfterPreviewClosed(parent, e);
        }
    
        /// <summary>
        /// statusCode arrives as object and is stored as is, with no conversion to a number.
        /// </summary>
        public virtual void OnStatusChange(string statusText, object statusCode) {
            IDOfficeCtlEvents_OnStatusChangeEvent e = new IDOfficeCtlEvents_OnStatusChangeEvent(statusText, statusCode);
            parent.RaiseOnOnStatusChange(parent, e);
        }
    
        public virtual void OnWebGetFinished(string retData) {
            IDOfficeCtlEvents_OnWebGetFinishedEvent e = new IDOfficeCtlEvents_OnWebGetFinishedEvent(retData);
            parent.RaiseOnOnWebGetFinished(parent, e);
        }
    
        public virtual void OnWebExecuteFinished(string retData) {
            IDOfficeCtlEvents_OnWebExecuteFinishedEvent e = new IDOfficeCtlEvents_OnWebExecuteFinishedEvent(retData);
            parent.RaiseOnOnWebExecuteFinished(parent, e);
        }
    
        public virtual void OnCustomMenuCmd(int menuIndex, string menuCaption, int myMenuID) {
            IDOfficeCtlEvents_OnCustomMenuCmdEvent e = new IDOfficeCtlEvents_OnCustomMenuCmdEvent(menuIndex, menuCaption, myMenuID);
            parent.RaiseOnOnCustomMenuCmd(parent, e);
        }
    
        public virtual void OnCustomFileMenuCmd(int menuIndex, string menuCaption, int myMenuID) {
            IDOfficeCtlEvents_OnCustomFileMenuCmdEvent e = new IDOfficeCtlEvents_OnCustomFileMenuCmdEvent(menuIndex, menuCaption, myMenuID);
            parent.RaiseOnOnCustomFileMenuCmd(parent, e);
        }
    
        /// <summary>
        /// isCanceled is passed by value, so unlike the ref-based callbacks nothing is copied back
        /// after raising.
        /// </summary>
        public virtual void AfterHandSignOrDraw(int drawOrSign, bool isCanceled) {
            IDOfficeCtlEvents_AfterHandSignOrDrawEvent e = new IDOfficeCtlEvents_AfterHandSignOrDrawEvent(drawOrSign, isCanceled);
            parent.RaiseOnAfterHandSignOrDraw(parent, e);
        }
    
        /// <summary>
        /// Argument-free callback, raised with a new EventArgs like OnDocumentClosed.
        /// </summary>
        public virtual void AfterCheckSign() {
            EventArgs e = new EventArgs();
            parent.RaiseOnAfterCheckSign(parent, e);
        }
    
        public virtual void OnSignSelect(bool isValidSign, string signInfo) {
            IDOfficeCtlEvents_OnSignSelectEvent e = new IDOfficeCtlEvents_OnSignSelectEvent(isValidSign, signInfo);
            parent.RaiseOnOnSignSelect(parent, e);
        }
    
        public virtual void OnSheetSelectionChange(string sheetName, int row, int col) {
            IDOfficeCtlEvents_OnSheetSelectionChangeEvent e = new IDOfficeCtlEvents_OnSheetSelectionChangeEvent(sheetName, row, col);
            parent.RaiseOnOnSheetSelectionChange(parent, e);
        }
    
        /// <summary>
        /// Sheet double-click uses the same copy-back rule as the Word events, keeping row and col
        /// exactly as received.
        /// </summary>
        public virtual void OnSheetBeforeDoubleClick(string sheetName, int row, int col, ref bool isCancel) {
            IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent e = new IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent(sheetName, row, col, isCancel);
            parent.RaiseOnOnSheetBeforeDoubleClick(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// Identical flow to OnSheetBeforeDoubleClick, raised through the right-click event
        /// instead.
        /// </summary>
        public virtual void OnSheetBeforeRightClick(string sheetName, int row, int col, ref bool isCancel) {
            IDOfficeCtlEvents_OnSheetBeforeRightClickEvent e = new IDOfficeCtlEvents_OnSheetBeforeRightClickEvent(sheetName, row, col, isCancel);
            parent.RaiseOnOnSheetBeforeRightClick(parent, e);
            isCancel = e.isCancel;
        }
    
        public virtual void OnWordWPSSelChange(object selection) {
            IDOfficeCtlEvents_OnWordWPSSelChangeEvent e = new IDOfficeCtlEvents_OnWordWPSSelChangeEvent(selection);
            parent.RaiseOnOnWordWPSSelChange(parent, e);
        }
    
        public virtual void OnSheetChange(string sheetName, int row, int col) {
            IDOfficeCtlEvents_OnSheetChangeEvent e = new IDOfficeCtlEvents_OnSheetChangeEvent(sheetName, row, col);
            parent.RaiseOnOnSheetChange(parent, e);
        }
    
        /// <summary>
        /// Forwards all five values positionally into OnCustomMenuCmd2Event. The constructor
        /// parameter order matches the callback's parameter order.
        /// </summary>
        public virtual void OnCustomMenuCmd2(int menuPos, int submenuPos, int subsubmenuPos, string menuCaption, int myMenuID) {
            IDOfficeCtlEvents_OnCustomMenuCmd2Event e = new IDOfficeCtlEvents_OnCustomMenuCmd2Event(menuPos, submenuPos, subsubmenuPos, menuCaption, myMenuID);
            parent.RaiseOnOnCustomMenuCmd2(parent, e);
        }
    
        /// <summary>
        /// statusCode is [Optional]. If the control omits it, whatever placeholder arrives is
        /// forwarded to the event object without being checked.
        /// </summary>
        public virtual void AfterOpenFromURL(object document, [Optional] object statusCode) {
            IDOfficeCtlEvents_AfterOpenFromURLEvent e = new IDOfficeCtlEvents_AfterOpenFromURLEvent(document, statusCode);
            parent.RaiseOnAfterOpenFromURL(parent, e);
        }
    
        /// <summary>
        /// The flag is copied back after raising, so handlers decide whether the control continues
        /// with menuTitle's command.
        /// </summary>
        public virtual void BeforeOriginalMenuCommand(string menuTitle, ref bool isCancel) {
            IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent e = new IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent(menuTitle, isCancel);
            parent.RaiseOnBeforeOriginalMenuCommand(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// Only isCancel is returned. Handler changes to signName or signUser never reach the
        /// control.
        /// </summary>
        public virtual void BeforeAddSign(string signName, string signUser, ref bool isCancel) {
            IDOfficeCtlEvents_BeforeAddSignEvent e = new IDOfficeCtlEvents_BeforeAddSignEvent(signName, signUser, isCancel);
            parent.RaiseOnBeforeAddSign(parent, e);
            isCancel = e.isCancel;
        }
    
        public virtual void OnDocActivated(bool isActivated) {
            IDOfficeCtlEvents_OnDocActivatedEvent e = new IDOfficeCtlEvents_OnDocActivatedEvent(isActivated);
            parent.RaiseOnOnDocActivated(parent, e);
        }
    
        /// <summary>
        /// The int statusCode and three strings are forwarded unchanged; nothing is returned.
        /// </summary>
        public virtual void OnPrintPrnFromURLEvent(int statusCode, string uRL, string docName, string moreInfo) {
            IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent e = new IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent(statusCode, uRL, docName, moreInfo);
            parent.RaiseOnOnPrintPrnFromURLEvent(parent, e);
        }
    
        /// <summary>
        /// Same ref handling as the Word double-click callback.
        /// </summary>
        public virtual void OnWordBeforeRightClick(object selection, ref bool isCancel) {
            IDOfficeCtlEvents_OnWordBeforeRightClickEvent e = new IDOfficeCtlEvents_OnWordBeforeRightClickEvent(selection, isCancel);
            parent.RaiseOnOnWordBeforeRightClick(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// Same ref handling, raised through the PPT right-click event.
        /// </summary>
        public virtual void OnPPTBeforeRightClick(object selection, ref bool isCancel) {
            IDOfficeCtlEvents_OnPPTBeforeRightClickEvent e = new IDOfficeCtlEvents_OnPPTBeforeRightClickEvent(selection, isCancel);
            parent.RaiseOnOnPPTBeforeRightClick(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// One-way callback with no cancel flag, despite the "Before" in its name.
        /// </summary>
        public virtual void BeforeDocUploaded(object controlFileData) {
            IDOfficeCtlEvents_BeforeDocUploadedEvent e = new IDOfficeCtlEvents_BeforeDocUploadedEvent(controlFileData);
            parent.RaiseOnBeforeDocUploaded(parent, e);
        }
    
        /// <summary>
        /// Copies isCancel back after raising, like the other Before callbacks.
        /// </summary>
        public virtual void OnBeforeDoSecSign(string username, string signName, string signUser, string signSN, ref bool isCancel) {
            IDOfficeCtlEvents_OnBeforeDoSecSignEvent e = new IDOfficeCtlEvents_OnBeforeDoSecSignEvent(username, signName, signUser, signSN, isCancel);
            parent.RaiseOnOnBeforeDoSecSign(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// Adds ekeySN to the OnBeforeDoSecSign arguments; the copy-back of isCancel is unchanged.
        /// </summary>
        public virtual void OnBeforeDoSecSignFromEkey(string username, string signName, string signUser, string signSN, string ekeySN, ref bool isCancel) {
            IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent e = new IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent(username, signName, signUser, signSN, ekeySN, isCancel);
            parent.RaiseOnOnBeforeDoSecSignFromEkey(parent, e);
            isCancel = e.isCancel;
        }
    
        /// <summary>
        /// errorCode stays an untyped object, and retData is passed as received.
        /// </summary>
        public virtual void AfterPublishAsPDFToURL(string retData, object errorCode) {
            IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent e = new IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent(retData, errorCode);
            parent.RaiseOnAfterPublishAsPDFToURL(parent, e);
        }
    
        /// <summary>
        /// The three slide-show callbacks carry no data, so each raises a new EventArgs on the
        /// parent.
        /// </summary>
        public virtual void OnPPTSlideShowBegin() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnPPTSlideShowBegin(parent, e);
        }
    
        public virtual void OnPPTSlideShowEnd() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnPPTSlideShowEnd(parent, e);
        }
    
        public virtual void OnPPTSlideShowNextSlide() {
            EventArgs e = new EventArgs();
            parent.RaiseOnOnPPTSlideShowNextSlide(parent, e);
        }
    }
    
    /// <summary>
    /// Each delegate pairs the sender with one argument class, so a handler receives typed fields
    /// instead of casting EventArgs. The argument classes do not derive from EventArgs.
    /// </summary>
    public delegate void IDOfficeCtlEvents_AfterFileCommandEventHandler(object sender, IDOfficeCtlEvents_AfterFileCommandEvent e);

    /// <summary>
    /// Handler type for AfterHandSignOrDraw. Writing e.isCanceled inside it does not reach the
    /// control.
    /// </summary>
    public delegate void IDOfficeCtlEvents_AfterHandSignOrDrawEventHandler(object sender, IDOfficeCtlEvents_AfterHandSignOrDrawEvent e);

    public delegate void IDOfficeCtlEvents_AfterOpenFromURLEventHandler(object sender, IDOfficeCtlEvents_AfterOpenFromURLEvent e);

    public delegate void IDOfficeCtlEvents_AfterPublishAsPDFToURLEventHandler(object sender, IDOfficeCtlEvents_AfterPublishAsPDFToURLEvent e);

    /// <summary>
    /// Handler type for BeforeAddSign. Setting e.isCancel here is returned to the control.
    /// </summary>
    public delegate void IDOfficeCtlEvents_BeforeAddSignEventHandler(object sender, IDOfficeCtlEvents_BeforeAddSignEvent e);

    public delegate void IDOfficeCtlEvents_BeforeDocUploadedEventHandler(object sender, IDOfficeCtlEvents_BeforeDocUploadedEvent e);

    public delegate void IDOfficeCtlEvents_BeforeOriginalMenuCommandEventHandler(object sender, IDOfficeCtlEvents_BeforeOriginalMenuCommandEvent e);

    /// <summary>
    /// Handler type for OnBeforeDoSecSign. e.isCancel set in the handler flows back through the
    /// multicaster's ref parameter.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnBeforeDoSecSignEventHandler(object sender, IDOfficeCtlEvents_OnBeforeDoSecSignEvent e);

    public delegate void IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEventHandler(object sender, IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEvent e);

    public delegate void IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEventHandler(object sender, IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEvent e);

    public delegate void IDOfficeCtlEvents_OnCustomFileMenuCmdEventHandler(object sender, IDOfficeCtlEvents_OnCustomFileMenuCmdEvent e);

    public delegate void IDOfficeCtlEvents_OnCustomMenuCmd2EventHandler(object sender, IDOfficeCtlEvents_OnCustomMenuCmd2Event e);

    public delegate void IDOfficeCtlEvents_OnCustomMenuCmdEventHandler(object sender, IDOfficeCtlEvents_OnCustomMenuCmdEvent e);

    public delegate void IDOfficeCtlEvents_OnDocActivatedEventHandler(object sender, IDOfficeCtlEvents_OnDocActivatedEvent e);

    public delegate void IDOfficeCtlEvents_OnDocumentOpenedEventHandler(object sender, IDOfficeCtlEvents_OnDocumentOpenedEvent e);

    /// <summary>
    /// Handler type for OnFileCommand, the before-command event that can return a cancel decision.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnFileCommandEventHandler(object sender, IDOfficeCtlEvents_OnFileCommandEvent e);

    public delegate void IDOfficeCtlEvents_OnPPTBeforeRightClickEventHandler(object sender, IDOfficeCtlEvents_OnPPTBeforeRightClickEvent e);

    /// <summary>
    /// The doubled "EventEvent" follows the callback name OnPrintPrnFromURLEvent with
    /// "EventHandler" appended.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnPrintPrnFromURLEventEventHandler(object sender, IDOfficeCtlEvents_OnPrintPrnFromURLEventEvent e);

    public delegate void IDOfficeCtlEvents_OnScreenModeChangedEventHandler(object sender, IDOfficeCtlEvents_OnScreenModeChangedEvent e);

    public delegate void IDOfficeCtlEvents_OnSecSignDeletedEventHandler(object sender, IDOfficeCtlEvents_OnSecSignDeletedEvent e);

    public delegate void IDOfficeCtlEvents_OnSecSignSetInfoEventHandler(object sender, IDOfficeCtlEvents_OnSecSignSetInfoEvent e);

    /// <summary>
    /// Handler type for the sheet double-click event. The row, col and cancel fields are all on e.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnSheetBeforeDoubleClickEventHandler(object sender, IDOfficeCtlEvents_OnSheetBeforeDoubleClickEvent e);

    public delegate void IDOfficeCtlEvents_OnSheetBeforeRightClickEventHandler(object sender, IDOfficeCtlEvents_OnSheetBeforeRightClickEvent e);

    public delegate void IDOfficeCtlEvents_OnSheetChangeEventHandler(object sender, IDOfficeCtlEvents_OnSheetChangeEvent e);

    public delegate void IDOfficeCtlEvents_OnSheetSelectionChangeEventHandler(object sender, IDOfficeCtlEvents_OnSheetSelectionChangeEvent e);

    public delegate void IDOfficeCtlEvents_OnSignSelectEventHandler(object sender, IDOfficeCtlEvents_OnSignSelectEvent e);

    /// <summary>
    /// Handler type for OnStatusChange, whose statusCode field is an untyped object.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnStatusChangeEventHandler(object sender, IDOfficeCtlEvents_OnStatusChangeEvent e);

    public delegate void IDOfficeCtlEvents_OnWebExecuteFinishedEventHandler(object sender, IDOfficeCtlEvents_OnWebExecuteFinishedEvent e);

    public delegate void IDOfficeCtlEvents_OnWebGetFinishedEventHandler(object sender, IDOfficeCtlEvents_OnWebGetFinishedEvent e);

    /// <summary>
    /// Handler type for OnWordBeforeDoubleClick. Because e is shared across handlers, later
    /// handlers see earlier changes to e.isCancel.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnWordBeforeDoubleClickEventHandler(object sender, IDOfficeCtlEvents_OnWordBeforeDoubleClickEvent e);

    public delegate void IDOfficeCtlEvents_OnWordBeforeRightClickEventHandler(object sender, IDOfficeCtlEvents_OnWordBeforeRightClickEvent e);

    /// <summary>
    /// Handler type for OnWordWPSSelChange, a one-way event whose only field is the selection
    /// object.
    /// </summary>
    public delegate void IDOfficeCtlEvents_OnWordWPSSelChangeEventHandler(object sender, IDOfficeCtlEvents_OnWordWPSSelChangeEvent e);
}
