' Gathers the shared entry points of the part screens: the structure window, part queries, the
' new-part menu built from the part class tree and the part create window. ViewPS and CopyPart set
' up a fresh form from their arguments before showing it. Non-modal forms become MDI children only
' when the given parent is an MDI container. AddSubPartHandler is one shared slot used by every
' form.
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common

''' <summary>
''' 零件界面的公共入口：产品结构、零件查询、新建零件菜单、复制零件，以及选择下级零件的回调。
''' </summary>
Public Class UilPartCommFunc
    ''' <summary>选择的对象（每项一个字符串数组，(0)id (1)版本 ...）交给当前登记的窗体</summary>
    Public Delegate Sub AddSubPartEventHandle(ByVal colObj As Collection)
    ''' <summary>当前接收选择结果的处理（FrmPSM、FrmAddSubPart 登记，文件夹查询窗体调用）</summary>
    Public Shared AddSubPartHandler As AddSubPartEventHandle

    ''' <summary>打开零件（objType 0）或产品（1）的产品结构窗口</summary>
    ''' <param name="bEdit">是否显示结构编辑按钮</param>
    ''' <returns>零件不存在时为 False</returns>
    Public Shared Function ViewPS(ByVal objType As Integer, ByVal id As String, ByVal ver As Integer, ByVal bEdit As Boolean, ByVal parentWin As Form, ByVal bModal As Boolean) As Boolean
        Dim objPart As New PDMPart
        objPart.PartID = id
        objPart.Ver = ver
        objPart.PartProperty = Define.g_GetPartProp
        ' The part is loaded with the full part property list before any window exists, so a
        ' missing part returns False and no form opens.
        If Not objPart.GetProperty(Nothing) Then Return False
        Dim frm As New FrmPSM
        frm.objRootPart = objPart
        frm.PartID = id
        frm.PartVer = ver
        frm.bProduct = (objType = 1)
        frm.bPS = True
        frm.bEdit = bEdit
        frm.bModal = bModal
        ' A modal window blocks until it closes and never uses an MDI parent.
        If bModal Then
            frm.ShowDialog(parentWin)
        Else
            If parentWin IsNot Nothing AndAlso parentWin.IsMdiContainer Then frm.MdiParent = parentWin
            frm.Show()
        End If
        Return True
    End Function

    ''' <summary>先取零件查询条件，再打开零件查询窗口列出结果；isRelate 时作为选择窗口，选定后发出 RelatePart。取消查询时为 Nothing</summary>
    Public Shared Function QueryPart(ByVal parentWin As Form, ByVal partType As Integer, ByVal isRelate As Boolean) As FrmPartList
        Dim sqlQuery As String = UilCommFunc.QueryString("partrevision", ResourceComm.GetResourceInfo("l"), "")
        ' An empty query string returns Nothing without opening a list window.
        If sqlQuery = "" Then Return Nothing
        Dim frm As New FrmPartList
        frm.strSqlSource = sqlQuery
        frm.partType = partType
        frm.IsRelate = isRelate
        If parentWin IsNot Nothing AndAlso parentWin.IsMdiContainer Then frm.MdiParent = parentWin
        frm.Show()
        Return frm
    End Function

    ''' <summary>
    ''' 按零件分类树生成“新建零件”菜单：列出 colType 中的分类及其上级，菜单文字为分类名，Name 为分类id
    ''' </summary>
    Public Shared Sub AddPartClassMenu(ByVal toolStripParent As ToolStripMenuItem, ByVal newPartMenuEvent As EventHandler, ByVal superTypeId As String, ByVal colType As Collection)
        ' Only the top-level call, with an empty superTypeId, clears the menu. Recursive calls add
        ' items under the items just created.
        If superTypeId = "" Then toolStripParent.DropDownItems.Clear()
        For Each partType As String() In Define.g_PartTypeProcess.GetSubPartType(superTypeId)
            ' A class is listed when it or any class below it is in colType, so parents of allowed
            ' classes stay reachable. For example, with tree A>B>C and only C in colType, A, B and
            ' C are all added.
            If IsFolderPartType(partType(0), colType) Then
                Dim item As New ToolStripMenuItem(partType(1))
                item.Name = partType(0)
                AddHandler item.Click, newPartMenuEvent
                toolStripParent.DropDownItems.Add(item)
                AddPartClassMenu(item, newPartMenuEvent, partType(0), colType)
            End If
        Next
    End Sub

    ''' <summary>分类本身或其任一下级分类在 colType（以分类id为键）中</summary>
    Private Shared Function IsFolderPartType(ByVal typeId As String, ByVal colType As Collection) As Boolean
        ' colType is keyed by class id, so Contains checks keys. The subtree walk is repeated at
        ' each menu level.
        If colType.Contains(typeId) Then Return True
        For Each partType As String() In Define.g_PartTypeProcess.GetSubPartType(typeId)
            If IsFolderPartType(partType(0), colType) Then Return True
        Next
        Return False
    End Function

    ''' <summary>打开零件创建窗口（FrmCreatePart）：新建、编辑、查看（bReadOnly）或复制（isCopyPart，标题为“复制零件”）</summary>
    Public Shared Sub CopyPart(ByVal partId As String, ByVal partVer As Integer, ByVal bNew As Boolean, ByVal bReadOnly As Boolean, ByVal isCopyPart As Boolean, ByVal copyPartCatalog As String)
        Dim frm As New FrmCreatePart
        frm.partId = partId
        frm.partVersion = partVer
        frm.bNew = bNew
        frm.bEdit = Not bReadOnly
        frm.IsCopyPart = isCopyPart
        frm.CopyPartCatalog = copyPartCatalog
        ' Val turns an empty or non-numeric folder id into 0.
        frm.FolderId = CInt(Val((New PDMFolder).GetFolderId(partId, "PartMaster")))
        If isCopyPart Then frm.Text = ResourceComm.GetResourceInfoReplace("C_CopyPart")
        frm.Show()
    End Sub
End Class
