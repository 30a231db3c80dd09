' Shows the current user's workspace objects, parts and documents, in a list view and runs the
' context-menu actions on them. RefreshWorkSpace builds the columns, fills the rows from
' PdmWorkSpace.GetFullObjects and sets localized menu captions. The columns are a fixed set when
' clsId is "workspace" and one per class property otherwise. Each row's Name encodes type, id and
' version as a "workspace<type>…<id>…<ver>…" key, which GetObjectInfo parses back for every
' action. Its Tag holds the numeric status 1, 2 or 3, which check-in, undo and open test bitwise.
' The public add, modify, delete and update methods let other code keep the list in step by
' rebuilding the same key, and actions here notify folder views through delegates held on
' UilCommFunc.
Imports System.Runtime.InteropServices
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.BRL.Associate
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.DEL.SystemParameter


''' <summary>
''' Form whose list view LvWorkspace is the only store of row state: item Name holds the parse key
''' and Tag the status. Handlers therefore read both from FocusedItem or SelectedItems rather than
''' from fields.
''' </summary>
Public Class FrmWorkSpace

    ''' <summary>
    ''' Set before the form loads. The value "workspace" selects the fixed column layout in InitLv,
    ''' and any other value is treated as a class id whose properties become columns. It is also
    ''' part of the key under which column widths are saved and restored.
    ''' </summary>
    Public clsId As String              '当前工作空间的模型类型ID（workspace、PartMaster、及其他文档ID）
    ''' <summary>
    ''' Becomes the window title on refresh and is passed to GetFullObjects together with clsId.
    ''' </summary>
    Public clsName As String            '当前工作空间的模型类型名称
    ''' <summary>
    ''' Image indexes set on rows: 6 for a part without an associated document, 8 for a part with
    ''' one, 7 for any document. The right-click menu and the add and modify methods compare against
    ''' the same literal numbers, so changing these values means changing those too.
    ''' </summary>
    Private Const imageIndexPartNoDocCheck As Integer = 6
    Private Const imageIndexPartWithDocCheck As Integer = 8
    Private Const imageIndexDocCheck As Integer = 7


    ''' <summary>
    ''' Rebuilds the whole view in a fixed order. InitLv clears items and columns and lays out new
    ''' ones, and FillLv must follow it because it reads each cell by matching column names to
    ''' dataset fields.
    ''' </summary>
    Public Sub RefreshWorkSpace()                 '刷新

        Me.Text = clsName
        InitLv()
        FillLv()


        InitText()
    End Sub

    ''' <summary>
    ''' The first display goes through the same refresh path that callers can use later.
    ''' </summary>
    Private Sub FrmWorkSpace_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshWorkSpace()
    End Sub

    ''' <summary>
    ''' Menu captions come from the resource table rather than the designer, so they follow the
    ''' current language; the plug-in view caption is two resource strings joined.
    ''' </summary>
    Private Sub InitText()
        ToolStripMenuItemStructure.Text = ResourceComm.GetResourceInfo("C_ProduStruc")
        ToolStripMenuItemOpen.Text = ResourceComm.GetResourceInfo("C_open")
        ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_view")
        ToolStripMenuItemCompareView.Text = ResourceComm.GetResourceInfo("C_compareView")
        ToolStripMenuItemPlugOpen.Text = ResourceComm.GetResourceInfo("C_PlugOpen") & ResourceComm.GetResourceInfo("C_view")
        ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_downloadFile")
        ToolStripMenuItemCreateAssociateObject.Text = ResourceComm.GetResourceInfo("C_createAssociateObject")
        ToolStripMenuItemCheckIn.Text = ResourceComm.GetResourceInfo("C_checkin")
        ToolStripMenuItemUndo.Text = ResourceComm.GetResourceInfo("C_undo")
        ToolStripMenuItemCopyPart.Text = ResourceComm.GetResourceInfo("C_SimilarCreation")
        ToolStripMenuItemSoftEdit.Text = ResourceComm.GetResourceInfo("C_softEdit")

        ToolStripMenuItemOpenFolder.Text = ResourceComm.GetResourceInfoReplace("C_openFolder")
    End Sub

    ''' <summary>
    ''' Lays out columns whose Name must equal a field of the dataset FillLv receives, because
    ''' FillLv looks values up by that Name.
    ''' </summary>
    Private Sub InitLv()

        With LvWorkspace
            .Items.Clear()
            .Columns.Clear()
            ' Fixed layout: the first three widths are set in pixels, and the last three each take
            ' a quarter of the list view's width at the time of the call.
            If clsId = "workspace" Then
                .Columns.Add("EvvovoObjectID", ResourceComm.GetResourceInfo("C_oid"), 150)
                .Columns.Add("rev", ResourceComm.GetResourceInfo("C_rev"), 60)
                .Columns.Add("pdmtype", ResourceComm.GetResourceInfo("C_oidStyle"), 130)
                .Columns.Add("name", ResourceComm.GetResourceInfo("C_oidName"), CInt(.Width / 4))
                .Columns.Add("createtime", ResourceComm.GetResourceInfo("C_createDate"), CInt(.Width / 4))
                .Columns.Add("pdmstatus", ResourceComm.GetResourceInfo("C_status"), CInt(.Width / 4))
            Else

                ' Class layout: one column per property of the class, sized by data type. The
                ' property named status is skipped because a pdmstatus column is appended at the
                ' end instead.
                Dim colProp As New ColProperties
                colProp.ClsId = clsId
                colProp.ClassprosInitialize()
                Dim classProp As ClassProperty
                For Each classProp In colProp
                    If classProp.Name <> "status" Then
                        Select Case classProp.DataType
                            Case "varchar"
                                ' A varchar width is twice the declared length with a floor of 25,
                                ' so a length of 10 gives 50 pixels and a length of 40 gives 80.
                                If classProp.Length < 25 Then classProp.Length = 25
                                .Columns.Add(classProp.Name, classProp.PdmAlias, classProp.Length * 2)
                            Case "int"
                                .Columns.Add(classProp.Name, classProp.PdmAlias, 60)
                            Case "float"
                                .Columns.Add(classProp.Name, classProp.PdmAlias, 80)
                            Case "datetime"
                                .Columns.Add(classProp.Name, classProp.PdmAlias, 100)
                            Case Else
                                .Columns.Add(classProp.Name, classProp.PdmAlias)
                        End Select
                    End If
                Next
                ' Added for every class so that FillLv's pdmstatus case finds it. The check-in and
                ' status-update code also look this column up by name.
                .Columns.Add("pdmstatus", ResourceComm.GetResourceInfo("C_status"), 140)
            End If
        End With

        ' Restores saved widths under the form name plus clsId, the same key FormClosing saves
        ' under, so each class keeps its own widths.
        UilCommFunc.LvGetColumnWidth(LvWorkspace, Me.Name & clsId)
    End Sub

    ''' <summary>
    ''' Loads the workspace rows and turns each into a list item. Name gets the parse key, Tag the
    ''' raw status, and the icon is chosen from the class and hasdoc fields.
    ''' </summary>
    Private Sub FillLv()
        Dim oPdmWorkSpace As New PdmWorkSpace
        Dim strId As String
        Dim i, j As Integer

        Dim lviData As ListViewItem
        LvWorkspace.BeginUpdate()
        LvWorkspace.Items.Clear()

        ' Sorting is off while rows are added and switched back on at the end, so the list is
        ' sorted when Sorted is set to True rather than on each insert.
        LvWorkspace.Sorted = False

        Dim dsData As BaseDataSet
        ' The first table must contain class, pdmtype, oid, rev and pdmstatus, every column name
        ' laid out by InitLv, and hasdoc for part rows.
        dsData = oPdmWorkSpace.GetFullObjects(Define.g_PdmSystem.CurUser, clsId, clsName)
        Dim strClass As String      'getfullobjects中返回的class——将中文转化死成英文的
        Dim strObjTypeID As String
        Dim str As String
        With dsData
            For i = 0 To dsData.RecordCount - 1
                strClass = .Tables(0).Rows(i).Item("class").ToString
                str = .Tables(0).Rows(i).Item("pdmtype").ToString
                ' A class value equal to the resource string "l" marks a part, which gets the
                ' fixed type id PartMaster. Any other row maps its pdmtype text to a document type
                ' id through g_DocType.
                If strClass = ResourceComm.GetResourceInfo("l") Then
                    strObjTypeID = "PartMaster"
                Else
                    strObjTypeID = Define.g_DocType.GetTypeId(str)
                End If
                ' Key format parsed later by GetObjectInfo. For example, type PartMaster, id P001
                ' and rev 2 give workspace<type>PartMaster<id>P001<ver>2.
                strId = "workspace<type>" & strObjTypeID & "<id>" & .Tables(0).Rows(i).Item("oid").ToString & "<ver>" & .Tables(0).Rows(i).Item("rev").ToString
                ' The item text is the value of the field named by column 0, trimmed, so it
                ' follows whichever layout InitLv built.
                lviData = LvWorkspace.Items.Add(Trim(.Tables(0).Rows(i).Item(LvWorkspace.Columns(0).Name).ToString))
                lviData.Name = strId
                ' Tag keeps the numeric status as text; check-in, undo and open convert it and
                ' test bits 1 and 2 on it.
                lviData.Tag = .Tables(0).Rows(i).Item("pdmstatus").ToString()
                For j = 1 To LvWorkspace.Columns.Count - 1
                    Dim value As Object = .Tables(0).Rows(i).Item(LvWorkspace.Columns(j).Name)
                    Select Case LvWorkspace.Columns(j).Name
                        Case "pdmstatus"
                            ' Status 2 is shown as checked out, 1 as checked in and 3 as submitted
                            ' for editing, matching the comments on each branch; other values add
                            ' no status text.
                            If CType(value, Integer) = 2 Then
                                lviData.SubItems.Add(IIf(IsDBNull(value), "", ResourceComm.GetResourceInfo("C_unsubmitEdit")).ToString) '已签出
                            ElseIf CType(value, Integer) = 1 Then
                                lviData.SubItems.Add(IIf(IsDBNull(value), "", ResourceComm.GetResourceInfo("C_submitUnEdit")).ToString) '已入库
                            ElseIf CType(value, Integer) = 3 Then
                                lviData.SubItems.Add(IIf(IsDBNull(value), "", ResourceComm.GetResourceInfo("C_submitEdit")).ToString) '已提交编辑
                            End If
                            ' The icon is set inside the pdmstatus case, so a row gets its icon
                            ' only because InitLv adds that column in both layouts.
                            If strClass = ResourceComm.GetResourceInfo("l") Then
                                If CStr(.Tables(0).Rows(i).Item("hasdoc")) = "1" Then
                                    lviData.ImageIndex = imageIndexPartWithDocCheck
                                Else
                                    lviData.ImageIndex = imageIndexPartNoDocCheck
                                End If
                            Else
                                lviData.ImageIndex = imageIndexDocCheck
                            End If
                        Case "createtime"
                            ' Creation time is shown as yyyy-MM-dd HH:mm:ss; database nulls become
                            ' empty text here and in the default case.
                            lviData.SubItems.Add(IIf(IsDBNull(value), "", Format(value, "yyyy-MM-dd HH:mm:ss")).ToString)
                        Case Else
                            lviData.SubItems.Add(IIf(IsDBNull(value), "", value).ToString)
                    End Select
                Next

            Next

            ' The status bar shows the row count between two resource strings, or a separate
            ' message when the list is empty.
            If LvWorkspace.Items.Count > 0 Then
                ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_workspaceCount") & LvWorkspace.Items.Count & " " & ResourceComm.GetResourceInfo("C_workspaceObject")
            Else
                ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_workspaceCouObj")
            End If
        End With
        LvWorkspace.Sorted = True
        LvWorkspace.EndUpdate()

    End Sub

    ''' <summary>
    ''' Builds the context menu for the clicked row by toggling item visibility, then attaches it.
    ''' The menu is detached first, so a right click on empty space, or any other button, leaves no
    ''' menu.
    ''' </summary>
    Private Sub LvWorkspace_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvWorkspace.MouseUp
        LvWorkspace.ContextMenuStrip = Nothing

        If e.Button = MouseButtons.Right Then

            Dim selectedNode As ListViewItem = LvWorkspace.GetItemAt(e.X, e.Y)
            Dim objClassName As String
            Dim curObjTypeAttr As Integer
            If selectedNode Is Nothing Then
                Exit Sub
            End If
            ' Only the type id is needed here; id and version are left to their defaults.
            GetObjectInfo(selectedNode.Name, objClassName)

            If objClassName = "PartMaster" Then
                ToolStripMenuItemCopyPart.Visible = True
                ToolStripMenuItemStructure.Visible = True

                ' 8 is the part-with-document icon, so view and download are offered only for
                ' parts that have an associated document. Plug-in view is hidden for parts in both
                ' cases.
                If selectedNode.ImageIndex = 8 Then
                    ToolStripMenuItemView.Visible = True
                    ToolStripMenuItemDownload.Visible = True
                    ToolStripMenuItemPlugOpen.Visible = False
                Else
                    ToolStripMenuItemView.Visible = False
                    ToolStripMenuItemDownload.Visible = False
                    ToolStripMenuItemPlugOpen.Visible = False
                End If
            Else
                ' For documents, any of bits 64, 4 or 32 in the type attribute hides view,
                ' download and plug-in view. For example, an attribute of 36 has bits 32 and 4 set
                ' and hides them, while 3 shows them.
                curObjTypeAttr = Define.g_DocType.GetTypeAttr(objClassName)
                If (curObjTypeAttr And 64) = 64 Or (curObjTypeAttr And 4) = 4 Or (curObjTypeAttr And 32) = 32 Then
                    ToolStripMenuItemView.Visible = False
                    ToolStripMenuItemDownload.Visible = False
                    ToolStripMenuItemPlugOpen.Visible = False
                Else
                    ToolStripMenuItemView.Visible = True
                    ToolStripMenuItemDownload.Visible = True
                    ToolStripMenuItemPlugOpen.Visible = True
                End If
                ToolStripMenuItemCopyPart.Visible = False
                ToolStripMenuItemStructure.Visible = False

            End If


            ' With several rows selected only check-in and undo stay, since the other actions work
            ' on FocusedItem alone. A single selection restores the general items, while the
            ' type-specific ones keep what was set above.
            If LvWorkspace.SelectedItems.Count > 1 Then
                ToolStripMenuItemUndo.Visible = True
                ToolStripMenuItemCheckIn.Visible = True

                ToolStripMenuItemDownload.Visible = False
                ToolStripMenuItemSep1.Visible = False
                ToolStripMenuItemSep2.Visible = False
                ToolStripMenuItemCopyPart.Visible = False
                ToolStripMenuItemStructure.Visible = False
                ToolStripMenuItemOpen.Visible = False
                ToolStripMenuItemView.Visible = False
                ToolStripMenuItemPlugOpen.Visible = False
                ToolStripMenuItemOpenFolder.Visible = False
            Else
                ToolStripMenuItemOpen.Visible = True
                ToolStripMenuItemSep1.Visible = True
                ToolStripMenuItemCheckIn.Visible = True
                ToolStripMenuItemUndo.Visible = True
                ToolStripMenuItemSep2.Visible = True
                ToolStripMenuItemOpenFolder.Visible = True
            End If

            LvWorkspace.ContextMenuStrip = ContextMenuStripWorkspace
        End If

    End Sub

    ''' <summary>
    ''' Fills the create-associated-object submenu with the classes that can be linked to clsId; a
    ''' part master is looked up as PartRevision. Each entry's Name carries the class id that
    ''' CreateAssociateObject_Click reads.
    ''' </summary>
    Private Sub AddCreateAssociateObjectMenu(ByVal clsId As String)
        '清掉所有下级菜单
        Dim objAssociate As New ClassAssociate
        Dim colAssClass As Collection
        Dim i As Integer
        Dim vTag As String()

        If clsId = "PartMaster" Then clsId = "PartRevision"
        objAssociate.LeftClass = clsId
        colAssClass = objAssociate.GetAssClass()
        'vTag存放具体的ID和名称
        ToolStripMenuItemCreateAssociateObject.DropDownItems.Clear()
        ' An empty result still gets one placeholder entry, with no click handler.
        If colAssClass.Count = 0 Then
            ToolStripMenuItemCreateAssociateObject.DropDownItems.Add(ResourceComm.GetResourceInfo("C_null"))
        Else
            For i = 1 To colAssClass.Count
                ' Each entry is a string array whose element 0 is the class id and element 1 the
                ' display name. Only classes whose right value has bit 1 set are listed.
                vTag = colAssClass.Item(i)
                If (Define.g_RightClass.GetObjClassRight(vTag(0)) And 1) = 1 Then
                    Dim tmp As New ToolStripMenuItem(vTag(1))
                    tmp.Name = vTag(0)
                    AddHandler tmp.Click, AddressOf CreateAssociateObject_Click
                    ToolStripMenuItemCreateAssociateObject.DropDownItems.Add(tmp)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates a new document of the class chosen in the submenu, linked to the focused row. The
    ''' sender's Name is the target class id and its Text the display name, both set in
    ''' AddCreateAssociateObjectMenu.
    ''' </summary>
    Private Sub CreateAssociateObject_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim destClassName, destId As String
        Dim fromClsValue, fromId, fromVerNo As String

        With CType(sender, ToolStripMenuItem)
            destClassName = .Name
            destId = .Text
        End With

        ' A PartRevision target is not created through this path; it only shows a message.
        If destClassName = "PartRevision" Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_partno"), MsgBoxStyle.Information)
            Exit Sub
        End If


        Dim lviData As ListViewItem
        lviData = LvWorkspace.FocusedItem
        GetObjectInfo(lviData.Name, fromClsValue, fromId, fromVerNo)
        ' Part rows are stored with type PartMaster, but the source is passed as PartRevision, the
        ' same mapping used when the submenu was built.
        If fromClsValue = "PartMaster" Then fromClsValue = "PartRevision"


        UilDocCommFunc.CreateNewDoc(destClassName, destId, fromClsValue, fromId, CInt(fromVerNo), False, False, -1, Nothing)


    End Sub

    ''' <summary>
    ''' Splits a row key back into type, id and version using the positions of &lt;type&gt;,
    ''' &lt;id&gt; and &lt;ver&gt;; callers omit the outputs they do not need.
    ''' </summary>
    Private Sub GetObjectInfo(ByVal Source As String, Optional ByRef strObjTypeID As String = "", Optional ByRef stroid As String = "", Optional ByRef strVer As String = "")
        ' With On Error Resume Next, a key missing a marker makes the failing Mid call skip its
        ' assignment, so that output keeps whatever value the caller passed in.
        On Error Resume Next
        Dim first As Integer
        Dim second As Integer
        Dim third As Integer

        first = InStr(1, Source, "<type>")
        second = InStr(1, Source, "<id>")
        third = InStr(1, Source, "<ver>")

        ' Worked example for workspace<type>PartMaster<id>P001<ver>2: <type> is at 10, <id> at 26
        ' and <ver> at 34. That gives a type from 16 with length 10, an id from 30 with length 4,
        ' and a version of everything from 39, which is 2.
        strObjTypeID = Mid(Source, first + 6, second - first - 6)
        stroid = Mid(Source, second + 4, third - second - 4)
        strVer = Mid(Source, third + 5)

    End Sub


    ''' <summary>
    ''' Opens the product structure of the focused part at its version, inside the MDI parent.
    ''' </summary>
    Private Sub ToolStripMenuItemStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemStructure.Click

        Dim objid, ver As String
        GetObjectInfo(LvWorkspace.FocusedItem.Name, , objid, ver)
        Me.Cursor = Cursors.WaitCursor
        UilPartCommFunc.ViewPS(0, objid, CType(ver, Integer), True, MdiParent, False)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Opens the compared view for the focused object by type, id and version.
    ''' </summary>
    Private Sub ToolStripMenuItemCompareView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCompareView.Click
        Dim objClsId, objId, objVer As String

        GetObjectInfo(LvWorkspace.FocusedItem.Name, objClsId, objId, objVer)
        Me.Cursor = Cursors.WaitCursor
        PDMView.ComparedView(objId, objClsId, CType(objVer, Integer), 1)
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Starts creating a similar part from the focused part. Subitem 2 is the third column, pdmtype
    ''' in the workspace layout. The folder id and path are looked up under the workspace folder
    ''' type for that part.
    ''' </summary>
    Private Sub ToolStripMenuItemCopyPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCopyPart.Click
        Dim id, ver As String
        GetObjectInfo(LvWorkspace.FocusedItem.Name, , id, ver)
        Dim parentFolder As New PDMFolder
        parentFolder.FolderType = PDMFolderType.Workspace
        UilDataObjectCommFunc.CreateSimilarityPart(id, CType(ver, Integer), LvWorkspace.FocusedItem.SubItems.Item(2).Text, parentFolder.GetFolderId(id, "PartMaster"), True, Me, parentFolder.GetAbsolutePath(id, "PartMaster"))

    End Sub
    ''' <summary>
    ''' Downloads the focused object's files to a place the user picks, but only after
    ''' DocAllowDownload confirms downloading is allowed.
    ''' </summary>
    Private Sub ToolStripMenuItemDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click
        Dim strObjTypeID As String
        Dim strExt As String
        Dim docId As String
        Dim FileName As String, path As String


        If Not UilCommFunc.DocAllowDownload() Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' obj, the first column text, is used only in messages and the log.
        Dim clickedItem As ListViewItem = LvWorkspace.FocusedItem
        Dim obj As String = clickedItem.Text()

        Dim stroid, strVer As String
        GetObjectInfo(clickedItem.Name, strObjTypeID, stroid, strVer)

        If strObjTypeID = "PartMaster" Then
            '定义变量保存零部件关联的最新的文件
            Dim colFile As Collection
            Dim vecTag As String()
            Dim strDownFile As String

            ' For a part, every associated file is downloaded to one chosen folder. Elements 0, 3
            ' and 4 of each entry go into the argument positions the document branch uses for id,
            ' version and type.
            colFile = PartCommFunc.GetPartDocFile(stroid, CType(strVer, Integer))
            path = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_obtaindwpath"), True)

            If path = "" Then Exit Sub
            ' Starting from Count > 0 makes a part with no files report failure. A single failed
            ' file also turns the result to failure, though the loop still tries the rest.
            Dim allDownloaded As Boolean = (colFile.Count > 0)
            For Each vecTag In colFile
                strDownFile = ""
                If Not DocCommFunc.DownLoadDoc(vecTag(0), "", vecTag(3), vecTag(4), strDownFile, path, "") Then allDownloaded = False
            Next
            If Not allDownloaded Then
                MsgBox(ResourceComm.GetResourceInfo("l") & "[ " & obj & " ] " & ResourceComm.GetResourceInfo("M_downloadfail"), MsgBoxStyle.Information)
                Exit Sub
            End If
            BrlCommFunc.SaveToLog(obj, "", "零件", Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
            MsgBox(ResourceComm.GetResourceInfo("l") & "[ " & obj & " ] " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
        Else
            ' For a document, GetDocIDSouFile supplies the stored file name and its extension,
            ' which become the suggested name and the save dialog filter. An empty docId means
            ' there is no file.
            DocCommFunc.GetDocIDSouFile(strObjTypeID, stroid, strVer, docId, strExt)
            If docId = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_nofileundo"), MsgBoxStyle.Information)
                Exit Sub
            End If
            FileName = ResourceComm.GetResourceInfo("M_downloadtxt")

            FileName = UilCommFunc.GetFilePath(FileName, docId, "" & ResourceComm.GetResourceInfo("M_file") & " (*." & strExt & ")|*." & strExt, cdlSRCSave, True)

            If Trim(FileName) = "" Then
                Exit Sub
            End If

            ' The chosen full path is split at the last backslash, so D:\work\a.dwg gives folder
            ' D:\work and file name a.dwg.
            path = Mid(FileName, 1, InStrRev(FileName, "\") - 1)
            FileName = Mid(FileName, InStrRev(FileName, "\") + 1)

            If DocCommFunc.DownLoadDoc(stroid, stroid, strVer, strObjTypeID, FileName, path, "") = True Then
                MsgBox("" & ResourceComm.GetResourceInfo("M_picturetxt") & "[ " & obj & " ] " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
                BrlCommFunc.SaveToLog(obj, "", Define.g_DocType.GetTypeName(strObjTypeID), "", ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
            End If
        End If

    End Sub
    ''' <summary>
    ''' Downloads the focused document's file into the user's work folder and opens it with the
    ''' program set for its file type.
    ''' </summary>
    Private Sub ToolStripMenuItemSoftEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSoftEdit.Click
        Dim FileType As PDMGlobal.pdmfileType
        Dim strObjTypeID As String
        Dim stroid As String
        Dim docId, FileName, temExtName As String
        Dim position As Integer
        Dim strVer As String

        GetObjectInfo(LvWorkspace.FocusedItem.Name, strObjTypeID, stroid, strVer)
        ' docId serves as the file name for both the download and the launch below.
        DocCommFunc.GetDocIDSouFile(strObjTypeID, stroid, strVer, docId, FileName)

        If docId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_nofileundo"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If DocCommFunc.DownLoadDoc(stroid, stroid, strVer, strObjTypeID, docId, Define.g_PdmSystem.WorkFolder, "") = False Then
            MsgBox("" & ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & stroid & " ] " & ResourceComm.GetResourceInfo("M_downloadfail"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim FileTypeId As String

        ' The file type is found by its id when the object has one, otherwise by the extension
        ' after the last dot of docId, so a.dwg gives dwg. With no id and no dot, no lookup is
        ' made.
        FileTypeId = Define.g_FileType.GetFileTypeId(strObjTypeID, stroid, strVer)
        If FileTypeId = "" Then
            position = InStrRev(docId, ".")
            If position <> 0 Then
                temExtName = Mid(docId, position + 1)
                FileType = Define.g_FileType.GetFileType(temExtName, "ext")
            End If
        Else
            FileType = Define.g_FileType.GetFileType(FileTypeId, "fileid")
        End If

        Try
            ' If no program directory is set, the shell opens the file by association, and MDS
            ' goes through StartMDS. Otherwise the program is started with the file as its
            ' argument, except that names containing a space are handed to the shell instead.
            If FileType.createSoftDir <> "" Then
                If FileType.createSoft = "MDS" Then
                    UilCommFunc.StartMDS(docId)
                Else
                    If InStr(docId, " ") > 0 Then
                        PDMDeclare.ShellExecute(Me.Handle.ToInt32, Nothing, docId, Nothing, Nothing, PDMDeclare.SW_SHOWNORMAL)
                    Else
                        Process.Start(FileType.createSoftDir, docId)
                    End If

                End If
            Else
                PDMDeclare.ShellExecute(Me.Handle.ToInt32, Nothing, docId, Nothing, Nothing, PDMDeclare.SW_SHOWNORMAL)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks in all selected rows in one global transaction, optionally through an approval
    ''' workflow, then updates the list to match the result.
    ''' </summary>
    Private Sub ToolStripMenuItemCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemCheckIn.Click

        Dim colObjInfo As New Collection
        Dim Approval As Boolean, ErrMsg As String
        Dim colTmp As Collection
        Dim allWillPass As Boolean = True
        Me.Cursor = Cursors.WaitCursor
        Dim itemData As ListViewItem
        For Each itemData In LvWorkspace.SelectedItems
            Dim objId, VerNo, clsValue, status As String
            GetObjectInfo(itemData.Name, clsValue, objId, VerNo)
            status = itemData.Tag.ToString
            Dim iRight As Integer
            ' Tag values 1 and 3 have bit 1 set, so a row already checked in or submitted stops
            ' the whole check-in before anything is written. Value 2 passes, since 2 And 1 is 0.
            If (status And 1) = 1 Then
                MsgBox("" & ResourceComm.GetResourceInfo("M_daihao") & "【" & itemData.Text & "】" & ResourceComm.GetResourceInfo("M_workschesub") & "", MsgBoxStyle.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Each object goes to ObjCheckIn as a keyed collection. Name and type name come from
            ' subitems 3 and 2, the name and pdmtype columns of the workspace layout.
            colTmp = New Collection
            colTmp.Add(objId, "id")
            colTmp.Add(itemData.SubItems.Item(3).Text, "name")
            colTmp.Add(VerNo, "ver")
            colTmp.Add(clsValue, "objType")
            colTmp.Add(itemData.SubItems.Item(2).Text, "objTypeName")
            colTmp.Add(itemData.Text, "objectId")


            colObjInfo.Add(colTmp)
            iRight = Define.g_RightClass.GetObjARight(clsValue, objId, VerNo)
            ' allWillPass stays True only if every selected object's rights include bit 2048; one
            ' object without it fixes it at False.
            If allWillPass AndAlso (iRight And 2048) <> 2048 Then
                allWillPass = False
            End If
        Next

        ' With workflow enabled and all rights passing, the user chooses: Yes gives Approval
        ' False, No gives True and Cancel aborts. If not all rights pass, Approval is False, and
        ' with workflow disabled it is always True.
        If Define.g_FunctionConfig.HasWorkFlow Then
            If allWillPass Then
                Dim intRtn As MsgBoxResult
                intRtn = MsgBox(ResourceComm.GetResourceInfo("M_createappvalpro"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
                If intRtn = MsgBoxResult.Cancel Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                ElseIf intRtn = MsgBoxResult.Yes Then
                    Approval = False
                ElseIf intRtn = MsgBoxResult.No Then
                    Approval = True
                End If
            Else
                Approval = False
            End If
        Else
            Approval = True
        End If
        AccessDatabase.StartGlobalTransaction()
        ' A return of 0 rolls back everything done inside the transaction, so no selected object
        ' changes; any other value commits all of them.
        If WorkFlowEditor.ObjCheckIn(Approval, colObjInfo, ErrMsg) = 0 Then
            AccessDatabase.RollbackGlobalTransaction()
            If ErrMsg <> "" Then
                MsgBox(ErrMsg, MsgBoxStyle.Information)
            End If
        Else
            AccessDatabase.CommitGlobalTransaction()
            ' When Approval is True, the rows leave the workspace and the folder view is told the
            ' new status through the shared delegate, if one is set.
            If Approval = True Then
                MsgBox(ResourceComm.GetResourceInfo("C_checkin") & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
                For Each itemData In LvWorkspace.SelectedItems
                    Dim objId, VerNo, clsValue As String
                    itemData.Remove()
                    ' The item's Name is still readable after Remove, so the key is parsed after
                    ' the row is gone.
                    GetObjectInfo(itemData.Name, clsValue, objId, VerNo)
                    If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                        UilCommFunc.delegateUpdateStatusInFolder(objId, clsValue, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                    End If
                Next
            Else
                ' When Approval is False, the rows stay and are marked submitted for editing, with
                ' text and Tag 3. A second check-in of them is then refused by the bit 1 test
                ' above.
                MsgBox(ResourceComm.GetResourceInfo("M_workinstance"), MsgBoxStyle.Information)
                '更新零件状态为：已提交编辑
                Dim clsValue, objId, VerNo As String
                For Each itemData In LvWorkspace.SelectedItems
                    GetObjectInfo(itemData.Name, clsValue, objId, VerNo)
                    Dim iStatus As Integer = CInt(itemData.Tag.ToString())
                    If clsValue = "PartMaster" Then
                        '更新零件状态为：已提交编辑
                        itemData.SubItems(LvWorkspace.Columns("pdmstatus").Index).Text = ResourceComm.GetResourceInfo("C_submitEdit")
                        itemData.Tag = "3"
                    Else
                        itemData.SubItems(LvWorkspace.Columns("pdmstatus").Index).Text = ResourceComm.GetResourceInfo("C_submitEdit")
                        itemData.Tag = "3"
                    End If
                Next
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Undoes the checkout of each selected row after asking whether to delete. Each object runs in
    ''' its own task transaction, so a failure is recorded and skipped without undoing the others.
    ''' </summary>
    Private Sub ToolStripMenuItemUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemUndo.Click
        Dim Delete As Boolean
        Dim idx As Integer
        Dim errMsg As String
        Dim revNo As String
        Dim lvItem As ListViewItem

        ' Yes sets Delete True and No sets it False; the flag is passed only to UndoPart, so it
        ' affects parts only.
        Dim intRtn As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfo("M_revobjberefwhegivetip"), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
        If intRtn = MsgBoxResult.Cancel Then
            Exit Sub
        ElseIf intRtn = MsgBoxResult.Yes Then
            Delete = True
        ElseIf intRtn = MsgBoxResult.No Then
            Delete = False
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Walking indexes from last to first keeps the indexes still to be visited valid when a
        ' processed row is removed.
        For idx = LvWorkspace.Items.Count - 1 To 0 Step -1
            lvItem = LvWorkspace.Items.Item(idx)
            If lvItem.Selected Then
                Dim clsValue, objId As String
                GetObjectInfo(lvItem.Name, clsValue, objId, revNo)
                Dim status As Integer = CInt(lvItem.Tag)

                ' With workflow on, rows whose status has bit 1 set (1 or 3) are skipped with a
                ' message line, and no transaction is started for them.
                If Define.g_FunctionConfig.HasWorkFlow AndAlso (status And 1) = 1 Then
                    errMsg = errMsg & "" & ResourceComm.GetResourceInfo("M_youObject") & " [" & lvItem.Text & "] " & ResourceComm.GetResourceInfo("M_workscheobject") & vbCrLf
                    Continue For
                End If
                AccessDatabase.StartTransTasks()

                Dim strName As String
                If clsValue = "PartMaster" Then
                    strName = ResourceComm.GetResourceInfo("l")
                    Dim objBeLocked As Boolean
                    If Not PartCommFunc.UndoPart(objId, CInt(revNo), Delete, objBeLocked) Then
                        AccessDatabase.CancelTransTasks()
                        errMsg = errMsg & "" & ResourceComm.GetResourceInfo("l") & " [" & objId & "] " & ResourceComm.GetResourceInfo("C_undo") & ResourceComm.GetResourceInfo("M_fail") & vbCrLf
                        Continue For
                    Else
                        ' After a part undo, the folder view gets one of three updates. A locked
                        ' object keeps its revision with a new status, revision 1 is removed from
                        ' the folder, and a later revision reverts to the one before, so revNo 3
                        ' reports revision 2.
                        If objBeLocked Then
                            If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                                UilCommFunc.delegateUpdateStatusInFolder(objId, clsValue, ResourceComm.GetResourceInfo("M_effect"), "", "", "", "")
                            End If
                        ElseIf revNo = "1" Then
                            If Not UilCommFunc.delegateDeleteObjectFromFolder Is Nothing Then
                                UilCommFunc.delegateDeleteObjectFromFolder(objId, clsValue)
                            End If
                        Else
                            If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                                UilCommFunc.delegateUpdateStatusInFolder(objId, clsValue, ResourceComm.GetResourceInfo("M_effect"), "", CStr(CType(revNo, Integer) - 1), "", "")
                            End If
                        End If
                    End If

                Else

                    Dim objDoc As New PdmDocMaster
                    strName = Define.g_DocType.GetTypeName(clsValue)


                    ' A document above revision 1 has its checkout undone and the folder is shown
                    ' revNo minus 1. A revision 1 document is deleted outright and removed from
                    ' the folder.
                    If CInt(revNo) > 1 Then
                        'revNo,DocMast.DocId 数字字符串
                        If objDoc.UndoCheckOut(objId, revNo, strName, Define.g_PdmSystem.CurUser, clsValue) Then
                            If Not UilCommFunc.delegateUpdateStatusInFolder Is Nothing Then
                                'CType(revNo, Integer) - 1 表示新生成的版本上上一个小版本号
                                UilCommFunc.delegateUpdateStatusInFolder(objId, clsValue, ResourceComm.GetResourceInfo("M_effect"), "", CStr(CType(revNo, Integer) - 1), "", "")
                            End If
                        Else
                            AccessDatabase.CancelTransTasks()
                            errMsg = errMsg & "" & ResourceComm.GetResourceInfo("M_picturetxt") & " [" & objId & "] " & ResourceComm.GetResourceInfo("C_undo") & ResourceComm.GetResourceInfo("M_fail") & vbCrLf
                            Continue For
                        End If
                    Else
                        If objDoc.Delete(objId, clsValue, strName, "1") Then
                            If Not UilCommFunc.delegateDeleteObjectFromFolder Is Nothing Then
                                UilCommFunc.delegateDeleteObjectFromFolder(objId, clsValue)
                            End If
                        Else
                            AccessDatabase.CancelTransTasks()
                            errMsg = errMsg & "" & ResourceComm.GetResourceInfo("M_picturetxt") & "[" & objId & "] " & ResourceComm.GetResourceInfo("C_undo") & ResourceComm.GetResourceInfo("M_fail") & vbCrLf
                            Continue For
                        End If
                    End If
                End If

                ' Reached only on success: the undo is logged, the queued tasks run, and then the
                ' row leaves the list.
                BrlCommFunc.SaveToLog(objId, objId, strName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_dischargeobject"), True, "")
                AccessDatabase.ExecuteTransTasks()
                lvItem.Remove()

            End If
        Next
        Me.Cursor = Cursors.Arrow
        If errMsg <> "" Then
            ' Rows undone successfully have been removed, so this count covers only the rows still
            ' selected, the skipped or failed ones. More than one adds a summary heading to the
            ' message.
            If LvWorkspace.SelectedItems.Count > 1 Then
                MsgBox(ResourceComm.GetResourceInfo("M_dischargemany") & vbCrLf & errMsg, MsgBoxStyle.Information)
            Else
                MsgBox(errMsg, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the focused row; ObjectOpen decides between read and edit mode from its status.
    ''' </summary>
    Private Sub ToolStripMenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpen.Click
        ObjectOpen("1")
    End Sub

    ''' <summary>
    ''' For a part, only the first associated file is shown in the plug-in viewer, with its file
    ''' type taken from the extension after the last dot of element 1. A document is viewed by type,
    ''' id and version.
    ''' </summary>
    Private Sub ToolStripMenuItemPlugOpen_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemPlugOpen.Click
        Dim objclassname As String
        Dim id, ver As String
        GetObjectInfo(LvWorkspace.FocusedItem.Name, objclassname, id, ver)
        Me.Cursor = Cursors.WaitCursor

        If objclassname = "PartMaster" Then
            Dim colFile As Collection = PartCommFunc.GetPartDocFile(id, CInt(ver))
            For Each docInfo As String() In colFile
                Dim subTypes As String = docInfo(1).Substring(docInfo(1).LastIndexOf(".") + 1)
                Dim fileType As PDMGlobal.pdmfileType = Define.g_FileType.GetFileType(subTypes, "ext")
                PDMView.DocViewWithPlug(docInfo(4), docInfo(0), docInfo(3), fileType)
                Exit For
            Next
        Else
            PDMView.DocViewWithPlug(objclassname, id, ver)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the focused object in edit mode when status bit 2 is set (Tag 2 or 3) and in read mode
    ''' for 1. For a part, the class passed is the third column's text rather than PartMaster.
    ''' Errors become a message, and the cursor is restored in either case.
    ''' </summary>
    Private Sub ObjectOpen(ByVal viewType As String)

        Me.Cursor = Cursors.WaitCursor

        Try
            Dim objid, strObjTypeID, VerNo As String
            Dim status As Integer
            GetObjectInfo(LvWorkspace.FocusedItem.Name, strObjTypeID, objid, VerNo)
            status = CInt(LvWorkspace.FocusedItem.Tag)

            Dim stateForDoc As PDMGlobal.OpType

            If (status And 2) = 2 Then
                stateForDoc = PDMGlobal.OpType.EditType
            Else
                stateForDoc = PDMGlobal.OpType.ReadType
            End If

            Dim objClassId As String
            Dim isPartMaster As Boolean
            If strObjTypeID = "PartMaster" Then
                objClassId = LvWorkspace.FocusedItem.SubItems.Item(2).Text
                isPartMaster = True
            Else
                objClassId = strObjTypeID
                isPartMaster = False
            End If
            UilDataObjectCommFunc.OpenDataObject(objClassId, objid, CType(VerNo, Integer), stateForDoc, Me, isPartMaster)
        Catch ex As Exception
            MsgBox(ex.Message())
        Finally
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub

    ''' <summary>
    ''' Saves column widths under the key InitLv reads, then sets three shared delegates on
    ''' UilCommFunc to Nothing, so callers that test them for Nothing skip them.
    ''' </summary>
    Private Sub FrmWorkSpace_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UilCommFunc.LvSaveColumnWidth(LvWorkspace, Me.Name & clsId)
        UilCommFunc.delegateDeleteObject = Nothing
        UilCommFunc.delegateUpdateStatus = Nothing
        UilCommFunc.delegateAddObjectToWorkspace = Nothing
    End Sub

    ''' <summary>
    ''' Asks whatever handler is registered in delegateOpenFolder to show the object's folder, and
    ''' tells the user when none is registered.
    ''' </summary>
    Private Sub ToolStripMenuItemOpenFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenFolder.Click
        Dim objid, strObjTypeID As String

        GetObjectInfo(LvWorkspace.FocusedItem.Name, strObjTypeID, objid)
        If UilCommFunc.delegateOpenFolder IsNot Nothing Then
            UilCommFunc.delegateOpenFolder(objid, strObjTypeID)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_noentrust"), MsgBoxStyle.Information)
        End If

    End Sub


    ''' <summary>
    ''' A part is viewed with all its associated files. A document opens in the browser view only if
    ''' right 2 is granted on that object and version.
    ''' </summary>
    Private Sub ToolStripMenuItemView_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItemView.Click
        Dim objclassname As String
        Dim id, ver As String
        GetObjectInfo(LvWorkspace.FocusedItem.Name, objclassname, id, ver)

        Me.Cursor = Cursors.WaitCursor
        If objclassname = "PartMaster" Then
            Dim colFile As Collection = PartCommFunc.GetPartDocFile(id, CInt(ver))
            PDMView.ViewPartWithDoc(colFile)
        Else
            If Define.g_RightClass.IfHasObjRight(objclassname, id, 2, ver) Then
                PDMView.DocViewWithPDMBrowser(objclassname, id, ver, True, "", "")
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' 对外提供添加对象到工作空间的接口
    ''' </summary>
    ''' <param name="colObj"></param>
    ''' <param name="folderId"></param>
    Public Sub AddObjToWorkspace(ByVal colObj As Collection, ByVal folderId As Integer)

        'colObj每项为字符串数组：0-ID，1-版本号，2-类型，3-名称，5-创建时间，9-对象类型，12-是否有关联文档(为1表示有)

        Dim itemData As ListViewItem
        ' Subitems are added in the workspace layout's column order (rev, pdmtype, name,
        ' createtime, status), so this assumes that layout; elements 4 and 6 to 8 of each array
        ' are not read.
        Dim sourceData As String()
        For index As Integer = 1 To colObj.Count
            sourceData = colObj.Item(index)
            ' Every added row is marked checked out, with that status text and Tag 2.
            itemData = LvWorkspace.Items.Add(sourceData(0))
            itemData.SubItems.Add(sourceData(1))
            itemData.SubItems.Add(sourceData(2))
            itemData.SubItems.Add(sourceData(3))
            itemData.SubItems.Add(sourceData(5))
            itemData.SubItems.Add(ResourceComm.GetResourceInfo("C_unsubmitEdit"))
            ' A part gets icon 8 or 6 from element 12 and a document gets 7. A part whose element
            ' 12 is neither 1 nor 0 keeps the default icon.
            If sourceData(9) = "PartMaster" Then
                If sourceData(12) = "1" Then
                    itemData.ImageIndex = 8
                ElseIf (sourceData(12) = "0") Then
                    itemData.ImageIndex = 6
                End If
            Else
                itemData.ImageIndex = 7
            End If
            ' The key is built exactly as FillLv builds it, with element 9 as the type, so the
            ' modify, delete and update methods can find the row.
            itemData.Name = "workspace<type>" & sourceData(9) & "<id>" & sourceData(0) & "<ver>" & sourceData(1)
            itemData.Tag = "2"
        Next

    End Sub
    ''' <summary>
    ''' 对外提供更新工作空间中对象信息的接口
    ''' </summary>
    ''' <param name="colObj"></param>
    Public Sub ModifyObjInWorkspace(ByVal colObj As Collection)
        ' Finds each row by its key, built from elements 3, 0 and 1 as type, id and version. It
        ' then updates the name from element 4 and, for parts, the icon from element 10; entries
        ' not in the list are ignored.
        Dim sourceData As String()
        Dim itemKey As String, itemData As ListViewItem
        For index As Integer = 1 To colObj.Count
            sourceData = colObj.Item(index)
            itemKey = "workspace<type>" & sourceData(3) & "<id>" & sourceData(0) & "<ver>" & sourceData(1)
            If LvWorkspace.Items.ContainsKey(itemKey) Then
                itemData = LvWorkspace.Items(itemKey)
                ' SubItems(3) is the name column only in the workspace layout.
                itemData.SubItems(3).Text = sourceData(4)
                If sourceData(3) = "PartMaster" Then
                    If sourceData(10) = "1" Then
                        itemData.ImageIndex = 8
                    ElseIf (sourceData(10) = "0") Then
                        itemData.ImageIndex = 6
                    End If
                End If
                ' Every entry in colObj that is found in the list is applied in the same call.
            End If
        Next

    End Sub
    ''' <summary>
    ''' 对外提供删除工作空间中对象的接口
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="clsId"></param>
    ''' <param name="ver"></param>
    Public Sub DeleteObjFromWorkspace(ByVal id As String, ByVal clsId As String, ByVal ver As String)
        '下面代码对文件夹无效，2012.3.23
        Dim itemData As ListViewItem
        ' Removes the row with this key if it is present; a missing key does nothing.
        Dim itemKey As String = "workspace<type>" & clsId & "<id>" & id & "<ver>" & ver
        If LvWorkspace.Items.ContainsKey(itemKey) Then
            itemData = LvWorkspace.Items(itemKey)
            itemData.Remove()
        End If
    End Sub
    ''' <summary>
    ''' 对外提供更新工作空间中对象状态的接口
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="clsId"></param>
    ''' <param name="ver"></param>
    ''' <param name="status"></param>
    ''' <remarks>
    '''1 表示已入库；2表示已签出；3表示已提交编辑
    ''' </remarks>
    Public Sub UpdateObjStatusInWorkspace(ByVal id As String, ByVal clsId As String, ByVal ver As String, ByVal status As String)
        Dim itemData As ListViewItem
        ' Sets the status column to the given display text and maps it back to the numeric Tag.
        ' Text matching none of the three resource strings changes the column but leaves Tag as it
        ' was.
        Dim itemKey As String = "workspace<type>" & clsId & "<id>" & id & "<ver>" & ver
        If LvWorkspace.Items.ContainsKey(itemKey) Then
            itemData = LvWorkspace.Items(itemKey)
            itemData.SubItems(LvWorkspace.Columns("pdmstatus").Index).Text = status
            Select Case status
                Case ResourceComm.GetResourceInfo("C_submitEdit") '已提交编辑
                    ' Tag is stored as an Integer here rather than as text, and the status tests
                    ' elsewhere convert either form.
                    itemData.Tag = 3
                Case ResourceComm.GetResourceInfo("C_submitUnEdit") '已入库
                    itemData.Tag = 1
                Case ResourceComm.GetResourceInfo("C_unsubmitEdit") '已签出
                    itemData.Tag = 2
            End Select
        End If
    End Sub
End Class
