' Shows up to four objects side by side for comparison, each in its own pane inside GbMain. A drag
' from a pane's tree (Tv_ItemDrag) or a call to LoadObject fills the pending fields m_cmpid,
' m_cmpVer, m_cmptype and m_cmpSource. A drop or LoadObject then calls ShowObject, which resolves
' the file type, downloads into a per-pane temp folder and picks a display kind. ShowObject then
' builds the pane (AllocateCtlToObj), lays out the grid (AdjustDispWndw), fills the pane
' (AllocLinkToCtl or LoadTree) and clears the pending fields (UpDateParameter). Each pane's
' GroupBox Tag holds its grid position, and cmpTotalCNT counts panes; closing a pane frees it,
' renumbers the remaining tags and lays the grid out again.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Browser
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' Child order inside each pane matters because handlers reach siblings by index. A browser pane
''' holds the PDMBrowser, a label, then the background and close buttons. A tree pane holds the
''' tree, the date check box, the date picker, the configuration check box, then the configuration,
''' refresh and close buttons.
''' </summary>
Public Class FrmViewCompare

    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '总共有四个比较窗口，从一开始按由上到下的顺序给予索引值
    '序号   源       内容
    '0      本地文件   
    '1      工作区   
    '2      检出任务  
    '3      文档查询  
    '4      零件查询  

    'cmpType/cmpSource/cmpid/cmpver/cmpTotalCnt/cmpPos/curTVIndex 是全程变量
    'cmpPos是目的比较窗口的位置
    '当从工作区/本地文件树中拖动或双击出相应的Node时，将cmpType/cmpSource/cmpid/cmpver赋值，然后画cmpTotalCnt+1个GroupBox将其中一个作为目的比较窗口
    '在比较窗口的拖放事件完成之后，调用LoadObject完成故障树的装入，然后调用ShowComObject将对象Show出来。
    '至此为一个比较窗口的整个显示过程。先判断cmpTotalCnt是否大于3，如果是则不能再拖放
    '拖放事件完成后 cmpType/cmpSource/cmpid/cmpver变量清零。cmpTotalCnt加一，
    '关闭一个窗口 cmpTotalCnt减1，并释放资源，free掉相应的控件，重排其他的窗口位置 
    '****************************************
    'cmpTotalCnt是总共的比较窗口个数 4个
    'cmpH/cmpW 自适应所有打开的对比窗口
    '不管是添加一个窗口则 cmpTotalCnt加一 关闭一个窗口则减一，利用cmpTotalCnt来控制窗口的位置及大小 
    'cmpTotalCnt从零开始技术

    Const cmpLocal = 0
    Const cmpWRKOBJ = 1
    Const cmpEXMTASK = 2
    Const cmpDOCFIND = 3
    Const cmpPARTFIND = 4

    ''' <summary>
    ''' Display kinds returned by AdjustShwCtl and consumed by AllocateCtlToObj and AllocLinkToCtl.
    ''' Only cmpPDMV and cmpTREEVIEW build a pane. cmpOUTER means the file was handed to an outside
    ''' program and no pane is made; the remaining kinds fall into empty Case branches.
    ''' </summary>
    Const cmpKMGYK = 0
    Const cmpAUTOVUE = 1
    Const cmpTREEVIEW = 2
    Const cmpLISTVIEW = 3
    Const cmpOLE = 4
    Const cmpMDS = 5
    Const cmpSW = 6
    Const cmpCAXA = 7
    Const cmpPDMV = 8
    Const cmpOUTER = 9
    ''' <summary>
    ''' Number of panes currently in GbMain, from 0 to 4. It is also the Tag and name suffix given
    ''' to the next pane, and AllocLinkToCtl and ShowObject address the newest pane as
    ''' GbMain.Controls(cmpTotalCNT - 1).
    ''' </summary>
    Dim cmpTotalCNT As Integer    '窗口总数
    ''' <summary>
    ''' Pending object for the next drop. Tv_ItemDrag and LoadObject set it, and UpDateParameter
    ''' clears it after each pane is built, so a later drop without a fresh drag fails LegalChk.
    ''' </summary>
    Dim m_cmptype As String
    Dim m_cmpSource As Integer
    ''' <summary>
    ''' The properties only wrap the m_ fields, so writes through cmpid, cmpType, cmpVer and
    ''' cmpSource change the same pending state that the handlers touch directly; LoadTree and
    ''' GetIDandVER go through these properties.
    ''' </summary>
    Friend Property cmpid() As String
        Get
            cmpid = m_cmpid
        End Get
        Set(ByVal Value As String)
            m_cmpid = Value
        End Set
    End Property
    Friend Property cmpType() As String
        Get
            cmpType = m_cmptype
        End Get
        Set(ByVal Value As String)
            m_cmptype = Value
        End Set
    End Property
    Friend Property cmpVer() As Integer
        Get
            cmpVer = m_cmpVer
        End Get
        Set(ByVal Value As Integer)
            m_cmpVer = Value
        End Set
    End Property
    Friend Property cmpSource() As Integer
        Get
            cmpSource = m_cmpSource
        End Get
        Set(ByVal Value As Integer)
            m_cmpSource = Value
        End Set
    End Property
    Dim m_cmpid As String
    Dim m_cmpVer As Integer
    Dim curTVIndex As Integer '存放到cmpTotalCnt
    '零件族显示标签
    Dim groupPartTag As String
    Dim groupPartName As String
    '功能部件显示标签
    Dim funcPartTag As String
    Dim funcPartName As String
    Dim partID As String
    Dim partVer As Integer

    ''' <summary>
    ''' IsInitializing stays True while the designer code runs, so FrmViewCompare_SizeChanged
    ''' ignores the resizes caused by InitializeComponent.
    ''' </summary>
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    '示意图
    '         左                                        右
    '0 标签控件                                    0 按钮控件 "背景”
    '1 树控件 或者 Browser控件                      1 按钮控件 "关闭“    
    Private Sub ShowCtl(ByVal browserCtl As Object, ByVal fileName As String, _
                        ByVal isAttFile As Boolean, ByVal viewWith As PDMBrowser.BrowserType, _
                        ByVal DrwLocal As String, ByVal Is3D As Boolean, ByVal BackGround As Color)

        ' Every property is set before ShowFile at the end, so the browser sees the file names,
        ' viewer types and attachment settings when it loads.
        Try
            With CType(browserCtl, PDMBrowser)

                .BrowserFileName = fileName
                .IsAttFile = isAttFile
                .BkColor = BackGround
                .ShowAuxToolbar = True
                .ShowToolBar = True
                ' A viewWith of 0 is passed on unchanged, so the browser keeps its default viewer
                ' when the file type names no viewer control.
                If viewWith = 0 Then
                    .BrowserTypeSelect = 0
                Else
                    .BrowserTypeSelect = viewWith
                End If

                '如果附属文件存在

                If DrwLocal <> "" Then
                    ' An attached drawing exists only when ShowObject found one and built its
                    ' local path; its viewer type follows the main file's.
                    If viewWith = 0 Then
                        .AttBrowserTypeSelect = 0
                    Else
                        .AttBrowserTypeSelect = viewWith
                    End If
                    .BrowserAttFileName = DrwLocal
                    .ShowAttFile = True
                    ' For a non-3D view the main file is also flagged as attached, and CleanFile
                    ' is turned off so the downloaded files stay in place.
                    If Is3D = False Then .IsAttFile = True
                    .CleanFile = False
                Else
                    .ShowAttFile = False
                End If

                .FontPath = UilCommFunc.GetMDSFontPath()
                ' The font folder comes from the shared UI helpers and must be set before ShowFile
                ' renders text.
                .ShowFile()

            End With

        Catch ex As Exception

            MsgBox(ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' 比较方法
    ''' </summary>
    ''' <param name="id">文档id</param>
    ''' <param name="type">文档类型</param>
    ''' <param name="ver">版本号</param>
    ''' <param name="source">源</param>
    ''' <remarks></remarks>
    Public Sub LoadObject(ByVal id As String, ByVal type As String, ByVal ver As Integer, ByVal source As Integer)
        ' Public entry for showing one object without a drag. It loads the pending fields and
        ' applies the same checks as a drop. An illegal argument set or an object already shown in
        ' a pane ends the call silently.
        cmpid = id
        cmpType = type
        cmpVer = ver
        cmpSource = source
        ' LegalChk needs non-empty type and id, a source between 0 and 4 and a version above 0, so
        ' for example a version of 0 is rejected.
        If Not Me.LegalChk(cmpType, cmpSource, cmpid, cmpVer) Then Exit Sub
        If IsObjectExist(cmpid, cmpVer, cmpType) Then Exit Sub
        ShowObject()
    End Sub
    ''' <summary>
    ''' Flags and the date text are shared by all panes; ChkDate_Click and DtpDate_LostFocus
    ''' overwrite them whichever pane raised the event.
    ''' </summary>
    Dim isProduct As Boolean
    ''' <summary>
    ''' One configuration object serves every tree pane: LoadTree re-initialises it and hands the
    ''' same instance to each tree.
    ''' </summary>
    Dim ObjCfg As New ConfigurationCondition
    Dim isCfg As Boolean
    Dim isDate As Boolean
    Dim strDate As String
    Dim isDocDate As Boolean
    ''' <summary>
    ''' Background colour as an OLE colour value. It is read from the per-user registry in InitMe,
    ''' changed by CmdBackColor_Click, and written back when a browser pane is closed.
    ''' </summary>
    Dim m_BackColor As Long
    Dim colTmp As Collection
    Dim rows As Integer
    Dim cols As Integer
    ''' <summary>
    ''' Width and height of one grid cell, recomputed by AdjustDispWndw from the pane count.
    ''' </summary>
    Dim cmpH, cmpW As Integer
    ''' <summary>
    ''' File type of the object being shown. It is a field, so when ShowObject finds neither a type
    ''' id nor an extension it keeps the type of the previous object.
    ''' </summary>
    Dim fType As PDMGlobal.pdmfileType
    Dim drwLocalFile As String
    ''' <summary>
    ''' Position and Tag of a pane being replaced by a drop. GbShow_DragDrop saves them before
    ''' freeing the pane, and AdjustDispWndw gives them to the new pane.
    ''' </summary>
    Dim originalLeft As Integer
    Dim originalTop As Integer
    Dim originalTag As String = ""
    ''' <summary>
    ''' One temp folder per shown file. ShowObject grows the array by one slot on every call, before
    ''' filling it, so slot 0 stays unused and FormClosed starts from 1.
    ''' </summary>
    Dim tempDir(0) As String
    Dim tmpFile As String

    Private Sub FrmViewCompare_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Resume Next keeps the cleanup going when a folder is locked or already gone, so the
        ' remaining folders are still deleted.
        On Error Resume Next
        Dim i As Integer
        For i = 1 To UBound(tempDir)
            If IO.Directory.Exists(tempDir(i)) Then
                IO.Directory.Delete(tempDir(i), True)
            End If
        Next
        '退出时注意删除临时目录
        cmpTotalCNT = 0
        ' Clears the pending object so nothing dragged before the close carries into the next use
        ' of the form.
        UpDateParameter()

    End Sub

    Private Sub FrmViewCompare_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' InitMe must run first: it sizes GbMain, and ShowObject lays panes out from GbMain's
        ' size. ShowObject here shows whatever object is still pending.
        InitMe()

        Me.CenterToScreen()
        GbMain.AllowDrop = True
        ShowObject()
        Me.Text = ResourceComm.GetResourceInfo("C_compareView")

    End Sub
    ''' <summary>
    ''' 为控件赋相应的值，并在相应的值控件显示文件！
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GbShow_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Drop onto an existing tree pane replaces that pane's object in the same grid slot.
        ' KeyState 0 means every mouse button and modifier key was released, i.e. a real drop.
        Dim tmpFile As String = ""
        Try
            '删除 本身控件，重新创建一个控件，并在其中显示相应文件
            If e.KeyState = 0 Then
                ' The same validity and duplicate checks as a new pane; on failure the existing
                ' pane is left untouched.
                If Not Me.LegalChk(m_cmptype, m_cmpSource, m_cmpid, m_cmpVer) Then Exit Sub
                If IsObjectExist(m_cmpid, m_cmpVer, m_cmptype) Then Exit Sub

                ' For a local, non-part document the file is fetched first. A failed download
                ' shows a message and keeps the old pane.
                If cmpType <> "PartMaster" AndAlso m_cmpSource = 0 Then
                    '如果下载的是工作区的文件，则要给cmpType变量复制
                    If DocCommFunc.GetFileToLocal(m_cmpid, tmpFile, CStr(m_cmpVer), False, "", "", "") = False Then
                        MsgBox(ResourceComm.GetResourceInfo("C_download") & ResourceComm.GetResourceInfo("M_file") & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If

                ' The slot's Tag, left and top are saved before the pane is disposed, because
                ' AdjustDispWndw reads them when ReplacePos is set.
                originalTag = CType(sender, GroupBox).Tag.ToString

                originalLeft = CType(sender, GroupBox).Left
                originalTop = CType(sender, GroupBox).Top
                '首先free掉原先的，在赋值新的
                '功能部件的话，要不要是同一个比较窗口不一样的功能部件呢
                FreeShwObject(originalTag)
                ' The count drops by one so that AllocateCtlToObj adds it back when the new pane
                ' is built. Example: with 3 panes, replacing slot 1 goes 3 to 2 to 3, and the new
                ' pane ends up with Tag 1.
                cmpTotalCNT = cmpTotalCNT - 1
                ShowObject(originalTag)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub FrmViewCompare_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub
    Private Sub GbShow_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' KeyState 1 means only the left button is held. Any modifier key leaves the effect at
        ' None, so the drop is refused.
        If e.KeyState = 1 Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub CmdConfigure_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the configuration status form without blocking, in view mode; the wait cursor
        ' covers only its creation.
        Dim frm As New FrmCFGStatus
        Try
            Me.Cursor = Cursors.WaitCursor
            frm.IsView = True
            frm.Show()
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub CmdRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' In a tree pane, child 1 (the date check box) carries in its Tag the text that
        ' AllocLinkToCtl stored as prefix, id, version and type. GetIDandVER parses it into cmpid
        ' and cmpVer, and LoadTree reads them.
        Try
            '通过按钮所在的groupBox的另一个子控件的Tag属性存放相应的id号及ver
            Dim MyTag As String = CType(sender, Button).Parent.Controls.Item(1).Tag.ToString
            If MyTag <> "" Then
                GetIDandVER(MyTag)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_notableversion"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Child 0 of a tree pane is the tree. Refreshing rebuilds it with the pane's current
            ' date and configuration settings.
            LoadTree(CType(CType(sender, Button).Parent.Controls.Item(0), CustomProductTreeView))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' 设置背景颜色
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CmdBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The chosen colour is applied to child 0, the PDMBrowser, and kept as an OLE value in
            ' m_BackColor, so closing a browser pane saves it for later panes.
            DialogColor.AllowFullOpen = True
            DialogColor.ShowHelp = True
            DialogColor.ShowDialog()
            Dim ColorSb As New System.Drawing.ColorConverter
            'Browser 都是放在第一个位置的
            CType(CType(sender, Button).Parent.Controls.Item(0), PDMBrowser).BkColor = DialogColor.Color
            m_BackColor = Drawing.ColorTranslator.ToOle(DialogColor.Color)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try


    End Sub
    Private Sub ChkConfigure_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Child 4 of a tree pane is the configuration button. LoadTree reads whether it is
            ' enabled to choose between a configuration specification and plain conditions.
            If TypeOf sender Is CheckBox Then
                If CType(sender, CheckBox).Checked = True Then
                    CType(sender, CheckBox).Parent.Controls.Item(4).Enabled = True
                    isCfg = True
                Else
                    CType(sender, CheckBox).Parent.Controls.Item(4).Enabled = False
                    isCfg = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' 拖动树节点，然后释放
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Tv_ItemDrag(ByVal sender As Object, _
                            ByVal e As System.Windows.Forms.ItemDragEventArgs)
        ' Only left-button drags start a comparison. The node Tag begins with a three-letter kind,
        ' and each kind fills the pending fields differently before the drag starts.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim myPos As Integer
            Dim mytmpKey As String
            Try
                ' An empty Tag marks a node that cannot be compared, so no drag is started.
                mytmpKey = Trim(CType(CType(e, System.Windows.Forms.ItemDragEventArgs).Item, System.Windows.Forms.TreeNode).Tag.ToString)
                If mytmpKey = "" Then
                    Exit Sub
                End If

                ' Folders are never dragged. Document, part and product keys carry an id and a
                ' version separated by "__".
                Dim subType As String = Microsoft.VisualBasic.Left(mytmpKey, 3)
                Select Case subType
                    Case "fld"  '文件夹
                        Exit Sub
                    Case "doc"  '文档
                        ' Mid from position 6 drops the first five characters, the kind and its
                        ' separator. For example, doc__A1__2 becomes A1__2, giving id A1 and
                        ' version 2. The document type comes from the second "__" field of the
                        ' node Name.
                        mytmpKey = Mid(mytmpKey, 5 + 1, Len(mytmpKey) - 5)
                        m_cmpVer = CInt(Split(mytmpKey, "__")(1))
                        m_cmpid = Split(mytmpKey, "__")(0)
                        m_cmptype = Split(CType(CType(e, System.Windows.Forms.ItemDragEventArgs).Item, System.Windows.Forms.TreeNode).Name, "__")(1)
                        m_cmpSource = cmpLocal
                    Case "grp"
                        groupPartTag = mytmpKey
                        m_cmpVer = 1
                        m_cmpid = "****"
                        cmpType = "PartMaster"
                        m_cmpSource = cmpLocal
                    Case "fun"
                        funcPartTag = mytmpKey
                        myPos = mytmpKey.LastIndexOf("_")
                        m_cmpVer = CInt("%%%%")
                        m_cmpid = "@@@@"
                        cmpType = "PartMaster"
                        m_cmpSource = cmpLocal
                    Case "prt"
                        ' Parts are marked PartMaster, which later makes ShowObject choose a tree
                        ' pane and skip any file download.
                        cmpType = "PartMaster"
                        mytmpKey = Mid(mytmpKey, 5 + 1, Len(mytmpKey) - 5)
                        m_cmpVer = CInt(Split(mytmpKey, "__")(1))
                        m_cmpid = Split(mytmpKey, "__")(0)
                        m_cmpSource = cmpLocal
                    Case "prd"
                        '比较产品设计树
                        cmpType = "prd"
                        ' Product keys are split as they stand, without dropping the
                        ' five-character prefix first, and ShowObject shows them in a tree pane
                        ' like parts.
                        m_cmpVer = CInt(Split(mytmpKey, "__")(1))
                        m_cmpid = Split(mytmpKey, "__")(0)
                        m_cmpSource = cmpLocal
                End Select
                ' The node itself is the drag data. The drop handlers ignore it and use the
                ' pending fields set above.
                CType(sender, CustomProductTreeView).DoDragDrop(e.Item, DragDropEffects.Move Or DragDropEffects.Copy)
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub DtpDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the picked date, to the minute, in the shared strDate whenever a date picker loses
        ' focus; ChkDate_Click clears it when the date box is unchecked.
        strDate = Format(CType(sender, DateTimePicker).Value, "yyyy-MM-dd HH:mm").ToString
    End Sub
    ''' <summary>
    ''' 比较窗口的拖放事件
    ''' 如果拖放是在Datagrid完成，transferdata回事个对象集合，包括零件ID,版本，附属文件的ID，文档名
    ''' 如果是拖放是在树型控件的话则，transferdata是 类型 ID Ver
    ''' </summary>
    ''' <param name="sender">目标控件</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GbMain_DragDrop(ByVal sender As Object, _
                          ByVal e As System.Windows.Forms.DragEventArgs) Handles GbMain.DragDrop
        Dim tmpFile As String = ""
        Try
            ' A drop onto the free area of GbMain adds a new pane. The pending fields must be
            ' legal and must not match a pane already shown.
            If e.KeyState = 0 Then
                Me.Cursor = Cursors.Default
                If Not Me.LegalChk(cmpType, m_cmpSource, m_cmpid, m_cmpVer) Then Exit Sub
                If IsObjectExist(m_cmpid, m_cmpVer, cmpType) Then Exit Sub


                ' For a local document a download is tried first. A failure here ends the drop
                ' silently, while an exception shows the download-failed message below.
                If LCase(cmpType) <> LCase("PartMaster") AndAlso m_cmpSource = cmpLocal Then
                    '如果下载的是工作区的文件，则要给cmpType变量复制
                    If DocCommFunc.GetFileToLocal(m_cmpid, tmpFile, CStr(m_cmpVer), False, "", "", "") = False Then
                        Exit Sub
                    End If
                End If
                ' Four panes is the limit; a fifth drop is ignored without a message.
                If cmpTotalCNT >= 4 Then Exit Sub
                ShowObject()
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("C_download") & ResourceComm.GetResourceInfo("M_file") & ResourceComm.GetResourceInfo("M_fail"), MsgBoxStyle.Information)
        End Try


    End Sub

    Private Sub GbMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles GbMain.DragEnter
        ' Same rule as the pane drop target: only a plain left-button drag is accepted.
        If e.KeyState = 1 Then
            e.Effect = DragDropEffects.Move
        End If

    End Sub
    ''' <summary>
    ''' 比较窗口的显示，只是显示对象，不立即赋值控件 比较窗口的大小与总的比较窗口的个数来定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowObject(Optional ByVal ReplacePos As Integer = -1)
        ' Builds one pane for the pending object. ReplacePos is -1 for a new pane, or the slot Tag
        ' when GbShow_DragDrop replaces a pane. The order is: resolve the type, download, choose
        ' the display kind, create the controls, lay them out, fill them, then clear the pending
        ' fields.
        Dim extName As String
        Dim fileTypeId As String = ""
        Dim fPos As Integer
        Dim curTVIndex As Integer
        Try
            tmpFile = ""
            ' The temp-folder array grows before the limit check, so even a refused call adds an
            ' empty slot.
            ReDim Preserve tempDir(UBound(tempDir) + 1)
            If cmpTotalCNT >= 4 Then Exit Sub
            '增加一个控件，一个grooupBox，并调整Columns与Rows
            Select Case cmpType
                ' Parts and products need no download and always get a tree pane.
                Case "PartMaster", "prd" '零件无需关闭
                    curTVIndex = cmpTREEVIEW
                Case Else
                    '根据ClassID与Ver找到fileTypeId
                    fileTypeId = Define.g_FileType.GetFileTypeId(cmpType, m_cmpid, CStr(m_cmpVer))
                    ' When no file type id is registered for the object, the extension after the
                    ' last dot of the id is used instead. For example, id part.abc gives extension
                    ' abc. An id without a dot leaves fType unchanged.
                    If fileTypeId = "" Then
                        fPos = InStrRev(m_cmpid, ".")
                        If fPos <> 0 Then
                            extName = Mid(m_cmpid, fPos + 1)
                            fType = Define.g_FileType.GetFileType(extName, "ext")
                        End If
                    Else
                        fType = Define.g_FileType.GetFileType(fileTypeId, "fileid")
                    End If
                    '为每个文件创建一个临时目录
                    tempDir(UBound(tempDir)) = Define.g_PdmSystem.TempFolder & "\" & "tempfile" & Guid.NewGuid().ToString("N")
                    ' A fresh GUID-named folder under the system temp folder keeps files of equal
                    ' names from different panes apart. FormClosed deletes these folders.
                    If Not (My.Computer.FileSystem.DirectoryExists(tempDir(UBound(tempDir)))) Then
                        My.Computer.FileSystem.CreateDirectory(tempDir(UBound(tempDir)))
                    End If
                    ' 3D types download the whole file set, attachments included when the type
                    ' says so. The branches differ only in the eighth argument, which is False for
                    ' just one creating application.
                    If Define.g_DocType.Is3DType(cmpType) Then
                        If fType.createSoft = "SOLIDWORKS" Then
                            tmpFile = DocCommFunc.DownAllFileToLocal(m_cmpid, CStr(m_cmpVer), False, fType.isAttach, fType.attachView, tempDir(UBound(tempDir)), True, False, cmpType)
                        ElseIf fType.createSoft.ToLower = "solidedge" Then
                            tmpFile = DocCommFunc.DownAllFileToLocal(m_cmpid, CStr(m_cmpVer), False, fType.isAttach, fType.attachView, tempDir(UBound(tempDir)), True, True, cmpType)
                        Else
                            '目前只有solidworks支持二级装配
                            tmpFile = DocCommFunc.DownAllFileToLocal(m_cmpid, CStr(m_cmpVer), False, fType.isAttach, fType.attachView, tempDir(UBound(tempDir)), True, True, cmpType)
                        End If
                    Else
                        DocCommFunc.GetFileToLocal(m_cmpid, tmpFile, CStr(m_cmpVer), False, fType.attachView, tempDir(UBound(tempDir)), cmpType)
                    End If
                    '选择显示部件
                    curTVIndex = AdjustShwCtl(cmpType, m_cmpid, CStr(m_cmpVer), tmpFile)
                    '如果是附属文件
                    If fType.isAttach Then
                        ' For types with an attached drawing, the drawing is looked up under the
                        ' id plus "_drw" and placed beside the main file. For example, main file
                        ' C:\t\x\a.abc and drawing a_drw.xyz give C:\t\x\a_drw.xyz.
                        Dim tmpDrwFile As String = ""
                        tmpDrwFile = DocCommFunc.GetDrwFile(m_cmpid + "_drw", CStr(m_cmpVer), cmpType)
                        ' An empty drawing name leaves drwLocalFile empty, which makes ShowCtl
                        ' hide the attached-file view.
                        drwLocalFile = IIf(tmpDrwFile = "", "", tmpFile.Substring(0, tmpFile.LastIndexOf("\") + 1) + tmpDrwFile).ToString
                    Else
                        drwLocalFile = ""
                    End If
            End Select

            ' The file has already been opened by an outside program, so no pane is built and the
            ' pending fields stay set.
            If curTVIndex = cmpOUTER Then Exit Sub
            ' AllocateCtlToObj adds the GroupBox as the last child of GbMain and raises
            ' cmpTotalCNT. The steps below reach it as Controls(cmpTotalCNT - 1).
            AllocateCtlToObj(curTVIndex)
            AdjustDispWndw(ReplacePos)
            '推算出下载的文件名名，用来设置Browser的值
            AllocLinkToCtl(curTVIndex, tmpFile)
            ' The tree is filled only after layout, so it loads at its final size; LoadTree reads
            ' cmpid and cmpVer, which is why UpDateParameter must come after it.
            If curTVIndex = cmpTREEVIEW Then
                If TypeOf GbMain.Controls(cmpTotalCNT - 1).Controls(0) Is CustomProductTreeView Then
                    LoadTree(GbMain.Controls(cmpTotalCNT - 1).Controls(0))
                End If
            End If
            ' Clearing the pending fields ends this drop; a new drag is needed before the next
            ' pane can be added.
            UpDateParameter()
            '自动调整窗口自适应控件大小
            Me.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.AutoSize = True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub UpDateParameter()
        ' A source of -1 and an empty id always fail LegalChk, so stray drops after a pane is
        ' built do nothing.
        m_cmpSource = -1
        m_cmpid = ""
        m_cmpVer = 0
        cmpType = ""
    End Sub

    Private Sub AdjustDispWndw(Optional ByVal Pos As Integer = -1)
        Dim LpCnt As Integer
        Dim groupBoxPos As Integer
        Dim ctrCnt As Integer
        Try
            ' Lays out the panes as a grid sized by their count. With no panes left the form is
            ' hidden and every file directly in the system temp folder is deleted; subfolders
            ' stay.
            LpCnt = cmpTotalCNT
            If LpCnt = 0 Then
                Me.Visible = False
                If IO.Directory.Exists(Define.g_PdmSystem.TempFolder + "\") Then
                    For Each tmpName As String In IO.Directory.GetFiles(Define.g_PdmSystem.TempFolder)
                        IO.File.Delete(tmpName)
                    Next
                End If
                Exit Sub
            End If
            Me.Visible = True
            ' rows is the rounded square root of the count, and cols is the count divided by rows,
            ' rounded up. Counts 1, 2, 3 and 4 give 1x1, 1x2, 2x2 and 2x2.
            rows = CInt(Math.Round(Math.Sqrt(LpCnt)))
            cols = IIf(LpCnt Mod rows = 0, LpCnt / rows, Int(LpCnt / rows) + 1)
            If LpCnt = 0 Then
                cols = 0
            End If
            If LpCnt = 1 Then
                cols = 1
            End If
            ' Each cell shares the inner width and height, less a 10-pixel margin. For example, a
            ' 1010-pixel-wide GbMain with 2 columns gives 500-pixel cells.
            cmpW = (GbMain.Width - 10) / cols
            cmpH = (GbMain.Height - 10) / rows
            ' In replace mode only the newest pane, the last child, is sized; it takes the old
            ' slot's position and Tag, while the other panes keep their places.
            If Pos > -1 Then
                '新增一个窗口
                GbMain.Controls(GbMain.Controls.Count - 1).Width = cmpW
                GbMain.Controls(GbMain.Controls.Count - 1).Height = cmpH
                GbMain.Controls(GbMain.Controls.Count - 1).Left = originalLeft
                GbMain.Controls(GbMain.Controls.Count - 1).Top = originalTop
                GbMain.Controls(GbMain.Controls.Count - 1).Tag = originalTag
                '种类很多
                If TypeOf CType(GbMain.Controls(GbMain.Controls.Count - 1).Controls(0), Object) Is PDMBrowser Then
                    ' Browser header: the label sits at the top left, and the two buttons are
                    ' aligned to the right edge.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Left = 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Top = 15
                    ' Because the label is at left 5, the terms reduce to box width minus both
                    ' button widths minus 10. For example, width 500 and 37-pixel buttons put the
                    ' background button at 416 and the close button at 458, which ends at 495.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Left = GbMain.Controls(GbMain.Controls.Count - 1).Width - GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Width - GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Width - GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Width - 15 + GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Left + GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Width
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top = 11

                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Left = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Left + GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Width + 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Top = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top
                    ' The browser fills the rest of the box under the buttons, 5 pixels below
                    ' them, with 5-pixel side margins.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Width = GbMain.Controls(GbMain.Controls.Count - 1).Width - 10
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Height = GbMain.Controls(GbMain.Controls.Count - 1).Height - GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Height - GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top - 20
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Left = 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Top = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Height + GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top + 5
                ElseIf TypeOf GbMain.Controls(GbMain.Controls.Count - 1).Controls(0) Is CustomProductTreeView Then
                    '标签框的话是自适应大小的，位于左上角
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Left = 5
                    ' Tree header: each control is placed 5 pixels to the right of the one before
                    ' it, starting from the date check box at left 5.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Top = 15
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Left = GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Left + 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top = 11
                    'Check box
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Left = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Left + GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Width + 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Top = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top + 5
                    'DataTimePicker
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(4).Left = GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Left + 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(4).Top = GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Top - 3

                    'Check box
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(5).Left = GbMain.Controls(GbMain.Controls.Count - 1).Controls(4).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(4).Left + 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(5).Top = 12
                    ' The close button's left is the box width less the summed header widths and
                    ' 30 pixels, shifted by the left of the control before it.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(6).Left = GbMain.Controls(GbMain.Controls.Count - 1).Width - (GbMain.Controls(GbMain.Controls.Count - 1).Controls(1).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(3).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(4).Width + GbMain.Controls(GbMain.Controls.Count - 1).Controls(5).Width + 30) + GbMain.Controls(GbMain.Controls.Count - 1).Controls(5).Left
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(6).Top = 12
                    ' The tree fills the box under the header row, with 10 pixels kept at the
                    ' bottom.
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Width = GbMain.Controls(GbMain.Controls.Count - 1).Width - 10
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Height = GbMain.Controls(GbMain.Controls.Count - 1).Height - GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Height - GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top - 10
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Left = 5
                    GbMain.Controls(GbMain.Controls.Count - 1).Controls(0).Top = GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Top + GbMain.Controls(GbMain.Controls.Count - 1).Controls(2).Height + 5
                End If
            Else


                ' Full layout: each position from 0 to count minus 1 is looked up by Tag, not by
                ' child index. This needs the Tags to be contiguous from 0, which the renumbering
                ' in CmdExit_Click keeps.
                For ctrCnt = 0 To cmpTotalCNT - 1
                    For groupBoxPos = 0 To cmpTotalCNT - 1
                        If GbMain.Controls(groupBoxPos).Tag.ToString = CStr(ctrCnt) Then

                            GbMain.Controls(groupBoxPos).Width = cmpW
                            GbMain.Controls(groupBoxPos).Height = cmpH
                            ' Tags 0 and 1 form the top row and 2 and 3 the bottom row. With 2 or
                            ' fewer panes there is a single row, so the top boxes lose 5 pixels of
                            ' height to fit the margin.
                            Select Case ctrCnt
                                Case 0
                                    If cmpTotalCNT < 3 Then
                                        GbMain.Controls(groupBoxPos).Height = GbMain.Controls(groupBoxPos).Height - 5
                                    End If

                                    GbMain.Controls(groupBoxPos).Top = 10
                                    GbMain.Controls(groupBoxPos).Left = 5
                                Case 1
                                    If cmpTotalCNT < 3 Then
                                        GbMain.Controls(groupBoxPos).Height = GbMain.Controls(groupBoxPos).Height - 5
                                    End If

                                    GbMain.Controls(groupBoxPos).Top = 10
                                    GbMain.Controls(groupBoxPos).Left = cmpW + 5
                                Case 2
                                    ' The bottom row starts one cell height down, plus 4 pixels.
                                    GbMain.Controls(groupBoxPos).Top = cmpH + 4
                                    GbMain.Controls(groupBoxPos).Left = 5
                                Case 3
                                    GbMain.Controls(groupBoxPos).Top = cmpH + 4
                                    GbMain.Controls(groupBoxPos).Left = cmpW + 5
                            End Select
                            ' The header and body are placed again after each box is resized, by
                            ' the same rules as in replace mode.
                            If TypeOf CType(GbMain.Controls(groupBoxPos).Controls(0), Object) Is PDMBrowser Then
                                '标签的话是自适应大小的，位于左上角
                                GbMain.Controls(groupBoxPos).Controls(1).Left = 5
                                GbMain.Controls(groupBoxPos).Controls(1).Top = 15
                                GbMain.Controls(groupBoxPos).Controls(2).Left = GbMain.Controls(groupBoxPos).Width - GbMain.Controls(groupBoxPos).Controls(1).Width - GbMain.Controls(groupBoxPos).Controls(2).Width - GbMain.Controls(groupBoxPos).Controls(3).Width - 15 + GbMain.Controls(groupBoxPos).Controls(1).Left + GbMain.Controls(groupBoxPos).Controls(1).Width
                                GbMain.Controls(groupBoxPos).Controls(2).Top = 11

                                GbMain.Controls(groupBoxPos).Controls(3).Left = GbMain.Controls(groupBoxPos).Controls(2).Left + GbMain.Controls(groupBoxPos).Controls(2).Width + 5
                                GbMain.Controls(groupBoxPos).Controls(3).Top = GbMain.Controls(groupBoxPos).Controls(2).Top
                                GbMain.Controls(groupBoxPos).Controls(0).Width = GbMain.Controls(groupBoxPos).Width - 10
                                GbMain.Controls(groupBoxPos).Controls(0).Height = GbMain.Controls(groupBoxPos).Height - GbMain.Controls(groupBoxPos).Controls(2).Height - GbMain.Controls(groupBoxPos).Controls(2).Top - 20
                                GbMain.Controls(groupBoxPos).Controls(0).Left = 5
                                GbMain.Controls(groupBoxPos).Controls(0).Top = GbMain.Controls(groupBoxPos).Controls(2).Top + GbMain.Controls(groupBoxPos).Controls(2).Height + 5
                            ElseIf TypeOf GbMain.Controls(groupBoxPos).Controls(0) Is CustomProductTreeView Then

                                '标签框的话是自适应大小的，位于左上角
                                GbMain.Controls(groupBoxPos).Controls(1).Left = 5
                                GbMain.Controls(groupBoxPos).Controls(1).Top = 15
                                GbMain.Controls(groupBoxPos).Controls(2).Left = GbMain.Controls(groupBoxPos).Controls(1).Width + GbMain.Controls(groupBoxPos).Controls(1).Left + 5
                                GbMain.Controls(groupBoxPos).Controls(2).Top = 11
                                'Check box
                                GbMain.Controls(groupBoxPos).Controls(3).Left = GbMain.Controls(groupBoxPos).Controls(2).Left + GbMain.Controls(groupBoxPos).Controls(2).Width + 5
                                GbMain.Controls(groupBoxPos).Controls(3).Top = GbMain.Controls(groupBoxPos).Controls(2).Top + 5
                                'DataTimePicker
                                GbMain.Controls(groupBoxPos).Controls(4).Left = GbMain.Controls(groupBoxPos).Controls(3).Width + GbMain.Controls(groupBoxPos).Controls(3).Left + 5
                                GbMain.Controls(groupBoxPos).Controls(4).Top = 12

                                'Check box
                                GbMain.Controls(groupBoxPos).Controls(5).Left = GbMain.Controls(groupBoxPos).Controls(4).Width + GbMain.Controls(groupBoxPos).Controls(4).Left + 5
                                GbMain.Controls(groupBoxPos).Controls(5).Top = 12
                                'Button
                                GbMain.Controls(groupBoxPos).Controls(6).Left = GbMain.Controls(groupBoxPos).Width - (GbMain.Controls(groupBoxPos).Controls(1).Width + GbMain.Controls(groupBoxPos).Controls(2).Width + GbMain.Controls(groupBoxPos).Controls(3).Width + GbMain.Controls(groupBoxPos).Controls(4).Width + GbMain.Controls(groupBoxPos).Controls(5).Width + GbMain.Controls(groupBoxPos).Controls(6).Width + 30) + GbMain.Controls(groupBoxPos).Controls(5).Left + GbMain.Controls(groupBoxPos).Controls(5).Width
                                ' Here the close button sits at the right edge, at the box width
                                ' less the sum of all header widths and 30 pixels, plus the right
                                ' edge of the button before it.
                                GbMain.Controls(groupBoxPos).Controls(6).Top = 12
                                GbMain.Controls(groupBoxPos).Controls(0).Width = GbMain.Controls(groupBoxPos).Width - 10
                                ' The tree takes the height left under the header row.
                                GbMain.Controls(groupBoxPos).Controls(0).Height = GbMain.Controls(groupBoxPos).Height - GbMain.Controls(groupBoxPos).Controls(2).Top - GbMain.Controls(groupBoxPos).Controls(2).Height - 10
                                GbMain.Controls(groupBoxPos).Controls(0).Left = 5
                                GbMain.Controls(groupBoxPos).Controls(0).Top = GbMain.Controls(groupBoxPos).Controls(2).Top + GbMain.Controls(groupBoxPos).Controls(2).Height + 5


                            End If
                            Exit For
                        End If

                    Next
                Next

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub InitMe()
        ' The form takes 95% of the screen's working width and 90% of its height, and GbMain is
        ' inset from it; this is the space the grid splits.
        Me.Width = My.Computer.Screen.WorkingArea.Width * 0.95
        Me.Height = My.Computer.Screen.WorkingArea.Height * 0.9
        GbMain.Width = Me.Width - 20
        GbMain.Height = Me.Height - 20
        GbMain.Left = 5
        GbMain.Top = 0
        Try
            '读取配置信息，即上一次窗体退出的时刻
            intKey = 0
            ' The saved background colour is read with the current m_BackColor as the default, so
            ' the value stays unchanged when no colour has been saved.
            m_BackColor = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", CStr(m_BackColor)))

            ' Part properties are loaded once here; LoadTree hands Define.g_GetPartProp to each
            ' root part.
            Call Define.InitPartProp()
            colPartProperty = Define.g_GetPartProp
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' 根据选定的ID ver填充故障树，且故障树的根零件为选定的零件
    ''' </summary>
    ''' <remarks></remarks>
    Private colPartProperty As Collection
    Private objRootPart As PDMPart
    Private intKey As Long
    ''' <summary>
    ''' Fills a tree pane with the part cmpid/cmpVer as the root. The pane's date check box, date
    ''' picker and configuration button decide which structure the tree shows.
    ''' </summary>
    Private Sub LoadTree(ByVal Tv As CustomProductTreeView)
        Try
            Dim ObjPart As PDMPart
            ObjPart = New PDMPart
            ' The tree is cleared first, so a refresh or a blocked date leaves no stale nodes.
            CType(Tv, Windows.Forms.TreeView).Nodes.Clear()

            ObjPart.PartID = cmpid
            ObjPart.ver = CShort(cmpVer)
            '获取比较日期 and when Select "Date" checkbox
            ObjPart.PartProperty = Define.g_GetPartProp
            ' The root part's properties, including createtime, must be loaded before the date
            ' check below.
            ObjPart.GetProperty(Nothing)

            '如果"日期"选上且选择日期晚于建零件日期，不能创建
            Dim dtpDate As DateTimePicker = CType(CType(Tv, Windows.Forms.TreeView).Parent.Controls(2), DateTimePicker)
            ' When the date box is checked, the date must be later than the part's creation, by at
            ' least one minute. For example, a part created at 10:00 with 09:59 or 10:00 chosen
            ' gives a difference of -1 or 0, so a message is shown and the tree stays empty.
            If CType(CType(Tv, Windows.Forms.TreeView).Parent.Controls(1), CheckBox).Checked = True AndAlso _
                DateDiff(DateInterval.Minute, CType(ObjPart.GetValue("createtime"), Date), CDate(Format(dtpDate.Value, "yyyy-MM-dd HH:mm:ss"))) <= 0 Then
                MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & ObjPart.PartID & " ] " & ResourceComm.GetResourceInfo("M_zai") & " [ " & Format(dtpDate.Value, "yyyy-MM-dd HH:mm:ss").ToString & " ] " & ResourceComm.GetResourceInfo("M_noCresetTime"), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            '配置状态赋值
            isProduct = False
            ' The root part is kept in a field shared by all panes, and each call overwrites it.
            objRootPart = ObjPart
            '设置配置为用户模式
            ObjCfg.IsUser = True
            ' An enabled configuration button means the configuration box is checked, so a user
            ' configuration specification is built. Otherwise only the plain conditions are set
            ' up.
            If CType(CType(Tv, Windows.Forms.TreeView).Parent.Controls(4), Button).Enabled = True Then
                ObjCfg.InitCfgSpecification("", "")
            Else
                ObjCfg.InitConditions()
            End If

            'Part Tree With Value
            Tv.RootPart = objRootPart
            'Part Date with Value
            Tv.IsDate = CType(CType(Tv, Windows.Forms.TreeView).Parent.Controls(1), CheckBox).Checked
            Tv.EffectiveDate = Format(dtpDate.Value, "yyyy-MM-dd HH:mm")
            Tv.IsCfg = CType(CType(Tv, Windows.Forms.TreeView).Parent.Controls(4), Button).Enabled
            ' All trees get the same ObjCfg instance, so the last LoadTree decides its state for
            ' every pane.
            Tv.ObjCfg = ObjCfg
            Tv.IsProduct = False
            Tv.ViewType = ObjPart.ViewType
            Tv.AllowExpand = True
            Tv.AttrSet = New Microsoft.VisualBasic.Collection
            Tv.AttrSortSet = New Microsoft.VisualBasic.Collection
            Tv.InitTreeView()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
    Private Function LegalChk(ByVal tmpType As String, ByVal tmpSource As Integer, ByVal tmpid As String, ByVal tmpver As Integer) As Boolean

        ' Source must be one of the five source codes 0 to 4. An empty type or id, or a version of
        ' 0 or below, fails.
        LegalChk = False
        If tmpType <> "" And (tmpSource >= 0 And tmpSource <= 4) And tmpid <> "" And tmpver > 0 Then
            LegalChk = True
        End If
    End Function
    ''' <summary>
    ''' 退出比较窗口
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closes the pane whose button was clicked. Resume Next lets each cleanup step go ahead
        ' even when an earlier one throws.
        On Error Resume Next
        Dim LpCnt As Integer
        ' The pane's Tag is its grid position; it drives the freeing and the renumbering below.
        Dim tmppos As Integer = CInt(CType(sender, Button).Parent.Tag)
        Dim paneFile As String = ""

        '删除临时文件

        If TypeOf (CType(sender, Button).Parent.Controls(0)) Is PDMBrowser Then
            ' For a browser pane the shown file is deleted, both as a name under the system temp
            ' folder and, further down, as the path itself.
            paneFile = CType(CType(sender, Button).Parent.Controls(0), PDMBrowser).BrowserFileName
            If IO.File.Exists(Define.g_PdmSystem.TempFolder & "\" & CType(CType(sender, Button).Parent.Controls(0), PDMBrowser).BrowserFileName) Then
                IO.File.Delete(Define.g_PdmSystem.TempFolder & "\" & CType(CType(sender, Button).Parent.Controls(0), PDMBrowser).BrowserFileName)
            End If
            '释放控件
            FreeShwObject(tmppos)
            ' The background colour is saved when a browser pane closes, so later panes and later
            ' sessions start with it.
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", CStr(m_BackColor))

        Else
            '释放控件
            FreeShwObject(tmppos)
        End If

        ' The pending fields are cleared as well, and closing the last pane closes the whole form.
        cmpTotalCNT = cmpTotalCNT - 1
        If IO.File.Exists(paneFile) Then
            IO.File.Delete(paneFile)
            GC.Collect()
        End If
        UpDateParameter()
        If cmpTotalCNT = 0 Then
            Me.Close()
            Exit Sub
        End If

        '调整位置标记 '重新排序TAG
        For LpCnt = 0 To GbMain.Controls.Count - 1
            ' Panes after the closed slot move down by one so the Tags stay contiguous. For
            ' example, closing 1 of 0 to 3 turns 2 into 1 and 3 into 2.
            If CInt(GbMain.Controls(LpCnt).Tag.ToString) > tmppos Then
                GbMain.Controls(LpCnt).Tag = CInt(GbMain.Controls(LpCnt).Tag) - 1
            End If
        Next
        AdjustDispWndw()
    End Sub
    Private Sub GetIDandVER(ByVal strA As String)
        Try

            ' The text before the first comma loses its first three characters, and the second
            ' field is the version. For example, ab:P100,2,PartMaster gives id P100 and version 2.
            cmpVer = CInt(Split(strA, ",")(1))
            cmpid = Split(strA, ",")(0).Substring(3)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' 分配控件资源
    ''' </summary>
    ''' <param name="tmpSubType">控件类型 依附于doc来定的 Browser Treeview 等</param>
    ''' <remarks></remarks>
    Private Sub AllocateCtlToObj(ByVal tmpSubType As Integer)
        ' Creates the controls for one pane in the child order that the handlers and layout rely
        ' on, wires their events and raises cmpTotalCNT. Kinds other than browser and tree create
        ' nothing and leave the count unchanged.
        Dim gp_Show As Control
        Dim labCtl As Control
        Dim chkDate As Control  '日期
        Dim dtpDate As Control  '频率控件
        Dim tvCtl As CustomProductTreeView
        Dim cbxCfg As Control  '配置控件
        Dim btnCfgSet As Control '配置设置
        Dim btnquit As Control
        Dim btnBack As Control
        Dim btnRefresh As Control
        Try
            '创建Browser PictureBox Treeview等 NewCtl
            Select Case tmpSubType
                Case cmpPDMV
                    ' The GroupBox is named and tagged with the current count, which is the next
                    ' free grid position; AdjustDispWndw sets the real size.
                    gp_Show = UilCommFunc.CreateNewControls(Me, GbMain, "", "GbShow" & CStr(cmpTotalCNT), GetType(System.Windows.Forms.GroupBox), New Size(300, 200))
                    gp_Show.Tag = cmpTotalCNT
                    ' The browser is created before the label, so it is child 0 and the label is
                    ' child 1, as CmdBackColor_Click and AllocLinkToCtl expect.
                    labCtl = UilCommFunc.CreateNewControls(Me, gp_Show, "", "MultiView" & CStr(cmpTotalCNT), GetType(PDMBrowser), New Size(100, 20))
                    labCtl = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("t") & ":", "Lb" & CStr(cmpTotalCNT), GetType(Label), New Size(300, 25))
                    btnBack = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("M_background"), "CmdBackColor" & CStr(cmpTotalCNT), GetType(Button), New Size(37, 23))
                    btnquit = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("C_close"), "CmdExit" & CStr(cmpTotalCNT), GetType(Button), New Size(37, 23))

                    AddHandler btnBack.Click, AddressOf CmdBackColor_Click
                    AddHandler btnquit.Click, AddressOf CmdExit_Click
                    ' The count is raised only after the pane exists, so Controls(cmpTotalCNT - 1)
                    ' now names this pane.
                    cmpTotalCNT = cmpTotalCNT + 1
                ' These kinds have no pane of their own, so nothing is added.
                Case cmpSW, cmpCAXA, cmpMDS, cmpLISTVIEW, cmpOLE '| 增加Caxa windows上不需要sommfunc
                Case cmpTREEVIEW
                    gp_Show = UilCommFunc.CreateNewControls(Me, GbMain, "", "GbShow" & CStr(cmpTotalCNT), GetType(System.Windows.Forms.GroupBox), New Size(300, 20))
                    gp_Show.Tag = cmpTotalCNT
                    ' The tree must be the first child; LoadTree, CmdRefresh_Click and
                    ' IsObjectExist look for it at index 0.
                    tvCtl = UilCommFunc.CreateNewControls(Me, gp_Show, "", "Tv" & CStr(cmpTotalCNT), GetType(CustomProductTreeView), New Size(100, 200))
                    tvCtl.AllowDrop = True
                    gp_Show.AllowDrop = True
                    ' Creation order fixes the indices: date check box 1, date picker 2,
                    ' configuration check box 3, configuration button 4, refresh 5 and close 6.
                    chkDate = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("M_specDate"), "ChkDate" & CStr(cmpTotalCNT), GetType(System.Windows.Forms.CheckBox), New Size(60, 16))
                    dtpDate = UilCommFunc.CreateNewControls(Me, gp_Show, "", "DtpDate" & CStr(cmpTotalCNT), GetType(DateTimePicker), New Size(185, 21))
                    cbxCfg = UilCommFunc.CreateNewControls(Me, gp_Show, "", "ChkConfigure" & CStr(cmpTotalCNT), GetType(CheckBox), New Size(60, 16))
                    btnCfgSet = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("M_config"), "CmdConfigure" & CStr(cmpTotalCNT), GetType(Button), New Size(37, 23))
                    ' The configuration button starts disabled, so trees load with plain
                    ' conditions until the configuration box is checked.
                    btnCfgSet.Enabled = False
                    btnRefresh = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("C_refresh"), "CmdRefresh" & CStr(cmpTotalCNT), GetType(Button), New Size(37, 23))
                    btnquit = UilCommFunc.CreateNewControls(Me, gp_Show, ResourceComm.GetResourceInfo("C_close"), "CmdExit" & CStr(cmpTotalCNT), GetType(Button), New Size(37, 23))
                    AddHandler cbxCfg.Click, AddressOf ChkConfigure_Click
                    AddHandler btnCfgSet.Click, AddressOf CmdConfigure_Click
                    AddHandler btnquit.Click, AddressOf CmdExit_Click
                    AddHandler btnRefresh.Click, AddressOf CmdRefresh_Click
                    ' Only tree panes accept drops, which replace their object; browser panes can
                    ' only be closed.
                    AddHandler gp_Show.DragDrop, AddressOf GbShow_DragDrop
                    AddHandler gp_Show.DragEnter, AddressOf GbShow_DragEnter
                    AddHandler chkDate.Click, AddressOf ChkDate_Click
                    AddHandler tvCtl.ItemDrag, AddressOf Tv_ItemDrag
                    AddHandler dtpDate.LostFocus, AddressOf DtpDate_LostFocus

                    ' The configuration controls are hidden when the system has no configuration
                    ' feature.
                    cmpTotalCNT = cmpTotalCNT + 1
                    If Define.g_FunctionConfig.HasConfigure = False Then
                        cbxCfg.Visible = False
                        btnCfgSet.Visible = False
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    Private Sub ChkDate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Child 2 is the date picker. Checking the box enables it, and unchecking disables it and
        ' clears the shared date flags and text.
        Try
            If TypeOf sender Is CheckBox Then
                If CType(sender, CheckBox).Checked = True Then
                    If TypeOf CType(sender, CheckBox).Parent.Controls(2) Is DateTimePicker Then
                        CType(sender, CheckBox).Parent.Controls(2).Enabled = True
                        isDate = True
                        isDocDate = True
                    End If

                Else
                    If TypeOf CType(sender, CheckBox).Parent.Controls(2) Is DateTimePicker Then
                        CType(sender, CheckBox).Parent.Controls(2).Enabled = False
                        isDate = False
                        isDocDate = False
                        strDate = ""
                    End If

                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' 释放装配片段对象
    ''' </summary>
    ''' <remarks>
    ''' 如果是doc类型的，状态为只读，且只创建一个窗口，加速树的转换，同时隐藏原先的树
    ''' </remarks>
    Private Sub FreeShwObject(ByVal tmppos As Integer)
        Dim ctlchild As Control
        Dim LpCnt As Integer
        Try

            ' Finds the first pane whose Tag equals the position, hides it and disposes its
            ' children and the box; disposing removes the box from GbMain.Controls.
            For LpCnt = 0 To GbMain.Controls.Count - 1
                If GbMain.Controls(LpCnt).Tag.ToString = CStr(tmppos) Then
                    GbMain.Controls(LpCnt).Visible = False

                    For Each ctlchild In GbMain.Controls(LpCnt).Controls
                        ctlchild.Dispose()
                    Next
                    GbMain.Controls(LpCnt).Dispose()
                    Exit For
                End If
            Next
            ' A collection is forced at once so the disposed viewers release their files before
            ' the temp cleanup.
            GC.Collect()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' 选择显示的控件
    ''' </summary>
    ''' <param name="ClassID"></param>
    ''' <param name="stroid"></param>
    ''' <param name="strVer"></param>
    ''' <param name="LocalFile"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AdjustShwCtl(ByVal ClassID As String, ByVal stroid As String, ByVal strVer As String, ByVal LocalFile As String) As String
        ' Picks how to show a file from its type. The result is a number returned as text and read
        ' back as an Integer by ShowObject.
        Try
            '得到viewocx和viewSoft信息
            '如果都没有，则显示(cmpTypebrowser)
            If fType.viewOcx = "" And fType.viewSoft = "" Then
                ' With no viewer control and no outside program, the built-in browser is used with
                ' its default viewer.
                AdjustShwCtl = CType(cmpPDMV, String)
                Exit Function
            End If

            ' Without a viewer control the file is opened outside the form, and cmpOUTER tells
            ' ShowObject to build no pane.
            If fType.viewOcx = "" Then
                'Shell外部程序
                AdjustShwCtl = CType(cmpOUTER, String)
                If fType.viewSoftDir = "" Then
                    ' With no program folder set, the shell opens the file with whatever program
                    ' is linked to its extension.
                    PDMDeclare.ShellExecute(Me.Handle.ToInt32, Nothing, LocalFile, Nothing, Nothing, 1)
                Else
                    ' Otherwise the named program gets the path in double quotes, so paths with
                    ' spaces reach it as one argument.
                    Process.Start(fType.viewSoftDir, """" & LocalFile & """")
                End If
                Exit Function
            Else
                ' A viewer control is set, so the browser pane is used; AllocLinkToCtl passes
                ' viewOcx to it as the browser type.
                AdjustShwCtl = CType(cmpPDMV, String)
                Exit Function
            End If

        Catch ex As ArgumentException
            ' An ArgumentException from the launch is shown as the message that the program does
            ' not exist.
            MsgBox(ResourceComm.GetResourceInfo("M_exenotExist"), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' 将下载下来的文件分配给Layout中的控件，如果指定了附属文件，也分配
    ''' </summary>
    ''' <param name="CtlValue">控件标识值</param>
    ''' <param name="Fname">下载的文件名</param>
    ''' <remarks></remarks>
    Private Sub AllocLinkToCtl(ByVal CtlValue As Integer, ByVal Fname As String)
        ' Fills the newest pane, the one at index cmpTotalCNT - 1, with the pending object. It
        ' writes the Tag text that IsObjectExist and CmdRefresh_Click parse later.
        Dim m_BackColor As Long
        ' The local m_BackColor hides the field of the same name, so the colour comes only from
        ' the registry, with the local's initial value as the default.
        Dim strClassName As String = BrlCommFunc.GetClassName(cmpType)
        Try
            '背景色
            m_BackColor = CLng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", CStr(m_BackColor)))
            Select Case CtlValue
                Case cmpPDMV
                    ' The label shows the class name, id and version, and its Tag holds
                    ' type,id,version, which IsObjectExist compares for browser panes.
                    GbMain.Controls(cmpTotalCNT - 1).Controls(1).Text = ResourceComm.GetResourceInfo("t") & ":" & strClassName & "," & m_cmpid & "," & CStr(m_cmpVer)
                    GbMain.Controls(cmpTotalCNT - 1).Controls(1).Tag = cmpType & "," & m_cmpid & "," & CStr(m_cmpVer)
                    ' The viewer type is viewOcx, or 0 when none is set. The attached drawing path
                    ' and the 3D flag come from ShowObject and the system settings.
                    ShowCtl(GbMain.Controls(cmpTotalCNT - 1).Controls(0), Fname, False, CType(IIf(fType.viewOcx = "", "0", fType.viewOcx).ToString, PDMBrowser.BrowserType), drwLocalFile, Define.g_PdmSystem.PdmViewIs3D, Drawing.ColorTranslator.FromOle(m_BackColor))
                Case cmpSW, cmpCAXA, cmpMDS, cmpLISTVIEW, cmpOLE
                Case cmpTREEVIEW
                    ' The tree pane's Tag begins with a localised prefix and a colon, then holds
                    ' id, version and type. GetIDandVER and IsObjectExist remove the first three
                    ' characters to reach the id.
                    GbMain.Controls(cmpTotalCNT - 1).Controls(1).Tag = ResourceComm.GetResourceInfo("l") & ":" & m_cmpid & "," & CStr(m_cmpVer) & "," & m_cmptype
                    '如果比较内容是产品
                    If cmpType = "prd" Then
                        ' For products the type field is left out, and the prefix is the product
                        ' label instead.
                        GbMain.Controls(cmpTotalCNT - 1).Controls(1).Tag = ResourceComm.GetResourceInfo("M_product") & ":" & m_cmpid & "," & CStr(m_cmpVer)
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub
    ''' <summary>
    ''' 如果相应的对象如果已经存在则不再重新添加
    ''' </summary>
    ''' <param name="tmpid"></param>
    ''' <param name="tmpver"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsObjectExist(ByVal tmpid As String, ByVal tmpver As Integer, _
                                   ByVal tmpType As String) As Boolean
        ' Reports whether any of the first cmpTotalCNT panes already shows the given object, so
        ' LoadObject and the drop handlers can skip it.
        IsObjectExist = False
        Dim i As Integer
        Dim tempArray() As String
        Try
            ' The loop uses GbMain's child order, which matches the pane count because each pane
            ' is one direct child.
            For i = 0 To cmpTotalCNT - 1
                ' For tree panes the leading three-character prefix is dropped before splitting,
                ' so field 0 is the id and field 1 the version.
                If TypeOf GbMain.Controls(i).Controls(0) Is CustomProductTreeView Then
                    tempArray = Split(Mid(GbMain.Controls(i).Controls(1).Tag.ToString, 3 + 1), ",")
                    '如果tmpType是partmaster类型则_没有
                    If tempArray(0).Trim = tmpid And CInt(tempArray(1)) = tmpver And tmpType.ToLower = "partmaster" Then
                        IsObjectExist = True
                    End If
                Else
                    ' For browser panes the type, id and version must all match. The type is
                    ' compared with case, after trimming.
                    tempArray = Split(GbMain.Controls(i).Controls(1).Tag.ToString, ",")
                    '剔除type Ver相同的文档
                    If tempArray(0).Trim = tmpType And tempArray(1).Trim = tmpid And CInt(tempArray(2).Trim) = tmpver Then
                        IsObjectExist = True
                    End If

                End If

            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function
    ''' <summary>
    ''' 300*200 自适应最小，1024*768
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmViewCompare_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Only after construction, and only at the two exact form sizes tested below, is GbMain
        ' refitted and the grid laid out again.
        If IsInitializing Then
            Exit Sub
        End If
        ' At the larger size, and with panes present, the form is first shrunk to 973x664; GbMain
        ' then takes the form size less small margins.
        If (Me.Width = 1032 And Me.Height = 763 And GbMain.Controls.Count <> 0) Or (Me.Width = 1032 And Me.Height = 746) Then
            If (Me.Width = 1032 And Me.Height = 763 And GbMain.Controls.Count <> 0) Then
                Me.Width = 973
                Me.Height = 664
            End If
            'Height 746 caption27
            GbMain.Width = Me.Width - 15
            GbMain.Height = Me.Height - 20
            GbMain.Left = 4
            GbMain.Top = 0
            AdjustDispWndw()

        End If
    End Sub
End Class
