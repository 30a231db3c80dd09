/*
 * Receives the event calls of the IDOfficeCtlEvents interface and passes each one on to a delegate
 * held in a public field of IDOfficeCtlEvents_SinkHelper. Every interface method follows the same
 * pattern: if its matching field holds a delegate, it calls that delegate with the same arguments,
 * and if not, the call is accepted and nothing happens. Code elsewhere in the assembly creates the
 * helper, since the constructor is internal, and assigns the fields it cares about; m_dwCookie is
 * kept beside them but is not read here. For the methods with a ref bool cancel argument, the
 * delegate's change to cancel is what the event source sees after the call.
 */
namespace OfficeControlLIB {
    using System.Runtime.InteropServices;

    /// <summary>
    /// FHidden marks the type as hidden in the type library it is described in, and
    /// ClassInterfaceType.None stops a class interface from being made for COM, so callers reach
    /// the object only through the interfaces it implements.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDOfficeCtlEvents_SinkHelper : IDOfficeCtlEvents {
        /// <summary>
        /// One public delegate field per interface method, each null until outside code assigns it;
        /// a null field makes the matching method a no-op. A field can hold a multicast delegate,
        /// and each handler in it is then called in order.
        /// </summary>
        public IDOfficeCtlEvents_OnSecSignSetInfoEventHandler m_OnSecSignSetInfoDelegate;
        public IDOfficeCtlEvents_OnWordBeforeDoubleClickEventHandler m_OnWordBeforeDoubleClickDelegate;
        public IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEventHandler m_OnCustomButtonOnMenuCmdDelegate;
        public IDOfficeCtlEvents_OnScreenModeChangedEventHandler m_OnScreenModeChangedDelegate;
        public IDOfficeCtlEvents_OnSecSignDeletedEventHandler m_OnSecSignDeletedDelegate;
        public IDOfficeCtlEvents_AfterFileCommandEventHandler m_AfterFileCommandDelegate;
        public IDOfficeCtlEvents_OnFileCommandEventHandler m_OnFileCommandDelegate;
        public IDOfficeCtlEvents_OnDocumentOpenedEventHandler m_OnDocumentOpenedDelegate;
        public IDOfficeCtlEvents_OnDocumentClosedEventHandler m_OnDocumentClosedDelegate;
        public IDOfficeCtlEvents_AfterPreviewClosedEventHandler m_AfterPreviewClosedDelegate;
        public IDOfficeCtlEvents_OnStatusChangeEventHandler m_OnStatusChangeDelegate;
        public IDOfficeCtlEvents_OnWebGetFinishedEventHandler m_OnWebGetFinishedDelegate;
        public IDOfficeCtlEvents_OnWebExecuteFinishedEventHandler m_OnWebExecuteFinishedDelegate;
        public IDOfficeCtlEvents_OnCustomMenuCmdEventHandler m_OnCustomMenuCmdDelegate;
        public IDOfficeCtlEvents_OnCustomFileMenuCmdEventHandler m_OnCustomFileMenuCmdDelegate;
        public IDOfficeCtlEvents_AfterHandSignOrDrawEventHandler m_AfterHandSignOrDrawDelegate;
        public IDOfficeCtlEvents_AfterCheckSignEventHandler m_AfterCheckSignDelegate;
        public IDOfficeCtlEvents_OnSignSelectEventHandler m_OnSignSelectDelegate;
        public IDOfficeCtlEvents_OnSheetSelectionChangeEventHandler m_OnSheetSelectionChangeDelegate;
        public IDOfficeCtlEvents_OnSheetBeforeDoubleClickEventHandler m_OnSheetBeforeDoubleClickDelegate;
        public IDOfficeCtlEvents_OnSheetBeforeRightClickEventHandler m_OnSheetBeforeRightClickDelegate;
        public IDOfficeCtlEvents_OnWordWPSSelChangeEventHandler m_OnWordWPSSelChangeDelegate;
        public IDOfficeCtlEvents_OnSheetChangeEventHandler m_OnSheetChangeDelegate;
        public IDOfficeCtlEvents_OnCustomMenuCmd2EventHandler m_OnCustomMenuCmd2Delegate;
        public IDOfficeCtlEvents_AfterOpenFromURLEventHandler m_AfterOpenFromURLDelegate;
        public IDOfficeCtlEvents_BeforeOriginalMenuCommandEventHandler m_BeforeOriginalMenuCommandDelegate;
        public IDOfficeCtlEvents_BeforeAddSignEventHandler m_BeforeAddSignDelegate;
        public IDOfficeCtlEvents_OnDocActivatedEventHandler m_OnDocActivatedDelegate;
        public IDOfficeCtlEvents_OnPrintPrnFromURLEventEventHandler m_OnPrintPrnFromURLEventDelegate;
        public IDOfficeCtlEvents_OnWordBeforeRightClickEventHandler m_OnWordBeforeRightClickDelegate;
        public IDOfficeCtlEvents_OnPPTBeforeRightClickEventHandler m_OnPPTBeforeRightClickDelegate;
        public IDOfficeCtlEvents_BeforeDocUploadedEventHandler m_BeforeDocUploadedDelegate;
        public IDOfficeCtlEvents_OnBeforeDoSecSignEventHandler m_OnBeforeDoSecSignDelegate;
        public IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEventHandler m_OnBeforeDoSecSignFromEkeyDelegate;
        public IDOfficeCtlEvents_AfterPublishAsPDFToURLEventHandler m_AfterPublishAsPDFToURLDelegate;
        public IDOfficeCtlEvents_OnPPTSlideShowBeginEventHandler m_OnPPTSlideShowBeginDelegate;
        public IDOfficeCtlEvents_OnPPTSlideShowEndEventHandler m_OnPPTSlideShowEndDelegate;
        public IDOfficeCtlEvents_OnPPTSlideShowNextSlideEventHandler m_OnPPTSlideShowNextSlideDelegate;
        
