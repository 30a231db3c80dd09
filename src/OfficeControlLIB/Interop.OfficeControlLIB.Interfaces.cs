/*
 * Declares the COM contracts and delegate types that drive the office control and carry its
 * callbacks. _DOfficeControl lists the properties and methods the wrapper forwards.
 * IDOfficeCtlEvents lists the callbacks the control makes to a connected sink, and
 * ntkoFileCommandType types the command argument of the two file-command callbacks. String
 * parameters are marshaled as BSTR and object parameters as VARIANT. Every delegate copies a
 * callback signature and is hidden from COM.
 */
using System.Runtime.InteropServices;

#pragma warning disable 1591

namespace OfficeControlLIB
{
    /// <summary>
    /// The file commands the control reports in OnFileCommand and AfterFileCommand, under the name
    /// AxOfficeControlLIB's wrapper gives it. No caller names a value, and the tree holds none.
    /// </summary>
    public enum ntkoFileCommandType
    {
    }

    /// <summary>
    /// The control's outgoing interface, as IDOfficeCtlEvents_SinkHelper and AxOfficeControlLIB's
    /// AxOfficeControlEventMulticaster implement it. The type library's GUID and DispIds are not in
    /// the tree, so it is declared as a plain interface.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface IDOfficeCtlEvents
    {
        /// <summary>
        /// signInfo, like every object marked UnmanagedType.Struct here, arrives as a VARIANT
        /// converted to a managed object, so its runtime type depends on what the control puts in
        /// it.
        /// </summary>
        void OnSecSignSetInfo([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] int signIndex, [In] [MarshalAs(UnmanagedType.Struct)] object signInfo);
        /// <summary>
        /// An [In][Out] ref bool is marshaled back to the control after the sink returns, so a
        /// value a handler writes to cancel reaches the caller. Every callback with a cancel flag
        /// uses this same pattern.
        /// </summary>
        void OnWordBeforeDoubleClick([In] [MarshalAs(UnmanagedType.Struct)] object selection, [In][Out] ref bool cancel);
        void OnCustomButtonOnMenuCmd([In] int buttonIndex, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
        void OnScreenModeChanged([In] bool isFullScreen);
        void OnSecSignDeleted([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signTime, [In] [MarshalAs(UnmanagedType.BStr)] string extraInfo, [In] [MarshalAs(UnmanagedType.Struct)] object signObject);
        /// <summary>
        /// The enum declares no members, so the value is just its underlying int and can be
        /// compared or cast as a number.
        /// </summary>
        void AfterFileCommand([In] ntkoFileCommandType command);
        void OnFileCommand([In] ntkoFileCommandType command, [In][Out] ref bool cancel);
        void OnDocumentOpened([In] [MarshalAs(UnmanagedType.BStr)] string fileName, [In] [MarshalAs(UnmanagedType.Struct)] object document);
        /// <summary>
        /// Callbacks with no parameters (this one, AfterPreviewClosed, AfterCheckSign and the three
        /// slide-show callbacks) appear in the wrapper as plain EventHandler events.
        /// </summary>
        void OnDocumentClosed();
        void AfterPreviewClosed();
        void OnStatusChange([In] [MarshalAs(UnmanagedType.BStr)] string status, [In] [MarshalAs(UnmanagedType.Struct)] object document);
        void OnWebGetFinished([In] [MarshalAs(UnmanagedType.BStr)] string result);
        void OnWebExecuteFinished([In] [MarshalAs(UnmanagedType.BStr)] string result);
        void OnCustomMenuCmd([In] int menuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
        void OnCustomFileMenuCmd([In] int menuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
        void AfterHandSignOrDraw([In] int signType, [In] bool succeeded);
        void AfterCheckSign();
        void OnSignSelect([In] bool selected, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo);
        /// <summary>
        /// Sheet callbacks identify the cell by a sheet name plus plain int row and column values.
        /// </summary>
        void OnSheetSelectionChange([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column);
        void OnSheetBeforeDoubleClick([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column, [In][Out] ref bool cancel);
        void OnSheetBeforeRightClick([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column, [In][Out] ref bool cancel);
        void OnWordWPSSelChange([In] [MarshalAs(UnmanagedType.Struct)] object selection);
        void OnSheetChange([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column);
        /// <summary>
        /// Carries three nested menu positions alongside the caption and command id, where
        /// OnCustomMenuCmd carries only one.
        /// </summary>
        void OnCustomMenuCmd2([In] int menuPos, [In] int subMenuPos, [In] int subSubMenuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
        /// <summary>
        /// statusCode is a VARIANT, not an int, so its managed type depends on what the control
        /// sends.
        /// </summary>
        void AfterOpenFromURL([In] [MarshalAs(UnmanagedType.Struct)] object document, [In] [MarshalAs(UnmanagedType.Struct)] object statusCode);
        void BeforeOriginalMenuCommand([In] [MarshalAs(UnmanagedType.BStr)] string command, [In][Out] ref bool cancel);
        void BeforeAddSign([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In][Out] ref bool cancel);
        void OnDocActivated([In] bool activated);
        void OnPrintPrnFromURLEvent([In] int code, [In] [MarshalAs(UnmanagedType.BStr)] string fileName, [In] [MarshalAs(UnmanagedType.BStr)] string printerName, [In] [MarshalAs(UnmanagedType.BStr)] string message);
        void OnWordBeforeRightClick([In] [MarshalAs(UnmanagedType.Struct)] object selection, [In][Out] ref bool cancel);
        void OnPPTBeforeRightClick([In] [MarshalAs(UnmanagedType.Struct)] object selection, [In][Out] ref bool cancel);
        void BeforeDocUploaded([In] [MarshalAs(UnmanagedType.Struct)] object document);
        void OnBeforeDoSecSign([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo, [In][Out] ref bool cancel);
        void OnBeforeDoSecSignFromEkey([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo, [In] [MarshalAs(UnmanagedType.BStr)] string ekeyInfo, [In][Out] ref bool cancel);
        void AfterPublishAsPDFToURL([In] [MarshalAs(UnmanagedType.BStr)] string result, [In] [MarshalAs(UnmanagedType.Struct)] object statusCode);
        void OnPPTSlideShowBegin();
        void OnPPTSlideShowEnd();
        void OnPPTSlideShowNextSlide();
    }

    /// <summary>
    /// The control's dispatch interface with the members that AxOfficeControlLIB's AxOfficeControl forwards (those
    /// UIL.Browser PDMBrowser calls). The interop's GUID and DispIds are not in the tree.
    /// </summary>
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DOfficeControl
    {
        /// <summary>
        /// Each property maps to a dispatch get/set pair on the control. AxOfficeControl reaches
        /// these properties only through its Ocx gate.
        /// </summary>
        string MakerCaption { get; set; }
        string MakerKey { get; set; }
        string ProductCaption { get; set; }
        string ProductKey { get; set; }
        bool FileNew { get; set; }
        bool FileOpen { get; set; }
        bool FileClose { get; set; }
        bool FileSave { get; set; }
        bool FileSaveAs { get; set; }
        bool FilePrint { get; set; }
        bool FilePrintPreview { get; set; }
        bool FilePageSetup { get; set; }
        bool FileProperties { get; set; }
        bool IsShowToolMenu { get; set; }
        bool Toolbars { get; set; }
        bool Menubar { get; set; }
        /// <summary>
        /// ComAliasName only records the alias. The value is a uint, which AxOfficeControl converts
        /// to and from Color.
        /// </summary>
        [ComAliasName("System.UInt32")]
        uint BackColor { get; set; }
        /// <summary>
        /// [Optional] marks the VARIANT parameters as omissible at the COM level. The wrapper still
        /// always passes a value, using its own null default when the caller gives none.
        /// </summary>
        void OpenLocalFile([MarshalAs(UnmanagedType.BStr)] string localFile, [Optional] object readOnly, [Optional] object documentType);
        void SaveToLocal([MarshalAs(UnmanagedType.BStr)] string localFile, [Optional] object overwrite);
        void SetReadOnly(bool isReadOnly);
    }

    /// <summary>
    /// ComVisible(false) keeps these delegates out of any COM export of the assembly. Each copies
    /// its callback's parameters one for one, marshaling attributes included.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnSecSignSetInfoEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] int signIndex, [In] [MarshalAs(UnmanagedType.Struct)] object signInfo);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnCustomButtonOnMenuCmdEventHandler([In] int buttonIndex, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnScreenModeChangedEventHandler([In] bool isFullScreen);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnSecSignDeletedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signTime, [In] [MarshalAs(UnmanagedType.BStr)] string extraInfo, [In] [MarshalAs(UnmanagedType.Struct)] object signObject);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterFileCommandEventHandler([In] ntkoFileCommandType command);
    /// <summary>
    /// Because cancel is passed by ref, a handler of this delegate type can change the flag its
    /// invoker passed in.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnFileCommandEventHandler([In] ntkoFileCommandType command, [In][Out] ref bool cancel);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnDocumentOpenedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string fileName, [In] [MarshalAs(UnmanagedType.Struct)] object document);
    /// <summary>
    /// Parameterless delegate types exist for the argument-free callbacks, though the wrapper
    /// exposes those callbacks through EventHandler.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnDocumentClosedEventHandler();
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterPreviewClosedEventHandler();
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnStatusChangeEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string status, [In] [MarshalAs(UnmanagedType.Struct)] object document);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnWebGetFinishedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string result);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnWebExecuteFinishedEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string result);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnCustomMenuCmdEventHandler([In] int menuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnCustomFileMenuCmdEventHandler([In] int menuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterHandSignOrDrawEventHandler([In] int signType, [In] bool succeeded);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterCheckSignEventHandler();
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnSignSelectEventHandler([In] bool selected, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnSheetSelectionChangeEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnSheetChangeEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string sheetName, [In] int row, [In] int column);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnCustomMenuCmd2EventHandler([In] int menuPos, [In] int subMenuPos, [In] int subSubMenuPos, [In] [MarshalAs(UnmanagedType.BStr)] string caption, [In] int commandId);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterOpenFromURLEventHandler([In] [MarshalAs(UnmanagedType.Struct)] object document, [In] [MarshalAs(UnmanagedType.Struct)] object statusCode);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_BeforeOriginalMenuCommandEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string command, [In][Out] ref bool cancel);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_BeforeAddSignEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In][Out] ref bool cancel);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnDocActivatedEventHandler([In] bool activated);
    /// <summary>
    /// Its four parameters match OnPrintPrnFromURLEvent in the interface: an int code followed by
    /// three strings.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnPrintPrnFromURLEventEventHandler([In] int code, [In] [MarshalAs(UnmanagedType.BStr)] string fileName, [In] [MarshalAs(UnmanagedType.BStr)] string printerName, [In] [MarshalAs(UnmanagedType.BStr)] string message);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnPPTBeforeRightClickEventHandler([In] [MarshalAs(UnmanagedType.Struct)] object selection, [In][Out] ref bool cancel);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_BeforeDocUploadedEventHandler([In] [MarshalAs(UnmanagedType.Struct)] object document);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnBeforeDoSecSignEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo, [In][Out] ref bool cancel);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnBeforeDoSecSignFromEkeyEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string signName, [In] [MarshalAs(UnmanagedType.BStr)] string signUser, [In] [MarshalAs(UnmanagedType.BStr)] string signKey, [In] [MarshalAs(UnmanagedType.BStr)] string signInfo, [In] [MarshalAs(UnmanagedType.BStr)] string ekeyInfo, [In][Out] ref bool cancel);
    /// <summary>
    /// result is a BSTR and statusCode a VARIANT, matching AfterPublishAsPDFToURL in the interface.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_AfterPublishAsPDFToURLEventHandler([In] [MarshalAs(UnmanagedType.BStr)] string result, [In] [MarshalAs(UnmanagedType.Struct)] object statusCode);
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnPPTSlideShowBeginEventHandler();
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnPPTSlideShowEndEventHandler();
    /// <summary>
    /// The delegate list ends here. A callback added to IDOfficeCtlEvents would get its delegate
    /// here, with the same parameters and attributes.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDOfficeCtlEvents_OnPPTSlideShowNextSlideEventHandler();
}
