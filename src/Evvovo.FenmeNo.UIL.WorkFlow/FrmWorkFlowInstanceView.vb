' A form that shows one workflow instance: its header fields, a list of its steps with their
' signers, and a tree of the objects and reference documents attached to it. Each step row's Tag
' (the step path) joined to the selected tree node's Tag (type@code#revision) forms the key used
' to look up the text annotation, the annotation file and the markup viewer call. The load handler
' fills the step list before the tree, because building the tree selects a node and then walks the
' list rows to fill their annotation column and set the button states. WkfInsId must be set before
' the form loads, and the markup delegate must be registered before the view-annotation button is
' clicked.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Part

Public Class FrmWorkFlowInstanceView

    ''' <summary>
    ''' Instance id used in every query on this form; it must be assigned before Load runs.
    ''' </summary>
    Public WkfInsId As String

    ''' <summary>
    ''' When not empty, the object node whose id equals this and whose type equals currentObjTypeId
    ''' is drawn in red and preselected in the tree.
    ''' </summary>
    Public currentObjId As String
    ''' <summary>
    ''' Compared with the computed type of each object node, which is "PartMaster" for parts and the
    ''' document type id for documents.
    ''' </summary>
    Public currentObjTypeId As String

    ''' <summary>
    ''' InitListViewData must run before InitTreeView, since InitTreeView ends by calling
    ''' TvNodeMouseClick and DispalyTextPostil, and both read the step rows.
    ''' </summary>
    Private Sub FrmWorkFlowInstanceView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()

        InitWorkFlowInstance()

        InitListViewColumn()

        InitListViewData()

        InitTreeView()

    End Sub

#Region " 运行时委托初始化 "

    ''' <summary>
    ''' Set only through RegisterDelegateForCallback and invoked by ButtonViewPostil_Click, so
    ''' registration has to happen before that button is used.
    ''' </summary>
    Private delegateMarkDoc As FrmBrowser.MarkDocDelegate

#End Region

#Region " 初始化 "

    ''' <summary>
    ''' Captions come from the resource table, so they follow the current language; the
    ''' view-annotation button text is fixed.
    ''' </summary>
    Private Sub InitText()
        ' 分组名称
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("C_workflowinsinfor")

        ' 标签
        Me.Label8.Text = ResourceComm.GetResourceInfo("C_instensta") & ":"
        Me.Label7.Text = ResourceComm.GetResourceInfo("C_createtime") & ":"
        Me.Label6.Text = ResourceComm.GetResourceInfo("C_instencreater") & ":"
        Me.Label5.Text = ResourceComm.GetResourceInfo("C_instenname") & ":"
        Me.Label4.Text = ResourceComm.GetResourceInfo("C_instenid") & ":"

        ' 按钮文字
        Me.ButtonDownLoadPostilFile.Text = ResourceComm.GetResourceInfo("C_dwanntatext")
        Me.ButtonPostilFile.Text = ResourceComm.GetResourceInfo("C_viewanntatext")
        Me.ButtonViewPostil.Text = "批注浏览"

        ' 窗体标题
        Me.Text = ResourceComm.GetResourceInfo("T_wfinstenview")
    End Sub

#End Region

#Region " 初始化数据和注册委托 "

    ' 注册委托
    Public Sub RegisterDelegateForCallback(ByVal delegateInstance As FrmBrowser.MarkDocDelegate)
        Me.delegateMarkDoc = delegateInstance
    End Sub

    ''' <summary>
    ''' Loads the instance row by id, doubling any single quote in the id so it stays inside the SQL
    ''' literal.
    ''' </summary>
    Private Sub InitWorkFlowInstance()
        Dim objWInstance As New WorkFlowInstance
        objWInstance.DbSelect("where id='" & Replace(WkfInsId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)

        Me.lblInsId.Text = objWInstance.Id
        Me.lblInsName.Text = objWInstance.Name
        Me.lblInsStatus.Text = objWInstance.State
        Me.lblInsCreator.Text = objWInstance.Creator
        Me.lblInsCreateTime.Text = objWInstance.CreateTime
    End Sub

    ''' <summary>
    ''' Each row v from GetWorkFlowInstanceCorrelativeObject is read as: v(0) object id, v(1)
    ''' revision, v(2) type name, v(3) "1" for a part, v(7) code. The last argument is 0 for the
    ''' object group and 1 for reference documents. A node's Tag is type@code#revision; for example,
    ''' a part with code "P100" at revision "B" gets "PartMaster@P100#B".
    ''' </summary>
    Private Sub InitTreeView()
        Uil.Common.UilCommFunc.InitTreeView(Me.TreeViewObj)
        Dim nodeRoot As TreeNode = TreeViewObj.Nodes.Add("root", ResourceComm.GetResourceInfo("C_instenid") & ":" & WkfInsId, 0, 0)


        Dim nodeObject As TreeNode = nodeRoot.Nodes.Add("object", ResourceComm.GetResourceInfo("C_object"), 13, 13)

        Dim collGraph As Collection
        collGraph = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(WkfInsId, 1, 0)

        If collGraph.Count > 0 Then
            Dim v As String()
            For Each v In collGraph
                Dim objNode As TreeNode
                Dim objNodeD As TreeNode

                ' Added with an empty key; the node's Name is set to the object id further down,
                ' and ButtonViewPostil_Click reads that Name back as the document id.
                objNodeD = nodeObject.Nodes.Add("", v(2) & "/" & v(7) & "," & ResourceComm.GetResourceInfo("C_rev") & v(1))

                Dim tag As String
                Dim docType As String
                If v(3) = "1" Then
                    docType = "PartMaster"
                    tag = docType & "@" & v(7) & "#" & v(1)

                    objNodeD.ImageKey = "part"
                    objNodeD.SelectedImageKey = "part"

                    ' 添加Part的附属文件
                    Dim col As Collection
                    ' Documents attached to the part become child nodes. Each one is keyed by
                    ' vDoc(0), shows vDoc(1) and its revision vDoc(3), and is tagged with its own
                    ' type vDoc(4) but with the parent part's code v(7).
                    col = PartCommFunc.GetPartDocFile(v(0), v(1))
                    For Each vDoc As String() In col
                        objNode = objNodeD.Nodes.Add(vDoc(0), vDoc(1) & "," & ResourceComm.GetResourceInfo("C_rev") & vDoc(3))
                        objNode.Tag = vDoc(4) & "@" & v(7) & "#" & vDoc(3)
                        objNode.ImageKey = "doc"
                        objNode.SelectedImageKey = "doc"
                    Next
                Else
                    ' Documents take their type id from the type name in v(2), so the Tag prefix
                    ' matches what GetTypeAttr expects later.
                    docType = Define.g_DocType.GetTypeId(v(2))
                    tag = docType & "@" & v(7) & "#" & v(1)
                    objNodeD.ImageKey = "doc"
                    objNodeD.SelectedImageKey = "doc"
                End If

                '　是否是当前实例的文档
                If currentObjId <> "" _
                    AndAlso v(0) = currentObjId _
                    And docType = currentObjTypeId Then

                    ' Selecting the matching node here stops the default-selection step below from
                    ' overriding it.
                    objNodeD.ForeColor = Color.Red
                    TreeViewObj.SelectedNode = objNodeD
                End If

                objNodeD.Tag = tag
                objNodeD.Name = v(0)
            Next
        End If

        ' Reference documents use the same Tag scheme but get no attached-file children.
        ' TvNodeMouseClick treats every node under this group as not viewable and disables all
        ' three buttons.
        Dim nodeRd As TreeNode = nodeRoot.Nodes.Add("correlativeDoc", ResourceComm.GetResourceInfo("C_referencedoc"), 13, 13)
        collGraph = WorkFlowCommFunc.GetWorkFlowInstanceCorrelativeObject(WkfInsId, 1, 1)
        If collGraph.Count > 0 Then

            Dim v As String()
            For Each v In collGraph
                Dim objNodeD As TreeNode
                objNodeD = nodeRd.Nodes.Add("", v(2) & "/" & v(7) & "," & ResourceComm.GetResourceInfo("C_rev") & v(1))

                Dim tag As String
                Dim docType As String
                If v(3) = "1" Then
                    docType = "PartMaster"
                    tag = docType & "@" & v(7) & "#" & v(1)
                    objNodeD.ImageKey = "part"
                    objNodeD.SelectedImageKey = "part"
                Else
                    docType = Define.g_DocType.GetTypeId(v(2))
                    tag = docType & "@" & v(7) & "#" & v(1)
                    objNodeD.ImageKey = "doc"
                    objNodeD.SelectedImageKey = "doc"
                End If
                objNodeD.Tag = tag
                objNodeD.Name = v(0)

            Next
        End If

        ' If no node matched currentObjId, the first object node is chosen, or the empty "object"
        ' group node itself when the instance has no objects.
        nodeRoot.ExpandAll()

        ' 第一次加载,设置默认选择第一个节点
        If TreeViewObj.SelectedNode Is Nothing Then
            If nodeObject.Nodes.Count > 0 Then
                TreeViewObj.SelectedNode = nodeObject.Nodes(0)
            Else
                TreeViewObj.SelectedNode = nodeObject
            End If
        End If
        ' Called directly, because setting SelectedNode in code does not raise NodeMouseClick;
        ' this sets the button states for the initial selection.
        TvNodeMouseClick(TreeViewObj.SelectedNode)

        ' 加载批注文本数据
        DispalyTextPostil(TreeViewObj.SelectedNode.Tag)
    End Sub

    ' 初始化列表头
    Private Sub InitListViewColumn()
        ' The first five columns each get a sixth of the list width, so a 600-pixel list gives 100
        ' pixels each; the annotation column keeps the default width.
        Dim width As Integer = CustomListViewStepInfo.Width
        CustomListViewStepInfo.Columns.Add("step", ResourceComm.GetResourceInfo("C_flowstep"), CInt(width / 6))
        CustomListViewStepInfo.Columns.Add("state", ResourceComm.GetResourceInfo("C_stepstatus"), CInt(width / 6))
        CustomListViewStepInfo.Columns.Add("actor", ResourceComm.GetResourceInfo("C_stepleaderorg"), CInt(width / 6))
        CustomListViewStepInfo.Columns.Add("name", ResourceComm.GetResourceInfo("C_actusigntary"), CInt(width / 6))
        CustomListViewStepInfo.Columns.Add("time", ResourceComm.GetResourceInfo("C_signtime"), CInt(width / 6))
        CustomListViewStepInfo.Columns.Add("text", ResourceComm.GetResourceInfo("C_txtannta"))
    End Sub

    ' 初始化列表数据
    Private Sub InitListViewData()
        ' 获取实例的流程记录列表
        Dim wSignatureList = WorkFlowCommFunc.GetWorkFlowSignatureInfo(WkfInsId)
        ' Each signature entry is a 1-based Collection: (1) step path, (2) actor, (3) signer id,
        ' (4) step state, (5) sign time.
        If wSignatureList.Count > 0 Then

            Dim wSignatureItem As Collection
            For Each wSignatureItem In wSignatureList
                Dim lstItem As ListViewItem
                Dim stActor As String
                Dim classStep As String
                ' The shown step name is the text after the last "/". For "flow/review" this is
                ' "review"; with no "/", InStrRev returns 0 and the whole string is kept.
                classStep = Mid(wSignatureItem(1).ToString, InStrRev(wSignatureItem(1).ToString, "/") + 1)
                lstItem = CustomListViewStepInfo.Items.Add(classStep)

                ' The full step path stays on the row as the first half of every annotation key.
                lstItem.Tag = wSignatureItem(1)

                stActor = wSignatureItem(2).ToString
                If (Mid(stActor, 1, 5) = "@psn@") Then  '如果前五个字符为人员标识
                    ' For an actor such as "@psn@u01", the name is looked up with "u01" and
                    ' appended in brackets.
                    stActor = stActor & "(" & Define.g_Person.GetPsnName(Mid(stActor, 6)) & ")"
                End If
                Dim stSignId As String
                stSignId = wSignatureItem(3).ToString
                If (stSignId <> "") Then
                    stSignId = "ID:" & stSignId & ResourceComm.GetResourceInfo("C_name") & " :" & Define.g_Person.GetPsnName(stSignId)
                End If

                lstItem.SubItems.Add(wSignatureItem(4).ToString)
                lstItem.SubItems.Add(stActor)
                lstItem.SubItems.Add(stSignId)
                lstItem.SubItems.Add(wSignatureItem(5).ToString)
                ' Placeholder for the sixth column (SubItems(5)), which DispalyTextPostil fills
                ' for the selected document.
                lstItem.SubItems.Add("")

                ' The state is matched against localized resource strings, so the stored state
                ' must be in the current language. A state that matches none of them leaves the
                ' row without an icon.
                If lstItem.SubItems(1).Text = ResourceComm.GetResourceInfo("C_alreadyload") Then  '"已载入"
                    lstItem.ImageKey = "sigready"
                ElseIf lstItem.SubItems(1).Text = ResourceComm.GetResourceInfo("C_run") Or lstItem.SubItems(1).Text = ResourceComm.GetResourceInfo("C_inorder") Then '"进行中" "待命"
                    lstItem.ImageKey = "postil"
                ElseIf lstItem.SubItems(1).Text = ResourceComm.GetResourceInfo("C_complete") Then '"完成"
                    lstItem.ImageKey = "sigOver"
                ElseIf lstItem.SubItems(1).Text = ResourceComm.GetResourceInfo("C_cancel") Then '"废弃"
                    lstItem.ImageKey = "Cancle"
                End If
            Next
        End If
    End Sub

#End Region

#Region " TreeView列表树事件 "

    Private Sub TreeViewObj_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeViewObj.NodeMouseClick
        TvNodeMouseClick(e.Node)
    End Sub

    Private Sub TvNodeMouseClick(ByVal treeNode As TreeNode)
        TreeViewObj.SelectedNode = treeNode
        ' `Parent.Name = "root" = False` reads as (Parent.Name = "root") = False. Only object
        ' nodes and the attached-file nodes under a part pass this test; the root, the two group
        ' nodes and reference documents fall to the Else branch.
        If Not treeNode.Parent Is Nothing AndAlso treeNode.Parent.Name = "root" = False AndAlso treeNode.Name <> "object" AndAlso treeNode.Name <> "correlativeDoc" AndAlso treeNode.Parent.Name = "correlativeDoc" = False Then

            ' 文件类型
            Dim atPos As Integer
            atPos = InStr(treeNode.Tag, "@")
            Dim stDocType As String
            ' The type is the Tag text before the first "@", for example "PartMaster" from
            ' "PartMaster@P100#B".
            stDocType = Mid(treeNode.Tag, 1, atPos - 1)

            ' 附加文本批注
            DispalyTextPostil(treeNode.Tag)

            If CustomListViewStepInfo.Items.Count > 0 Then
                ' Button availability is recomputed for the first step row, not for the row that
                ' is currently focused.
                ListViewItemClick(CustomListViewStepInfo.Items(0))
            End If

            ' 文档类型不带不可浏览属性(4)时允许浏览批注
            If stDocType <> "PartMaster" AndAlso (Define.g_DocType.GetTypeAttr(stDocType) And 4) <> 4 Then
                ButtonViewPostil.Enabled = True
            Else
                ButtonViewPostil.Enabled = False
            End If

        Else
            ButtonViewPostil.Enabled = False
            ButtonPostilFile.Enabled = False
            ButtonDownLoadPostilFile.Enabled = False
        End If
    End Sub

    ' 批注文本
    Private Sub DispalyTextPostil(ByVal docId As String)
        ' 附加文本批注 
        For Each itemx As ListViewItem In Me.CustomListViewStepInfo.Items
            ' Each row gets the annotation whose id is the step path and whose docid is the step
            ' path followed by the document Tag.
            itemx.SubItems(5).Text = GetTextPostil(itemx.Tag, itemx.Tag.ToString + docId)
        Next
    End Sub

    ''' <summary>
    ''' The second parameter receives the combined step+document key, not a bare document id; when
    ''' no record matches, an empty string is returned.
    ''' </summary>
    Private Function GetTextPostil(ByVal id As String, ByVal docId As String) As String
        Dim textPostil As New TextPostil

        ' 根据当前选中文档系统id和系统id+cid 清单id 联合查询获取文本批注
        textPostil.DbSelect("where id ='" + Replace(id, "'", "''") + "' and docid ='" + Replace(docId, "'", "''") + "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
        If textPostil.RecordCount > 0 Then
            Return textPostil.Content
        Else
            Return ""
        End If
    End Function

#End Region

#Region " CustomListView记录列表控件 "

    ' 当拖动分隔条，改变控制位置时，重新定位按钮
    Private Sub SplitContainer3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles SplitContainer3.Resize
        ' Keeps the three buttons right-aligned, each 100 pixels left of the next, measured from
        ' the splitter's right edge.
        ButtonDownLoadPostilFile.Left = SplitContainer3.Left + SplitContainer3.Width - 100
        ButtonPostilFile.Left = ButtonDownLoadPostilFile.Left - 100
        ButtonViewPostil.Left = ButtonPostilFile.Left - 100
    End Sub

    Private Sub CustomListViewStepInfo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomListViewStepInfo.LostFocus
        ' 使列表失去焦点时选定的项目仍然突出显示
        CustomListViewStepInfo.FocusedItem = Nothing
    End Sub

    Private Sub CustomListViewStepInfo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomListViewStepInfo.SelectedIndexChanged
        Dim seletedNode As TreeNode = TreeViewObj.SelectedNode
        ' Uses the same node filter as TvNodeMouseClick, so changing the step row only updates the
        ' buttons while a viewable document is selected.
        If Not seletedNode.Parent Is Nothing AndAlso seletedNode.Parent.Name = "root" = False AndAlso seletedNode.Name <> "object" AndAlso seletedNode.Name <> "correlativeDoc" AndAlso seletedNode.Parent.Name = "correlativeDoc" = False Then
            Dim item As ListViewItem = CustomListViewStepInfo.FocusedItem
            If item Is Nothing Then
                Return
            End If

            ListViewItemClick(item)

        End If

    End Sub

    Private Sub ListViewItemClick(ByVal itemX As ListViewItem)

        ' GetDrwFile returns an empty string when no annotation file is stored under this
        ' step+document key, and both file buttons follow that result.
        Dim keyid As String = itemX.Tag.ToString + Me.TreeViewObj.SelectedNode.Tag.ToString
        Dim fileName As String = DocCommFunc.GetDrwFile(keyid, "1", "")
        If fileName = "" Then
            ButtonPostilFile.Enabled = False
            ButtonDownLoadPostilFile.Enabled = False
        Else
            ButtonPostilFile.Enabled = True
            ButtonDownLoadPostilFile.Enabled = True
        End If

    End Sub

#End Region

#Region " 按钮 "

    ''' <summary>
    ''' With no focused row, the first row is focused, selected and used, so the button still works
    ''' right after the list is filled.
    ''' </summary>
    Private Sub ButtonPostilFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPostilFile.Click
        Dim item As ListViewItem = CustomListViewStepInfo.FocusedItem
        If item Is Nothing Then
            If CustomListViewStepInfo.Items.Count <= 0 Then
                Exit Sub
            End If

            CustomListViewStepInfo.FocusedItem = CustomListViewStepInfo.Items(0)
            CustomListViewStepInfo.Items(0).Selected = True
            item = CustomListViewStepInfo.Items(0)
        End If

        Dim path As String = Nothing
        ' DownLoadDoc writes the file into the temp folder and returns its local path through
        ' path; the viewer picks the file type from the text after the last ".".
        If DocCommFunc.DownLoadDoc(item.Tag.ToString + Me.TreeViewObj.SelectedNode.Tag.ToString, "", "1", "", path, Define.g_PdmSystem.TempFolder, "") Then
            Dim extName As String = Mid(path, InStrRev(path, ".") + 1)
            Dim stFileType As PDMGlobal.pdmfileType = Define.g_FileType.GetFileType(extName, "ext")
            PDMView.DocView(path, stFileType, "", True, 0)
        End If

    End Sub

    ''' <summary>
    ''' Falls back to the first step row the same way as ButtonPostilFile_Click, then splits the
    ''' selected node's Tag into type and revision and takes the id from the node Name.
    ''' </summary>
    Private Sub ButtonViewPostil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonViewPostil.Click
        Dim item As ListViewItem = CustomListViewStepInfo.FocusedItem
        If item Is Nothing Then
            If CustomListViewStepInfo.Items.Count <= 0 Then
                Exit Sub
            End If

            CustomListViewStepInfo.FocusedItem = CustomListViewStepInfo.Items(0)
            CustomListViewStepInfo.Items(0).Selected = True
            item = CustomListViewStepInfo.Items(0)
        End If

        If TreeViewObj.SelectedNode Is Nothing Then
            Exit Sub
        End If

        Dim docType As String
        Dim docID As String
        Dim docVer As String
        Dim atPos As Integer
        Dim hashPos As Integer


        Dim currentNode As TreeNode = TreeViewObj.SelectedNode
        atPos = InStr(1, currentNode.Tag, "@")
        hashPos = InStr(1, currentNode.Tag, "#")
        docType = Mid(currentNode.Tag, 1, atPos - 1)
        docID = currentNode.Name
        ' For "PartMaster@P100#B": atPos = 11, so the type is "PartMaster". hashPos = 16, so
        ' Mid(tag, 17, 1) gives "B".
        docVer = Mid(currentNode.Tag, hashPos + 1, Len(currentNode.Tag) - hashPos)

        ' 显示批注
        Cursor = Cursors.WaitCursor
        ' The markup viewer gets the instance id and the selected step path, so the annotations it
        ' shows are scoped to that step; the cursor shows busy until the call returns.
        Me.delegateMarkDoc(docType, docID, docVer, WkfInsId, item.Tag.ToString, False, False, False)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Handles the download button: it asks for a target folder first and stops if the dialog
    ''' returns an empty path, then downloads under the same step+document key used by
    ''' ButtonPostilFile_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownLoadPostilFile.Click
        Dim downPath As String
        downPath = Uil.Common.UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("C_dwanntatext"), True)
        If downPath = "" Then
            Exit Sub
        End If

        Dim item As ListViewItem = CustomListViewStepInfo.FocusedItem
        If item Is Nothing Then
            If CustomListViewStepInfo.Items.Count <= 0 Then
                Exit Sub
            End If

            CustomListViewStepInfo.FocusedItem = CustomListViewStepInfo.Items(0)
            CustomListViewStepInfo.Items(0).Selected = True
            item = CustomListViewStepInfo.Items(0)
        End If

        Dim keyID As String
        keyID = CStr(item.Tag) & Me.TreeViewObj.SelectedNode.Tag.ToString
        If DocCommFunc.DownLoadDoc(keyID, "", "1", "", "", downPath, "") Then
            ' The message reports the Boolean result of DownLoadDoc.
            MsgBox(ResourceComm.GetResourceInfo("M_anntxtdwcom"), MsgBoxStyle.Information)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_anntxtdwfail"), MsgBoxStyle.Critical)
        End If

    End Sub

#End Region

End Class