        /// <summary>
        /// Public int that starts at 0 and is never read or changed by this class; the code that
        /// sets up the sink can keep its own value here.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards the three arguments unchanged; with no handler assigned the call returns
        /// without effect.
        /// </summary>
        public void OnSecSignSetInfo(string signName, int signIndex, object signInfo) {
            if ((this.m_OnSecSignSetInfoDelegate != null)) {
                this.m_OnSecSignSetInfoDelegate(signName, signIndex, signInfo);
                return;
            }
        }
        
        /// <summary>
        /// cancel is passed by reference into the delegate, so a handler that sets it to true
        /// changes the caller's variable. For example, if the source passes false and the handler
        /// sets true, the source sees true on return; with no handler it stays false. In a
        /// multicast delegate all handlers share that one variable, so a later handler sees, and
        /// can undo, an earlier handler's setting.
        /// </summary>
        public void OnWordBeforeDoubleClick(object selection, ref bool cancel) {
            if ((this.m_OnWordBeforeDoubleClickDelegate != null)) {
                this.m_OnWordBeforeDoubleClickDelegate(selection, ref cancel);
                return;
            }
        }
        
        public void OnCustomButtonOnMenuCmd(int buttonIndex, string caption, int commandId) {
            if ((this.m_OnCustomButtonOnMenuCmdDelegate != null)) {
                this.m_OnCustomButtonOnMenuCmdDelegate(buttonIndex, caption, commandId);
                return;
            }
        }
        
        public void OnScreenModeChanged(bool isFullScreen) {
            if ((this.m_OnScreenModeChangedDelegate != null)) {
                this.m_OnScreenModeChangedDelegate(isFullScreen);
                return;
            }
        }
        
        public void OnSecSignDeleted(string signName, string signUser, string signKey, string signTime, string extraInfo, object signObject) {
            if ((this.m_OnSecSignDeletedDelegate != null)) {
                this.m_OnSecSignDeletedDelegate(signName, signUser, signKey, signTime, extraInfo, signObject);
                return;
            }
        }
        
        /// <summary>
        /// The command value is forwarded as the same enum value, with no check of its range.
        /// </summary>
        public void AfterFileCommand(ntkoFileCommandType command) {
            if ((this.m_AfterFileCommandDelegate != null)) {
                this.m_AfterFileCommandDelegate(command);
                return;
            }
        }
        
