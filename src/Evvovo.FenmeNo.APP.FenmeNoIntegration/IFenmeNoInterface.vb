''' <summary>
''' Defines the calling contract for a PDM integration tied to one CAD package. A delegate and a COM
''' IDispatch event interface share one signature that takes a single file name. IFenmeNoInterface
''' lists the entry points a host calls, each returning nothing, a String or a Boolean.
''' </summary>
Public Delegate Sub OpenFileDelegate(ByVal fileName As String)


''' <summary>
''' InterfaceIsIDispatch exposes these members to COM clients only through late-bound dispatch, and
''' the fixed Guid keeps the interface's identity stable across builds.
''' </summary>
<System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.Guid("a320a56f-ed03-4d96-b54e-aaf607f4ece1")> _
Public Interface OpenFileEvents
    Sub OpenFile(ByVal fileName As String)
End Interface
Public Interface IFenmeNoInterface

''' <summary>
''' 接口所关联的CAD名称
''' </summary>
Property UsedSoftName() As SoftName

''' <summary>
''' 调用集成的PDM，集成浏览环境，含文件夹浏览、标准件检索与入库、设置数据卡等。
''' </summary>
Sub CallFrmStandardManage()

Function CallFrmStandardSearch() As String

Function CallFrmStandardPutin(ByVal attrString As String, ByVal fileString As String) As Boolean

Function CallPDMLogin() As Boolean

Function CallIntegrateMain() As String

Function CallFrmDocCheckOut() As String

Function CallFrmPartCheckOut() As String

Function CallFrmAttrEdit(ByVal attrTitle As String, ByVal attrValue As String) As String

Function GetWorkfolder() As String

Function PutInPDMInterface(ByVal DocFilename As String, ByVal BomFilename As String, ByVal ItemFileName As String) As Boolean

Function PutInPDMInterfaceForSW(ByVal DocFilename As String, ByVal BomFilename As String, ByVal ItemFileName As String, ByVal docBom As String) As Boolean

''' <summary>
''' Callers may pass only a file name, in which case bSysfile is False.
''' </summary>
Function UploadFileToWkInterface(ByVal fileName As String, Optional ByVal bSysfile As Boolean = False) As Boolean

Function CallQuit() As Boolean

Function CallfolderQuery() As String

Function CallFrmInstpart(Optional ByVal strPara As String = "", Optional ByVal bPara As Boolean = True) As String

Function DealWithDocStructor(ByVal strStructor As String) As Boolean

Function DealWithDocFiles(ByVal strDocFiles As String) As Boolean

Function GetPartCode() As String
End Interface
