' Exposes PDM operations to CAD and office programs through a COM-visible class that implements
' IFenmeNoInterface. A host first sets UsedSoftName, which fills the shared SoftUseStyle flags and
' the loginType field. It then calls CallPDMLogin, which logs in, picks the drawing document type,
' and starts a TCP listener thread and a five-minute online-signal timer. The remaining entry
' points mostly open modal dialogs for uploading, checking in, inserting parts and editing
' attributes, and they read the DocTypeFileName and DocTypeId values that login stored. Text
' inputs are split on the separators "<@ug@>", "<&&>", "<$@$>" and "@->", and CallQuit confirms,
' logs off, and stops the listener and timer. Option Compare Text makes every "=" and InStr string
' test in the file case-insensitive.
Option Compare Text

Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.UIL.Integration
Imports Evvovo.FenmeNo.UIL.PDMLogin
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.UIL.StandardPartIntegration

''' <summary>
''' Names OpenFileEvents as the COM source interface, so COM clients can sink the OpenFile event
''' that this class declares.
''' </summary>
<System.Runtime.InteropServices.ComSourceInterfaces(GetType(OpenFileEvents))> _
Public Class FenmeNoIface
    Implements IFenmeNoInterface

#Region "全局变量定义"
    '变量定义
    Dim partArray(200, 2) As String
    ''' <summary>
    ''' partArrayNum counts the filled rows of partArray, including the root row at index 0. Each
    ''' partArray row holds a child name in column 0, a parent name in column 1 and a third text
    ''' field in column 2, and the array has 201 rows.
    ''' </summary>
    Dim partArrayNum As Integer
    ''' <summary>
    ''' Holds 1-based String(1) items of {part name, file path}; ProcessUg replaces it each time it
    ''' runs, and GetFilePath searches it.
    ''' </summary>
    Dim partSets As Collection
    ''' <summary>
    ''' Holds {document id, file name} pairs for assembly files that DealWithDocFiles handles after
    ''' all other files.
    ''' </summary>
    Dim docArray(200, 1) As String
    Dim docArrayNum As Integer
    ''' <summary>
    ''' Set only by the UsedSoftName setter. Its numeric value becomes the listener port, and its
    ''' name becomes the timer state, so UsedSoftName must be set before CallPDMLogin.
    ''' </summary>
    Dim loginType As PDMGlobal.LoginType
    Dim bLogin As Boolean

    Dim docDefault(200) As String
    Dim dicDefaultNum As Integer

    ''' <summary>
    ''' Created on the listener thread; LoginOff stops it, and that ends the accept loop in
    ''' DoListen.
    ''' </summary>
    Private listener As TcpListener
    Private listenerThread As Thread
    ''' <summary>
    ''' Kept in a field so the timer stays referenced after StartSendMessageTimer returns and
    ''' LoginOff can dispose it.
    ''' </summary>
    Private sendMessageTimer As System.Threading.Timer

    '登陆主对话框
    Private WithEvents myMain As FrmMain

#End Region

#Region " OpenFile事件 "

    '接口的Open事件
    Public Event OpenFile As OpenFileDelegate

#End Region

#Region "对外接口函数"
    '                       接口对外函数
    ''UsedSoftName-------用于设置当前所使用的CAD软件名称。
    Public Property UsedSoftName() As SoftName Implements IFenmeNoInterface.UsedSoftName
        Get

        End Get
        Set(ByVal value As SoftName)
            ' Each case sets the same three SoftUseStyle flags, the Soft name that later code
            ' compares against, and the matching login type. For example, caxa yields IsCatch
            ' True, IsReCheckIn False, IsTwoDimension True and Soft "CAXA".
            Select Case value
                Case SoftName.solidworks
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "SOLIDWORKS"
                    loginType = PDMGlobal.LoginType.LoginTypeSolidWorks
                Case SoftName.solidedge
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "SOLIDEDGE"
                    loginType = PDMGlobal.LoginType.LoginTypeSolidEdge
                Case SoftName.IDEAS
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "IDEAS"
                    loginType = PDMGlobal.LoginType.LoginTypeIdeas
                Case SoftName.proengineer
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "PROENGINEER"
                    loginType = PDMGlobal.LoginType.LoginTypeProE
                ' Shares Soft "PROENGINEER" and the ProE login type with proengineer; it differs
                ' only in being marked two-dimensional.
                Case SoftName.PROENGINEERDRW
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "PROENGINEER"
                    loginType = PDMGlobal.LoginType.LoginTypeProE
                Case SoftName.UNIGRAPHICS
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "UNIGRAPHICS"
                    loginType = PDMGlobal.LoginType.LoginTypeUnigraphics
                Case SoftName.caxa
                    SoftUseStyle.IsCatch = True
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "CAXA"
                    loginType = PDMGlobal.LoginType.LoginTypeCAXA
                Case SoftName.INVENTOR
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "INVENTOR"
                    loginType = PDMGlobal.LoginType.LoginTypeInventor
                Case SoftName.autocad
                    SoftUseStyle.IsCatch = True
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "AUTOCAD"
                    loginType = PDMGlobal.LoginType.LoginTypeAutoCAD
                Case SoftName.MDS
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "MDS"
                    loginType = PDMGlobal.LoginType.LoginTypeMDS

                Case SoftName.mechanical
                    SoftUseStyle.IsCatch = True
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "MECHANICAL"
                    loginType = PDMGlobal.LoginType.LoginTypeMechanical
                Case SoftName.MSWORD
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = True
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "MSWORD"
                    loginType = PDMGlobal.LoginType.LoginTypeMSWORD
                Case SoftName.MSEXCEL
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = True
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "MSEXCEL"
                    loginType = PDMGlobal.LoginType.LoginTypeMSEXCEL
                Case SoftName.protel
                    SoftUseStyle.IsCatch = True
                    SoftUseStyle.IsReCheckIn = True
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "PROTEL"
                    loginType = PDMGlobal.LoginType.LoginTypeProtel
                Case SoftName.CATIA
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = False
                    SoftUseStyle.Soft = "CATIA"
                    loginType = PDMGlobal.LoginType.LoginTypeCatia
                ' Any unlisted value is treated as a two-dimensional "OTHER" program. LoginOff has
                ' no unlogin case for "OTHER" or "PROTEL", so logging off returns False for those.
                Case Else
                    SoftUseStyle.IsCatch = False
                    SoftUseStyle.IsReCheckIn = False
                    SoftUseStyle.IsTwoDimension = True
                    SoftUseStyle.Soft = "OTHER"
                    loginType = PDMGlobal.LoginType.LoginTypeOther

            End Select
        End Set
    End Property

    ''UploadFileToWkInterface---上传文件到个人工件
    ''------------------call by others SOFTWARE-------------------
    Public Function UploadFileToWkInterface(ByVal fileName As String, Optional ByVal bSysfile As Boolean = False) As Boolean Implements IFenmeNoInterface.UploadFileToWkInterface
        Dim bDocument As Boolean
        Dim bEditSuccess As Boolean

        ' For Protel an empty name stops here, and the function returns the default False.
        If loginType = PDMGlobal.LoginType.LoginTypeProtel And fileName = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_FirstSelectSchematicOrBoardImgThenSubmit"))
            Exit Function
        End If

        ''系统文件（如任务文件、比较结果文件、打印文件等）直接入库
        If bSysfile = True Then
            ' System files skip folder selection and go straight into the document check-in
            ' dialog; this path also returns False.
            Dim myFrmDocPutIn As New FrmDocPutIn
            myFrmDocPutIn.fileName = fileName
            myFrmDocPutIn.ShowDialog()
            Exit Function
        End If

        Dim rootId As Integer

        Dim docName As String
        Dim iDel As Integer

        ' Input containing "<@ug@>" carries a BOM list and a part list instead of a path. The
        ' marker alone means no object is open; otherwise ProcessUg fills partSets and partArray
        ' and UploadFileToWk2 uploads them.
        If InStr(fileName, "<@ug@>", CompareMethod.Text) > 0 Then
            If Trim(fileName) = "<@ug@>" Then
                MsgBox(ResourceComm.GetResourceInfo("M_EnvironmentNoOpenObjectCantSave"))
            Else
                ProcessUg(fileName)
                UploadFileToWk2(partSets, partArray, partArrayNum)
            End If
            Exit Function
        End If

        Try
            bDocument = False
            ' docName is the text after the last backslash. For "D:\w\a.dwg", InStrRev gives 5 and
            ' Mid from 6 yields "a.dwg"; a name without a backslash gives 0 and the whole name is
            ' kept.
            iDel = InStrRev(fileName, "\")
            docName = Mid(fileName, iDel + 1)
            rootId = GetRootId()
            Dim fSelectingFolder As New FrmSelFolder
            fSelectingFolder.RootId = rootId
            fSelectingFolder.ShowDialog()
            ' A cancelled dialog or a selection id of 0 ends with False, and the dialog is
            ' disposed on each exit.
            If fSelectingFolder.bCancel = True Then
                fSelectingFolder.Dispose()
                Exit Function
            End If
            If fSelectingFolder.SelId = 0 Then
                fSelectingFolder.Dispose()
                Exit Function
            End If
            rootId = fSelectingFolder.SelId
            fSelectingFolder.Dispose()
            ' The third argument 0 is used for a single file here; UploadFileToWk2 passes 1 for
            ' part files and 2 for drawings.
            bDocument = FileUploadFileToWk(fileName, docName, 0, "", rootId, "", bEditSuccess)
            If bDocument Then
                MsgBox(ResourceComm.GetResourceInfo("M_SaveToPersonalFolderSucc"), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        ' True only when FileUploadFileToWk reported success; any exception is shown in a message
        ' box and yields False.
        Return bDocument
    End Function

    Public Function GetWorkfolder() As String Implements IFenmeNoInterface.GetWorkfolder
        Dim strWorkPath As String
        Try
            ' The value returned is the registry WorkPath value under the current user's key,
            ' which can be Nothing if it is absent. If reading g_PdmSystem.WorkFolder or the
            ' registry throws, the fixed fallback path is returned instead.
            strWorkPath = g_PdmSystem.WorkFolder

            strWorkPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", "WorkPath", Nothing)
        Catch ex As Exception
            strWorkPath = "c:\tiwork"
        End Try
        Return strWorkPath
    End Function

    ''PDM工作站登陆
    Public Function CallPDMLogin() As Boolean Implements IFenmeNoInterface.CallPDMLogin
        ' Relies on loginType, so the host must set UsedSoftName first.
        CallPDMLogin = LoginPDM()

    End Function

    Public Function PutInPDMInterface(ByVal DocFilename As String, ByVal BomFilename As String, ByVal ItemFileName As String) As Boolean Implements IFenmeNoInterface.PutInPDMInterface
        ' An empty document name ends with a message and returns False.
        If DocFilename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocSourcefileNotEmpty"))
            Exit Function
        End If
        ' Each call overwrites three text files at fixed paths on drive C with the names it
        ' received.
        My.Computer.FileSystem.WriteAllText("C:\DocFilename.txt", DocFilename, False)
        My.Computer.FileSystem.WriteAllText("C:\BomFilename.txt", BomFilename, False)
        My.Computer.FileSystem.WriteAllText("C:\ItemFileName.txt", ItemFileName, False)

        ''入库对话框
        If (g_FunctionConfig.HasPart = True) Or Not SoftUseStyle.IsTwoDimension Then
            ' The full check-in dialog is used when the part feature is enabled or the program is
            ' three-dimensional. It reads DocTypeFileName, so login must already have chosen the
            ' drawing document type.
            Dim myFrmPutIn As New FrmPutIn
            myFrmPutIn.docTypeSelName = DocTypeFileName
            myFrmPutIn.strDocfilename = DocFilename
            ' For MDS the BOM and title-block names come from fixed temporary files on drive C,
            ' and the passed names are ignored.
            If loginType = PDMGlobal.LoginType.LoginTypeMDS Then
                myFrmPutIn.strBomFileName = "c:\billd123.~mp"
                myFrmPutIn.strItemFilename = "c:\title123.~mp"
            Else
                myFrmPutIn.strBomFileName = BomFilename
                myFrmPutIn.strItemFilename = ItemFileName
            End If
            myFrmPutIn.WindowState = FormWindowState.Normal
            myFrmPutIn.ShowDialog()
            Return myFrmPutIn.CheckInSuccess
        Else
            ' This document-only branch sets no return value, so callers receive False.
            Dim fDoc As FrmDocPutIn = New FrmDocPutIn()
            fDoc.fileName = DocFilename
            fDoc.ShowDialog()
        End If

    End Function

    Public Function CallFrmDocCheckOut() As String Implements IFenmeNoInterface.CallFrmDocCheckOut
        ''检出文档
        Return ""
    End Function

    Public Function CallFrmPartCheckOut() As String Implements IFenmeNoInterface.CallFrmPartCheckOut
        ''检出零件
        Return ""
    End Function

    Public Function CallFrmAttrEdit(ByVal attrTitle As String, ByVal attrValue As String) As String Implements IFenmeNoInterface.CallFrmAttrEdit
        Try
            ' Returns the value read from the form after the dialog closes; if an exception
            ' occurs, the message is shown and Nothing is returned.
            Dim myFrmAttrEdit As New FrmAttrEdit
            myFrmAttrEdit.attrTitle = attrTitle
            myFrmAttrEdit.attrValue = attrValue
            myFrmAttrEdit.ShowDialog()
            Return myFrmAttrEdit.attrValue
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    Public Function CallIntegrateMain() As String Implements IFenmeNoInterface.CallIntegrateMain
        Try
            ' myMain is declared WithEvents, so while this dialog is open its OpenFile event
            ' reaches myMain_OpenFile.
            myMain = New FrmMain
            myMain.ShowDialog()
            Return myMain.m_strFileName
        Catch ex As Exception
            MsgBox("ex.Message = " & ex.Message & "ex.Source = " & ex.Source)
        End Try
    End Function

#Region "登陆函数"
    '                       LoginPDM
    ''登录函数
    Private Function LoginPDM() As Boolean

        ' Order: database login, then PDMSystemInit, then optional choice and download of the
        ' drawing document type, then the listener thread and timer. Any failure before the
        ' listening label returns False without starting either of them.
        Dim lgType As PDMGlobal.LoginType = loginType
        Dim isSafeMode As Boolean = False
        Dim errSring As String = ""
        If PDMLoginCommFunc.LoginOn(lgType, isSafeMode, errSring) = True Then
            '登录数据库成功
            ''初始化系统环境
            Dim bSucc As Boolean = PDMSystemInit()

            If Not bSucc Then
                Return False
            End If

            '登录PDM系统需要指定一个文档类型，这个文档类型用于存放快捷环境的图片以及文档模版图片
            '此过程的功能是如果当前用户对所指定的文档类型有读权限，则将指定的文档类型图片检入工作站
            '到getWorkfolder()得到的目录下，存包包括拓展名，如果目录下该图片存在，则不进行处理。
            Dim selTypeId As String
            Dim candiDocTypes As Collection
            Dim selTypeName As String
            Dim bLoad As Boolean
            ' Set before the document-type step, so it stays True even when that step later
            ' returns False.
            bLogin = True
            Dim strSoft As String = SoftUseStyle.Soft

            ' With VB precedence (Not, then And, then Or), the inner test is (HasPart And not
            ' Excel And not Word) Or three-dimensional. For example, Word with HasPart True is
            ' two-dimensional and fails the first part, so it skips to listening; SolidWorks
            ' always runs the step.
            If Not (g_FunctionConfig.HasPart And Not (SoftUseStyle.Soft = "MSEXCEL") And Not (SoftUseStyle.Soft = "MSWORD") Or Not SoftUseStyle.IsTwoDimension) Then GoTo listening

            ''获得与CAD软件相关联的图片文档类型 
            candiDocTypes = g_DocType.GetDocTypeByCreateSoft(strSoft)

            ' Several candidate types: the user chooses one in FrmDownLoadParas, and its name and
            ' id go to the shared DocTypeFileName and DocTypeId.
            If candiDocTypes.Count > 1 Then
                Dim frmDoctype As FrmDownLoadParas = New FrmDownLoadParas
                frmDoctype.ShowDialog()
                bLoad = frmDoctype.IsLoad

                DocTypeFileName = frmDoctype.DocTypeName

                DocTypeId = frmDoctype.DocTypeId

                ' No download: an empty type name means nothing was chosen, otherwise the template
                ' download failed; both cases return False.
                If bLoad = False Then
                    If DocTypeFileName = "" Then
                        MsgBox(ResourceComm.GetResourceInfo("M_ImgDocSourcefileNotEmpty"), MsgBoxStyle.Information)
                        Return False
                    End If
                    MsgBox(ResourceComm.GetResourceInfo("M_imgdoctype") & "【" & DocTypeFileName & "】" & ResourceComm.GetResourceInfo("M_ExtractionTempDownloadFailIntegNotbeUsedContactSysadmin"), MsgBoxStyle.Information)
                    Return False
                End If

            ElseIf candiDocTypes.Count = 1 Then
                ' Each candidate is a String() with the id at index 0 and the name at index 1; a
                ' single candidate is used directly and its parameters loaded through LoadParas.
                selTypeId = CType(candiDocTypes(1), String())(0)
                selTypeName = CType(candiDocTypes(1), String())(1)
                DocTypeFileName = selTypeName
                DocTypeId = selTypeId
                bLoad = LoadParas(selTypeName, selTypeId)

                If bLoad = False Then
                    MsgBox(ResourceComm.GetResourceInfo("M_CurrentCADSoftRelaImgDocType") & "【" & DocTypeFileName & "】" & ResourceComm.GetResourceInfo("M_ExtractionTempDownloadFailIntegNotbeUsedContactSysadmin"), MsgBoxStyle.Information)
                    Return False
                End If
            Else
                ' No document type is linked to the current program, so login is reported as
                ' unusable.
                MsgBox(ResourceComm.GetResourceInfo("M_NoCurrentCADSoftRelaImgDocTypeIntegNotbeUsedContactSysAdmin"), MsgBoxStyle.Information)
                Return False
            End If

listening:
            ''线程开始后进入侦听循环、等待CAD客户端的请求
            listenerThread = New Thread(AddressOf DoListen)
            listenerThread.Start()

            ''定时发送在线信号
            StartSendMessageTimer()


            Return True
        End If
        Return False

    End Function

    Private Sub DoListen()

        ' A SocketException, such as the one a blocked AcceptTcpClient throws after LoginOff stops
        ' the listener, ends the thread with no message.
        Try
            ''该socket用来接收来自CAD的请求
            listener = New TcpListener(IPAddress.Any, loginType)
            ' Listens on all interfaces at a port equal to the numeric value of loginType, so each
            ' program type gets its own port.
            listener.Start()

            Dim conn As UserConnection

            ''侦听请求，每个客户端连接收到的数据交给OnLineReceived处理

            While True

                ''接收并启动客户端连接
                conn = New UserConnection(listener.AcceptTcpClient())
                ' Each accepted client is wrapped in a UserConnection, and every text line it
                ' raises goes to OnLineReceived.
                AddHandler conn.LineReceived, AddressOf OnLineReceived

            End While
        Catch ex As SocketException

        End Try


    End Sub
    ''监听socket客户端连接端口，处理来自AutoCAD的请求
    Private Sub OnLineReceived(ByVal sender As UserConnection, ByVal data As String)

        Dim operation As String
        Try

            operation = data


            ' "ok" is sent before the operation is examined, so each received line gets a reply;
            ' "Ping", "ResetRight" and "Exit" match in any letter case.
            sender.SendData("ok")

            If operation = "Ping" Then

            ElseIf operation = "ResetRight" Then

            ElseIf operation = "Exit" Then

            End If
        Catch ex As Exception
            ' Sent only when something in the Try throws.
            sender.SendData("failed")

        End Try

    End Sub

    ''' <summary>
    ''' 5 * 60 * 1000 = 300000 ms, so the first signal comes five minutes after login and each later
    ''' one five minutes after that.
    ''' </summary>
    Private Sub StartSendMessageTimer()
        ''第一次发送消息在启动5分钟之后，以后每隔5分钟发送一次消息
        Dim timerDelegate As New System.Threading.TimerCallback(AddressOf UilCommFunc.SendOnlineMessage)

        ''timerDelegate 为TimerCallback型的代理，第二个参数为传给回调的登录类型名称
        ''5*60*1000为第一次等待多长时间后发生定时事件，单位毫秒，5*60*1000为以后每次等待多长
        ''时间后发生定时事件，单位毫秒
        ''每次发生定时事件后都将调用timerDelegate代理所代表的例程
        sendMessageTimer = New System.Threading.Timer(timerDelegate, loginType.ToString(), 5 * 60 * 1000, 5 * 60 * 1000)
    End Sub

#End Region

#End Region

#Region "protel"
    Private Sub ProcessUg(ByVal strInput As String)
        Dim partListText As String

        ''提取章节信息
        Dim bomListText As String = Microsoft.VisualBasic.Left(strInput, InStr(strInput, "<@ug@>", CompareMethod.Text) - 1)
        partListText = Microsoft.VisualBasic.Right(strInput, Len(strInput) - InStr(strInput, "<@ug@>", CompareMethod.Text) - 5)

        ''提取零件装配关系
        Dim i As Integer
        Dim temp As String
        Dim strBom As String
        Dim strPart As String

        ' partSets is rebuilt on each call. Pieces of the part list are split on the
        ' four-character "<&&>", so Right keeps Len - i - 3 characters.
        partSets = New Collection
        i = InStr(partListText, "<&&>", CompareMethod.Text)
        temp = partListText
        While i > 0
            strPart = Microsoft.VisualBasic.Left(temp, i - 1)
            analyseStr(strPart)
            temp = Microsoft.VisualBasic.Right(temp, Len(temp) - i - 3)
            i = InStr(temp, "<&&>", CompareMethod.Text)

        End While
        ' The text after the last separator is parsed as a piece too, so it must be a complete
        ' "name@->path" entry.
        strPart = temp
        analyseStr(strPart)
        ''保存零件装配关系到数组
        i = InStr(bomListText, "<$@$>", CompareMethod.Text)
        ' Row 0 is always the first entry in partSets, with parent "0" and third field "1".
        ' Without any "<$@$>" only that root row exists.
        If i > 0 Then
            partArray(0, 0) = CType(partSets(1), String())(0)
            partArray(0, 1) = "0"
            partArray(0, 2) = "1"
            ' Text before the first "<$@$>" is dropped, because the root row comes from partSets
            ' instead; Right keeps Len - i - 4 characters to skip the five-character separator.
            temp = Microsoft.VisualBasic.Right(bomListText, Len(bomListText) - i - 4)
            i = InStr(temp, "<$@$>", CompareMethod.Text)
            partArrayNum = 1
            While i > 0
                strBom = Microsoft.VisualBasic.Left(temp, i - 1)
                analyseBom(strBom)
                temp = Microsoft.VisualBasic.Right(temp, Len(temp) - i - 4)
                i = InStr(temp, "<$@$>", CompareMethod.Text)

            End While
            analyseBom(temp)

        Else
            partArray(0, 0) = CType(partSets(1), String())(0)
            partArray(0, 1) = "0"
            partArray(0, 2) = "1"
            partArrayNum = 1
        End If

    End Sub
    ''' <summary>
    ''' Splits "name@-&gt;path" at the first "@-&gt;". For "p1@-&gt;C:\a.prt" this gives "p1" and
    ''' "C:\a.prt". A piece with no "@-&gt;" makes Left get length -1, which raises an
    ''' ArgumentException.
    ''' </summary>
    Private Sub analyseStr(ByVal strPart As String)
        Dim temp1 As String
        Dim partSet(1) As String
        Dim i As Integer
        i = InStr(strPart, "@->", CompareMethod.Text)
        temp1 = Microsoft.VisualBasic.Left(strPart, i - 1)
        partSet(0) = temp1
        partSet(1) = Microsoft.VisualBasic.Right(strPart, Len(strPart) - i - 2)

        partSets.Add(partSet)

    End Sub
    ''' <summary>
    ''' Parses "child@-&gt;parent@-&gt;field" into the next partArray row. Rows beyond index 200 do
    ''' not fit the array.
    ''' </summary>
    Private Sub analyseBom(ByVal strBom As String)
        Dim lpartname, parentName, temp1, temp2 As String
        Dim i As Integer
        i = InStr(strBom, "@->", CompareMethod.Text)
        lpartname = Microsoft.VisualBasic.Left(strBom, i - 1)
        temp2 = Microsoft.VisualBasic.Right(strBom, Len(strBom) - i - 2)
        i = InStr(temp2, "@->", CompareMethod.Text)
        parentName = Microsoft.VisualBasic.Left(temp2, i - 1)
        temp1 = Microsoft.VisualBasic.Right(temp2, Len(temp2) - i - 2)

        partArray(partArrayNum, 0) = lpartname
        partArray(partArrayNum, 1) = parentName
        partArray(partArrayNum, 2) = temp1
        partArrayNum = partArrayNum + 1
    End Sub

    ''' <summary>
    ''' Two passes: first it uploads each part file and any drawing found next to it to the chosen
    ''' folder, then it writes the parent/child links from partArray. A failed upload or link ends
    ''' the method at that point.
    ''' </summary>
    Private Sub UploadFileToWk2(ByVal partSets As Collection, ByVal partArray(,) As String, ByVal partArrayName As Integer)
        Dim partname As String
        Dim filename As String
        Dim i As Integer
        Dim temp1, temp2 As String
        Dim bDoc, bAsm As Boolean
        bAsm = False
        bDoc = False
        Dim docFilename, drwFilename As String


        Try
            Dim rootId As Integer
            rootId = GetRootId()
            Dim fSelectingFolder As New FrmSelFolder
            fSelectingFolder.RootId = rootId
            fSelectingFolder.ShowDialog()
            ' Cancel or an empty selection returns before any upload.
            If fSelectingFolder.bCancel = True Then
                Exit Sub
            End If
            If fSelectingFolder.SelId = 0 Then
                Exit Sub
            End If
            rootId = fSelectingFolder.SelId
            fSelectingFolder.Dispose()
            ' Walks partSets in input order, so parts are uploaded in the order they appeared in
            ' the part list.
            For i = 1 To partSets.Count
                partname = CType(partSets(i), String())(0)
                filename = CType(partSets(i), String())(1)
                temp1 = Microsoft.VisualBasic.Right(filename, Len(filename) - InStrRev(filename, "\", , CompareMethod.Text))
                ' When the upload fails, the error message appears only if the returned bDoc flag
                ' is False; either way the method stops.
                If Not FileUploadFileToWk(filename, temp1, 1, "", rootId, "", bDoc) Then
                    If Not bDoc Then
                        MsgBox(ResourceComm.GetResourceInfo("M_savefile") & "【" & filename & "】" & ResourceComm.GetResourceInfo("M_ErrErrReason") + Err.Description)

                    End If
                    Exit Sub
                Else
                    If SoftUseStyle.Soft = "SOLIDWORKS" Then
                        ' Left up to and including the last dot keeps the dot, so "C:\w\a.sldprt"
                        ' becomes "C:\w\a.slddrw".
                        drwFilename = Microsoft.VisualBasic.Left(filename, InStrRev(filename, ".", , CompareMethod.Text)) & "slddrw"
                        docFilename = Microsoft.VisualBasic.Left(temp1, InStrRev(temp1, ".", , CompareMethod.Text)) & "slddrw"

                    ElseIf SoftUseStyle.Soft = "UNIGRAPHICS" Then
                        ' For UNIGRAPHICS the extension is appended rather than replaced, so
                        ' "a.prt" becomes "a.prt.cgm".
                        drwFilename = filename & ".cgm"
                        docFilename = temp1 & ".cgm"
                    ElseIf SoftUseStyle.Soft = "PROENGINEER" Then
                        ' The Pro/ENGINEER drawing path comes from GetProeDrw; the short name is
                        ' set only when that path contains a backslash.
                        drwFilename = GetProeDrw(filename)
                        If InStrRev(drwFilename, "\", , CompareMethod.Text) > 0 Then
                            docFilename = Microsoft.VisualBasic.Right(drwFilename, Len(drwFilename) - InStrRev(drwFilename, "\", , CompareMethod.Text))
                        End If
                    ElseIf SoftUseStyle.Soft = "IDEAS" Then
                        drwFilename = Microsoft.VisualBasic.Left(filename, InStrRev(filename, ".", , CompareMethod.Text)) & "mf2"
                        docFilename = Microsoft.VisualBasic.Left(temp1, InStrRev(temp1, ".", , CompareMethod.Text)) & "mf2"

                    ElseIf SoftUseStyle.Soft = "SOLIDEDGE" Then
                        drwFilename = Microsoft.VisualBasic.Left(filename, InStrRev(filename, ".", , CompareMethod.Text)) & "dft"
                        docFilename = Microsoft.VisualBasic.Left(temp1, InStrRev(temp1, ".", , CompareMethod.Text)) & "dft"
                    ElseIf SoftUseStyle.Soft = "INVENTOR" Then
                        drwFilename = Microsoft.VisualBasic.Left(filename, InStrRev(filename, ".", , CompareMethod.Text)) & "idw"
                        docFilename = Microsoft.VisualBasic.Left(temp1, InStrRev(temp1, ".", , CompareMethod.Text)) & "idw"
                        ' Inventor tries ".idw" first and falls back to ".dwg" when no ".idw" file
                        ' exists.
                        If Not My.Computer.FileSystem.FileExists(drwFilename) Then
                            drwFilename = Microsoft.VisualBasic.Left(filename, InStrRev(filename, ".", , CompareMethod.Text)) & "dwg"
                            docFilename = Microsoft.VisualBasic.Left(temp1, InStrRev(temp1, ".", , CompareMethod.Text)) & "dwg"
                        End If
                    End If
                    ' Drawings are uploaded only if the file exists; the part's short name temp1
                    ' is passed as the last string argument.
                    If My.Computer.FileSystem.FileExists(drwFilename) Then
                        If Not FileUploadFileToWk(drwFilename, docFilename, 2, "", rootId, temp1, bAsm) Then
                            If Not bAsm Then
                                MsgBox(ResourceComm.GetResourceInfo("M_savefile") & "【" & drwFilename & "】 " & ResourceComm.GetResourceInfo("M_ErrErrReason") + Err.Description)
                            End If
                            Exit Sub
                        End If
                    End If
                End If
            Next

            ' The index starts at 1, the first row under the root, and is advanced inside the Do
            ' loop. Each pass therefore handles one run of consecutive rows sharing the same
            ' parent in column 1.
            For i = 1 To partArrayNum - 1

                ' Column 0 is the child and column 1 the parent; both are turned into short file
                ' names through their paths in partSets.
                partname = partArray(i, 0)
                temp2 = partArray(i, 1)
                filename = GetFilePath(partname, partSets)
                temp1 = Microsoft.VisualBasic.Right(filename, Len(filename) - InStrRev(filename, "\", , CompareMethod.Text))
                Dim bopname As String
                Dim bopfilename As String
                bopfilename = GetFilePath(temp2, partSets)
                bopname = Microsoft.VisualBasic.Right(bopfilename, Len(bopfilename) - InStrRev(bopfilename, "\", , CompareMethod.Text))
                ' Clears the parent's stored links once, before inserting the run of children that
                ' share that parent.
                CleanPsnDocAssembly(bopname)
                Do
                    If Not InsertPsnDocAssembly(bopname, temp1) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_InsertPersonalFolderDocStructureErrReason") + Err.Description)
                        Exit Sub
                    End If
                    ' AndAlso stops partArray(i + 1, 1) from being read once i + 1 reaches
                    ' partArrayNum.
                    If i + 1 < partArrayNum AndAlso partArray(i + 1, 1) = temp2 Then
                        i = i + 1
                        partname = partArray(i, 0)
                        filename = GetFilePath(partname, partSets)
                        temp1 = Microsoft.VisualBasic.Right(filename, Len(filename) - InStrRev(filename, "\", , CompareMethod.Text))

                    Else
                        Exit Do
                    End If

                Loop
            Next
            ' The success message appears unless both the last bDoc and the last bAsm flags came
            ' back True.
            If bDoc = False Or bAsm = False Then

                MsgBox(ResourceComm.GetResourceInfo("M_savesucc"))
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_SaveToPersonalFolderErrReason") + Err.Description)

        End Try

    End Sub

    ''' <summary>
    ''' Linear, case-insensitive search by part name; when no name matches, the function returns
    ''' Nothing.
    ''' </summary>
    Private Function GetFilePath(ByVal partName As String, ByVal partSets As Collection) As String
        Dim i As Integer
        For i = 1 To partSets.Count
            If CType(partSets(i), String())(0) = partName Then
                Return CType(partSets(i), String())(1)
            End If
        Next

    End Function

#End Region
#Region "protel end"
    ''' <summary>
    ''' Passes the file chosen in FrmMain on as "&lt;OPEN&gt;@@" followed by the path, sent to this
    ''' computer without waiting for a reply.
    ''' </summary>
    Private Sub myMain_OpenFile(ByVal fileName As String) Handles myMain.OpenFile
        Dim msg As String
        msg = "<OPEN>@@" & fileName
        SendMessageNoWait(My.Computer.Name, 11031, msg)
    End Sub

    ''' <summary>
    ''' The form is filled before the empty-name check; an empty document name ends with False and
    ''' the dialog is never shown.
    ''' </summary>
    Public Function PutInPDMInterfaceForSW(ByVal DocFilename As String, ByVal BomFilename As String, ByVal ItemFileName As String, ByVal docBom As String) As Boolean Implements IFenmeNoInterface.PutInPDMInterfaceForSW
        Dim myFrmPutIn As New FrmPutIn
        myFrmPutIn.docTypeSelName = DocTypeFileName


        myFrmPutIn.strDocfilename = DocFilename
        myFrmPutIn.strBomFileName = BomFilename
        myFrmPutIn.strItemFilename = ItemFileName
        myFrmPutIn.strDocBom = docBom
        If DocFilename = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocSourcefileNotEmpty"))
            Exit Function

        End If
        myFrmPutIn.ShowDialog()
        Return myFrmPutIn.CheckInSuccess
    End Function

    Public Sub CallFrmStandardManage() Implements IFenmeNoInterface.CallFrmStandardManage

    End Sub
#End Region

    ''' <summary>
    ''' Returns the check-in flag read from the form after its dialog closes.
    ''' </summary>
    Public Function CallFrmStandardPutin(ByVal attrString As String, ByVal fileString As String) As Boolean Implements IFenmeNoInterface.CallFrmStandardPutin
        Dim myFrmStandard As New FrmStandardPutin
        myFrmStandard.AttrString = attrString
        myFrmStandard.FileString = fileString
        myFrmStandard.ShowDialog()
        Return myFrmStandard.IsChechInSuccess
    End Function

    Public Function CallFrmStandardSearch() As String Implements IFenmeNoInterface.CallFrmStandardSearch

    End Function

    ''' <summary>
    ''' Compares the given value with the id (index 0) of each document type linked to the current
    ''' program.
    ''' </summary>
    Private Function isHaveTypeName(ByVal docTypeId As String) As Boolean
        Dim bFound As Boolean = False
        Dim candiDocTypes As Collection = g_DocType.GetDocTypeByCreateSoft(SoftUseStyle.Soft)
        Dim i As Integer
        For i = 1 To candiDocTypes.Count
            If docTypeId = CType(candiDocTypes(i), String())(0) Then
                bFound = True
                Exit For
            End If
        Next
        Return bFound
    End Function

    '调用当前CAD软件对应的零件。软件集成中调用pdm零件的过程
    ''   CAD软件传递当前当前文档类型代号，返回的是零件的工作站路径和零件的fileName。
    Public Function CallFrmInstpart(Optional ByVal strPara As String = "", Optional ByVal bPara As Boolean = True) As String Implements IFenmeNoInterface.CallFrmInstpart
        ' Returns a download directory followed by "insp", or "" when nothing is selected, a check
        ' fails or a download fails. bPara True queries the folder named by strPara; False queries
        ' "std" for standard parts.
        Dim folder As Collection

        Dim ofileTime, dirInsp As String 'ofileTime返回标准件实例的文件时间，dirInsp返回出库文件的路径
        Dim folderInfos As String() '文件夹的信息，只所以定义为数组主要是为了方便。
        Dim partDocTypeName As String   '零件的类型 
        Dim docModule As String    '零件所在模块的名称
        Dim docVer As Integer
        Dim docId As String
        CallFrmInstpart = ""
        dirInsp = ""
        ofileTime = ""

        If bPara = True Then
            folder = QueryFolder(strPara, True)
        Else
            folder = QueryFolder("std", True)
        End If

        ' QueryFolder returning Nothing means no selection; only the first selected item is used.
        If Not (folder Is Nothing) Then

            folderInfos = CType(folder.Item(1), String())

            If bPara = True Then
                docModule = folderInfos(3)
                partDocTypeName = folderInfos(6)
                ' A part-master record downloads its first linked document file; if the part has
                ' no files, nothing is returned but "".
                If docModule = "PartMaster" Then
                    Dim fileInfos As Collection = GetPartDocFile(folderInfos(10), folderInfos(1))
                    If fileInfos.Count > 0 Then

                        Dim fileInfo As String() = CType(fileInfos(1), String())
                        If DownLoadDoc(fileInfo(0), "", fileInfo(3), fileInfo(4), dirInsp) Then
                            SaveToLog(folderInfos(10), fileInfo(1), "PartMaster", g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_CopyT"))
                            Return dirInsp & "insp"
                        Else
                            MsgBox(ResourceComm.GetResourceInfo("M_DownLoadImgDocFail"))
                            Exit Function
                        End If
                    End If
                Else
                    ' Non-part records are inserted only into three-dimensional programs and only
                    ' for three-dimensional document types.
                    If (SoftUseStyle.IsTwoDimension = True) Or (Not g_DocType.Is3DType(docModule)) Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_ThisFeatureOnlyAppliesToThreeDimensionalImgdoc") & "　")
                        Exit Function
                    Else


                        If Not isHaveTypeName(docModule) Then
                            MsgBox(ResourceComm.GetResourceInfo("M_WillInsertNotSameToCurrentOperImgDocTypeNoInsert"))
                            Exit Function
                        End If
                        If DownLoadDoc(folderInfos(10), folderInfos(0), folderInfos(1), docModule, dirInsp) Then
                            SaveToLog(folderInfos(0), folderInfos(0), folderInfos(6), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_CopyT"))
                            Return dirInsp & "insp"
                        Else
                            MsgBox(ResourceComm.GetResourceInfo("M_DownLoadImgDocFail"))
                            Exit Function
                        End If
                    End If
                End If
            Else
                ' Standard parts use their newest version and must match the drawing type chosen
                ' at login. The returned text places "*" and the file time between the directory
                ' and "insp".
                GetStandardPartInstance(folderInfos(10), ofileTime, docId, partDocTypeName)
                docVer = GetDocNewVer(docId, True)
                If partDocTypeName <> DocTypeFileName Then
                    MsgBox(ResourceComm.GetResourceInfo("M_WillInsertNotSameToCurrentOperImgDocTypeNoInsert"))
                    Exit Function
                End If
                If DownLoadDoc(docId, docId, docVer.ToString, DocTypeId, dirInsp) Then
                    SaveToLog(docId, docId, DocTypeFileName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_CopyT"))
                    Return dirInsp & "*" & ofileTime & "insp"
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_DownLoadImgDocFail"))
                    Exit Function
                End If
            End If


        End If
    End Function

    ''处理文档与零件的配置关系，返回是否处理成功
    ''strStructor = "1,docID,partId,@->true<@->0<@->23<$@$>2,docid,partid,@->true<@->0<@->23<$@$>2,docid,partid<@->true<@->0<@->23<$@$>"
    Public Function DealWithDocStructor(ByVal strStructor As String) As Boolean Implements IFenmeNoInterface.DealWithDocStructor
        ' Records are separated by "<$@$>", and each one is handed to AnalyseDocRel.
        Dim temp As String
        Dim iDel As Integer

        iDel = InStr(strStructor, "<$@$>", CompareMethod.Text)
        temp = strStructor
        Dim strRel As String
        While iDel > 0
            strRel = Microsoft.VisualBasic.Left(temp, iDel - 1)
            AnalyseDocRel(strRel)
            temp = Microsoft.VisualBasic.Right(temp, Len(temp) - iDel - 4)
            iDel = InStr(temp, "<$@$>", CompareMethod.Text)
        End While
        strRel = temp
        ' The text after the last separator is parsed as a record too, so it must be complete.
        AnalyseDocRel(strRel)
        ' Returns True whenever parsing finishes; the result of each DealWithDocToSWDoc call is
        ' not checked.
        Return True
    End Function

    ''分析字符串，参数分别为 文档号，零件号，文档号与零件号的顺序，是否处理零件
    Private Sub AnalyseDocRel(ByVal strDocRel As String)
        ' A record has four "@->" fields: docId, partId, an order field and a part flag.
        ' "D1@->P1@->partId@->false" gives DealWithDocToSWDoc("D1", "P1", 0);
        ' "D1@->P1@->doc@->true" gives ("P1", "D1", 1).
        Dim docId, partId, temp1, DealPart, DealDoc As String
        Dim bomFlag, iDel As Integer

        iDel = InStr(strDocRel, "@->", CompareMethod.Text)
        docId = Microsoft.VisualBasic.Left(strDocRel, iDel - 1)

        temp1 = Microsoft.VisualBasic.Right(strDocRel, Len(strDocRel) - iDel - 2)
        iDel = InStr(temp1, "@->", CompareMethod.Text)
        partId = Microsoft.VisualBasic.Left(temp1, iDel - 1)

        temp1 = Microsoft.VisualBasic.Right(temp1, Len(temp1) - iDel - 2)
        iDel = InStr(temp1, "@->", CompareMethod.Text)
        DealDoc = Microsoft.VisualBasic.Left(temp1, iDel - 1)
        temp1 = Microsoft.VisualBasic.Right(temp1, Len(temp1) - iDel - 2)
        DealPart = temp1

        ' Only the text "false", in any case, gives 0; any other value gives 1.
        If DealPart = "false" Then
            bomFlag = 0
        Else
            bomFlag = 1
        End If
        If DealDoc = "partId" Then
            DealWithDocToSWDoc(docId, partId, bomFlag)
        Else
            DealWithDocToSWDoc(partId, docId, bomFlag)
        End If
    End Sub

    ''判断文件是否为装配文件
    Private Function IsPartOrAsm(ByVal strFileName As String) As Boolean
        ' Returns True only when the text after the last dot equals "iam" in any case, for example
        ' "C:\a\top.IAM".
        Dim bResult As Boolean = False
        Dim lpartExtName As String

        Dim lasmExtName As String
        lpartExtName = "ipt"
        lasmExtName = "iam"

        If strFileName = "" Then Exit Function
        ' A name whose only dot is the first character counts as not an assembly. A name with no
        ' dot is compared whole, because LastIndexOf returns -1 and Substring starts at 0.
        If strFileName.LastIndexOf(".") = 0 Then Exit Function

        lpartExtName = strFileName.Substring(strFileName.LastIndexOf(".") + 1)

        If lpartExtName = lasmExtName Then
            bResult = True
        Else
            bResult = False
        End If
        Return bResult
    End Function

    ''' <summary>
    ''' Appends a pair only if the same id and file are not already stored.
    ''' </summary>
    Private Sub addDocArray(ByVal strDocID As String, ByVal strFileName As String)
        Dim i As Integer
        Dim bExists As Boolean

        For i = 0 To docArrayNum - 1 Step 1
            If docArray(i, 0) = strDocID And docArray(i, 1) = strFileName Then
                ' bExists is True when the same id and file pair is already stored, and the
                ' duplicate is then skipped. docArray holds 201 entries.
                bExists = True
                Exit For
            End If
        Next
        If Not bExists Then
            docArray(docArrayNum, 0) = strDocID
            docArray(docArrayNum, 1) = strFileName

            docArrayNum = docArrayNum + 1
        End If
    End Sub

    Private Function DealWithAsmDoc() As Boolean
        Dim bResult As Boolean = False
        Dim i As Integer
        ' Walks stored entries from last to first, so with three entries the indices run 2, 1, 0.
        ' The returned value is from the last call made, which is for index 0.
        For i = docArrayNum To 1 Step -1
            Dim strDocID As String = docArray(i - 1, 0)
            Dim strFileName As String = docArray(i - 1, 1)

            bResult = DealWhitDocFile(strDocID, strFileName, False)
        Next
        Return bResult
    End Function
    ''' <summary>
    ''' Records are "docId@-&gt;file", separated by "&lt;&amp;&amp;&gt;". Non-assembly files are
    ''' handled while parsing; ".iam" files are collected and handled afterwards in reverse order.
    ''' </summary>
    Public Function DealWithDocFiles(ByVal strDocFiles As String) As Boolean Implements IFenmeNoInterface.DealWithDocFiles
        Dim temp As String
        Dim iDel As Integer
        Dim bSucc As Boolean = False
        ' The collected assemblies are reset on each call, so nothing carries over from an earlier
        ' call.
        ReDim docArray(200, 1)
        docArrayNum = 0
        iDel = InStr(strDocFiles, "<&&>", CompareMethod.Text)
        temp = strDocFiles
        Dim strRel As String
        While iDel > 0
            strRel = Microsoft.VisualBasic.Left(temp, iDel - 1)
            AnalyseDocFile(strRel)
            temp = Microsoft.VisualBasic.Right(temp, Len(temp) - iDel - 3)
            iDel = InStr(temp, "<&&>", CompareMethod.Text)
        End While
        strRel = temp
        AnalyseDocFile(strRel)
        ' Success is taken from the assembly pass alone, so input without any ".iam" file returns
        ' False and shows no message.
        If docArrayNum > 0 Then
            bSucc = DealWithAsmDoc()
        End If
        If bSucc Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgdocUploadSucc"))
        End If
        Return bSucc

    End Function
    ''' <summary>
    ''' Its return value is discarded by DealWithDocFiles.
    ''' </summary>
    Private Function AnalyseDocFile(ByVal strDocFile As String) As Boolean
        Dim bSucc As Boolean = False
        Dim strDocID, strFile As String
        Dim iDel As Integer

        iDel = InStr(strDocFile, "@->", CompareMethod.Text)
        strDocID = Microsoft.VisualBasic.Left(strDocFile, iDel - 1)
        strFile = Microsoft.VisualBasic.Right(strDocFile, Len(strDocFile) - iDel - 2)

        If IsPartOrAsm(strFile) Then
            addDocArray(strDocID, strFile)
        Else
            bSucc = DealWhitDocFile(strDocID, strFile, False)
        End If

        Return bSucc
    End Function

    ''登出函数，结束程序应该调用此函数登出，否则会影响PDM文档的正常使用
    Public Function CallQuit() As Boolean Implements IFenmeNoInterface.CallQuit
        ' Must be called when the host ends, so the user is set offline and the listener and timer
        ' are stopped.
        Return LoginOff()
    End Function

    Private Function LoginOff() As Boolean
        Dim result As Boolean = False

        Dim strSoftName As String = SoftUseStyle.Soft
        Dim res As Boolean

        ' Answering No changes nothing and returns False.
        If MsgBox(ResourceComm.GetResourceInfo("M_ConfirmExit"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ''将用户置于离线状态
            SetPersonUsedHost(g_PdmSystem.CurUser, "")

            ' The stored Soft name is mapped back to its login type; "PROTEL" and "OTHER" have no
            ' case, so res stays False for them.
            Select Case strSoftName
                Case "AUTOCAD"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeAutoCAD)
                Case "SOLIDWORKS"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeSolidWorks)
                Case "CATIA"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeCatia)
                Case "CAXA"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeCAXA)
                Case "IDEAS"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeIdeas)
                Case "INVENTOR"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeInventor)
                Case "MDS"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeMDS)
                Case "MECHANICAL"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeMechanical)
                Case "MSEXCEL"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeMSEXCEL)
                Case "MSWORD"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeMSWORD)
                Case "PROENGINEER"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeProE)
                Case "SOLIDEDGE"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeSolidEdge)
                Case "UNIGRAPHICS"
                    res = UilCommFunc.UnLogin(PDMGlobal.LoginType.LoginTypeUnigraphics)

            End Select
            ' The null-conditional call stops the listener only if DoListen created one.
            listener?.Stop()
            sendMessageTimer.Dispose()

            result = res

        End If

        Return result
    End Function

    ''' <summary>
    ''' Opens the folder form non-modally and returns without setting a value, so the result is
    ''' Nothing.
    ''' </summary>
    Public Function CallfolderQuery() As String Implements IFenmeNoInterface.CallfolderQuery
        Dim frmFolder As New FrmFolderManage
        frmFolder.FolderName = ResourceComm.GetResourceInfo("d")
        frmFolder.FolderType = 0
        frmFolder.IsCalledByIntegration = True
        frmFolder.Show()
    End Function

    '' used for SolidEdge customer
    Public Function GetPartCode() As String Implements IFenmeNoInterface.GetPartCode
        ' Builds "label<$@$>value" pairs joined by "<&&>": part id, then name, then each
        ' "name:value" entry from the ';'-separated attribute text. For id "P1", name "Bolt" and
        ' attributes "M:Steel", the result ends with "P1<&&>…Bolt<&&>M<$@$>Steel".
        Dim attrItem, attrValue As String
        Dim k As Integer
        Dim attribute As String = ""
        Dim attrsPars As String = ""
        Dim itemAttr As String = ""
        Dim attrStr As String = ""
        Dim attrCollection As Collection
        Dim parts As String()
        Dim partInfo As String()

        Try
            ' Index 0 of the first selected part is the id, index 2 the name and index 5 the
            ' attribute text.
            attrCollection = QueryFolder("PartMaster", True)
            If Not (attrCollection Is Nothing) Then
                partInfo = CType(attrCollection(1), String())
                attribute = partInfo(5)
                attrItem = ResourceComm.GetResourceInfoReplace("C_partid") & "<$@$>" & partInfo(0) & "<&&>"
                attrValue = ResourceComm.GetResourceInfoReplace("C_LName") & "<$@$>" & partInfo(2) & "<&&>"
                attrsPars = attrItem & attrValue

                If attribute <> "" Then
                    parts = Split(attribute, ";")
                    For k = 0 To parts.Length - 1
                        itemAttr = ""
                        attrValue = ""
                        ' An entry with no ':' makes index 1 out of range. The exception is caught
                        ' below, so the whole result becomes "".
                        itemAttr = Split(parts(k), ":")(0)
                        attrValue = Split(parts(k), ":")(1)
                        attrStr = itemAttr & "<$@$>" & attrValue & "<&&>"
                        attrsPars = attrsPars & attrStr

                    Next
                End If


                ' Cuts at the last "<&&>", which is the trailing separator added after the final
                ' pair.
                If InStrRev(attrsPars, "<&&>", , CompareMethod.Text) > 0 Then
                    attrsPars = Microsoft.VisualBasic.Left(attrsPars, InStrRev(attrsPars, "<&&>", , CompareMethod.Text) - 1)
                End If

            End If
            Return attrsPars
        Catch ex As Exception
            ' Any failure returns an empty string, not a partial list.
            Return ""
        End Try
    End Function


End Class