        /// <summary>
        /// Same ref cancel handling as OnWordBeforeDoubleClick: the value left in cancel after the
        /// last handler runs is what the caller receives, and with no handler the caller's value is
        /// returned as it was passed.
        /// </summary>
        public void OnFileCommand(ntkoFileCommandType command, ref bool cancel) {
            if ((this.m_OnFileCommandDelegate != null)) {
                this.m_OnFileCommandDelegate(command, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// The document argument is an untyped object, forwarded as received with no cast or check,
        /// so the handler must know what it holds.
        /// </summary>
        public void OnDocumentOpened(string fileName, object document) {
            if ((this.m_OnDocumentOpenedDelegate != null)) {
                this.m_OnDocumentOpenedDelegate(fileName, document);
                return;
            }
        }
        
        /// <summary>
        /// Takes no arguments, so a handler learns only that the event fired; the same holds for
        /// AfterPreviewClosed and AfterCheckSign.
        /// </summary>
        public void OnDocumentClosed() {
            if ((this.m_OnDocumentClosedDelegate != null)) {
                this.m_OnDocumentClosedDelegate();
                return;
            }
        }
        
        public void AfterPreviewClosed() {
            if ((this.m_AfterPreviewClosedDelegate != null)) {
                this.m_AfterPreviewClosedDelegate();
                return;
            }
        }
        
        /// <summary>
        /// Status text and document object are forwarded unchanged; a null from the source reaches
        /// the handler as null.
        /// </summary>
        public void OnStatusChange(string status, object document) {
            if ((this.m_OnStatusChangeDelegate != null)) {
                this.m_OnStatusChangeDelegate(status, document);
                return;
            }
        }
        
        /// <summary>
        /// The result string is handed on without parsing; OnWebExecuteFinished below does the same
        /// with its own handler field, so the two events can be handled apart.
        /// </summary>
        public void OnWebGetFinished(string result) {
            if ((this.m_OnWebGetFinishedDelegate != null)) {
                this.m_OnWebGetFinishedDelegate(result);
                return;
            }
        }
        
        public void OnWebExecuteFinished(string result) {
            if ((this.m_OnWebExecuteFinishedDelegate != null)) {
                this.m_OnWebExecuteFinishedDelegate(result);
                return;
            }
        }
        
        /// <summary>
        /// OnCustomMenuCmd and OnCustomFileMenuCmd have the same three arguments but separate
        /// fields, so a handler on one does not receive the other's calls.
        /// </summary>
        public void OnCustomMenuCmd(int menuPos, string caption, int commandId) {
            if ((this.m_OnCustomMenuCmdDelegate != null)) {
                this.m_OnCustomMenuCmdDelegate(menuPos, caption, commandId);
                return;
            }
        }
        
        public void OnCustomFileMenuCmd(int menuPos, string caption, int commandId) {
            if ((this.m_OnCustomFileMenuCmdDelegate != null)) {
                this.m_OnCustomFileMenuCmdDelegate(menuPos, caption, commandId);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the int type code and the success flag unchanged; any meaning of signType
        /// values is left to the handler.
        /// </summary>
        public void AfterHandSignOrDraw(int signType, bool succeeded) {
            if ((this.m_AfterHandSignOrDrawDelegate != null)) {
                this.m_AfterHandSignOrDrawDelegate(signType, succeeded);
                return;
            }
        }
        
        public void AfterCheckSign() {
            if ((this.m_AfterCheckSignDelegate != null)) {
                this.m_AfterCheckSignDelegate();
                return;
            }
        }
        
        /// <summary>
        /// The selection flag and sign info string pass straight through; no state is kept between
        /// calls.
        /// </summary>
        public void OnSignSelect(bool selected, string signInfo) {
            if ((this.m_OnSignSelectDelegate != null)) {
                this.m_OnSignSelectDelegate(selected, signInfo);
                return;
            }
        }
        
        /// <summary>
        /// Sheet name with row and column are forwarded as given; this class does not check whether
        /// they are in range or what numbering they start from.
        /// </summary>
        public void OnSheetSelectionChange(string sheetName, int row, int column) {
            if ((this.m_OnSheetSelectionChangeDelegate != null)) {
                this.m_OnSheetSelectionChangeDelegate(sheetName, row, column);
                return;
            }
        }
        
        /// <summary>
        /// Adds ref cancel to the sheet position arguments; as with the other cancel events, the
        /// handler's final value of cancel goes back to the caller, and OnSheetBeforeRightClick
        /// below works the same way.
        /// </summary>
        public void OnSheetBeforeDoubleClick(string sheetName, int row, int column, ref bool cancel) {
            if ((this.m_OnSheetBeforeDoubleClickDelegate != null)) {
                this.m_OnSheetBeforeDoubleClickDelegate(sheetName, row, column, ref cancel);
                return;
            }
        }
        
        public void OnSheetBeforeRightClick(string sheetName, int row, int column, ref bool cancel) {
            if ((this.m_OnSheetBeforeRightClickDelegate != null)) {
                this.m_OnSheetBeforeRightClickDelegate(sheetName, row, column, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// The selection object is forwarded untyped and unchecked.
        /// </summary>
        public void OnWordWPSSelChange(object selection) {
            if ((this.m_OnWordWPSSelChangeDelegate != null)) {
                this.m_OnWordWPSSelChangeDelegate(selection);
                return;
            }
        }
        
        public void OnSheetChange(string sheetName, int row, int column) {
            if ((this.m_OnSheetChangeDelegate != null)) {
                this.m_OnSheetChangeDelegate(sheetName, row, column);
                return;
            }
        }
        
        /// <summary>
        /// Carries three menu position levels plus caption and command id, all forwarded in the
        /// same order they arrive.
        /// </summary>
        public void OnCustomMenuCmd2(int menuPos, int subMenuPos, int subSubMenuPos, string caption, int commandId) {
            if ((this.m_OnCustomMenuCmd2Delegate != null)) {
                this.m_OnCustomMenuCmd2Delegate(menuPos, subMenuPos, subSubMenuPos, caption, commandId);
                return;
            }
        }
        
        /// <summary>
        /// Both arguments are plain objects, so statusCode reaches the handler boxed or as received
        /// and needs a cast there.
        /// </summary>
        public void AfterOpenFromURL(object document, object statusCode) {
            if ((this.m_AfterOpenFromURLDelegate != null)) {
                this.m_AfterOpenFromURLDelegate(document, statusCode);
                return;
            }
        }
        
        /// <summary>
        /// The command name is forwarded with ref cancel, so the handler's choice for cancel is
        /// returned to the caller; with no handler the caller's value comes back unchanged.
        /// </summary>
        public void BeforeOriginalMenuCommand(string command, ref bool cancel) {
            if ((this.m_BeforeOriginalMenuCommandDelegate != null)) {
                this.m_BeforeOriginalMenuCommandDelegate(command, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// Sign name and user are forwarded with ref cancel; as in the other cancel events, a
        /// multicast handler chain shares one cancel variable.
        /// </summary>
        public void BeforeAddSign(string signName, string signUser, ref bool cancel) {
            if ((this.m_BeforeAddSignDelegate != null)) {
                this.m_BeforeAddSignDelegate(signName, signUser, ref cancel);
                return;
            }
        }
        
        public void OnDocActivated(bool activated) {
            if ((this.m_OnDocActivatedDelegate != null)) {
                this.m_OnDocActivatedDelegate(activated);
                return;
            }
        }
        
        /// <summary>
        /// Four values, an int code and three strings, are passed through in order with no checks.
        /// </summary>
        public void OnPrintPrnFromURLEvent(int code, string fileName, string printerName, string message) {
            if ((this.m_OnPrintPrnFromURLEventDelegate != null)) {
                this.m_OnPrintPrnFromURLEventDelegate(code, fileName, printerName, message);
                return;
            }
        }
        
        public void OnWordBeforeRightClick(object selection, ref bool cancel) {
            if ((this.m_OnWordBeforeRightClickDelegate != null)) {
                this.m_OnWordBeforeRightClickDelegate(selection, ref cancel);
                return;
            }
        }
        
        public void OnPPTBeforeRightClick(object selection, ref bool cancel) {
            if ((this.m_OnPPTBeforeRightClickDelegate != null)) {
                this.m_OnPPTBeforeRightClickDelegate(selection, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// Forwards the document object with nothing returned, so a handler can only act on the
        /// object itself; no result goes back to the caller.
        /// </summary>
        public void BeforeDocUploaded(object document) {
            if ((this.m_BeforeDocUploadedDelegate != null)) {
                this.m_BeforeDocUploadedDelegate(document);
                return;
            }
        }
        
        /// <summary>
        /// Four strings plus ref cancel; the handler sees the sign details and can set cancel for
        /// the caller to read after the call.
        /// </summary>
        public void OnBeforeDoSecSign(string signName, string signUser, string signKey, string signInfo, ref bool cancel) {
            if ((this.m_OnBeforeDoSecSignDelegate != null)) {
                this.m_OnBeforeDoSecSignDelegate(signName, signUser, signKey, signInfo, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// Same as OnBeforeDoSecSign with one more string, ekeyInfo, placed before cancel; each
        /// event has its own field, so a handler on one does not receive the other.
        /// </summary>
        public void OnBeforeDoSecSignFromEkey(string signName, string signUser, string signKey, string signInfo, string ekeyInfo, ref bool cancel) {
            if ((this.m_OnBeforeDoSecSignFromEkeyDelegate != null)) {
                this.m_OnBeforeDoSecSignFromEkeyDelegate(signName, signUser, signKey, signInfo, ekeyInfo, ref cancel);
                return;
            }
        }
        
        /// <summary>
        /// The result string and the untyped statusCode object are forwarded together in one call.
        /// </summary>
        public void AfterPublishAsPDFToURL(string result, object statusCode) {
            if ((this.m_AfterPublishAsPDFToURLDelegate != null)) {
                this.m_AfterPublishAsPDFToURLDelegate(result, statusCode);
                return;
            }
        }
        
        /// <summary>
        /// The three slide show methods take no arguments and each uses its own field, so begin,
        /// end and next slide can be handled separately.
        /// </summary>
        public void OnPPTSlideShowBegin() {
            if ((this.m_OnPPTSlideShowBeginDelegate != null)) {
                this.m_OnPPTSlideShowBeginDelegate();
                return;
            }
        }
        
        public void OnPPTSlideShowEnd() {
            if ((this.m_OnPPTSlideShowEndDelegate != null)) {
                this.m_OnPPTSlideShowEndDelegate();
                return;
            }
        }
        
        /// <summary>
        /// Only the fact that the slide changed is passed; no slide number reaches the handler.
        /// </summary>
        public void OnPPTSlideShowNextSlide() {
            if ((this.m_OnPPTSlideShowNextSlideDelegate != null)) {
                this.m_OnPPTSlideShowNextSlideDelegate();
                return;
            }
        }
        
        /// <summary>
        /// Sets the cookie to 0 and every handler field to null, so a new sink has no handlers and
        /// silently accepts every event until fields are assigned.
        /// </summary>
        internal IDOfficeCtlEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnSecSignSetInfoDelegate = null;
            this.m_OnWordBeforeDoubleClickDelegate = null;
            this.m_OnCustomButtonOnMenuCmdDelegate = null;
            this.m_OnScreenModeChangedDelegate = null;
            this.m_OnSecSignDeletedDelegate = null;
            this.m_AfterFileCommandDelegate = null;
            this.m_OnFileCommandDelegate = null;
            this.m_OnDocumentOpenedDelegate = null;
            this.m_OnDocumentClosedDelegate = null;
            this.m_AfterPreviewClosedDelegate = null;
            this.m_OnStatusChangeDelegate = null;
            this.m_OnWebGetFinishedDelegate = null;
            this.m_OnWebExecuteFinishedDelegate = null;
            this.m_OnCustomMenuCmdDelegate = null;
            this.m_OnCustomFileMenuCmdDelegate = null;
            this.m_AfterHandSignOrDrawDelegate = null;
            this.m_AfterCheckSignDelegate = null;
            this.m_OnSignSelectDelegate = null;
            this.m_OnSheetSelectionChangeDelegate = null;
            this.m_OnSheetBeforeDoubleClickDelegate = null;
            this.m_OnSheetBeforeRightClickDelegate = null;
            this.m_OnWordWPSSelChangeDelegate = null;
            this.m_OnSheetChangeDelegate = null;
            this.m_OnCustomMenuCmd2Delegate = null;
            this.m_AfterOpenFromURLDelegate = null;
            this.m_BeforeOriginalMenuCommandDelegate = null;
            this.m_BeforeAddSignDelegate = null;
            this.m_OnDocActivatedDelegate = null;
            this.m_OnPrintPrnFromURLEventDelegate = null;
            this.m_OnWordBeforeRightClickDelegate = null;
            this.m_OnPPTBeforeRightClickDelegate = null;
            this.m_BeforeDocUploadedDelegate = null;
            this.m_OnBeforeDoSecSignDelegate = null;
            this.m_OnBeforeDoSecSignFromEkeyDelegate = null;
            this.m_AfterPublishAsPDFToURLDelegate = null;
            this.m_OnPPTSlideShowBeginDelegate = null;
            this.m_OnPPTSlideShowEndDelegate = null;
            this.m_OnPPTSlideShowNextSlideDelegate = null;
        }
    }
}
