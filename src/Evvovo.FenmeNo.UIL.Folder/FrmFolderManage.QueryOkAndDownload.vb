' Handles several folder-window actions: building and starting an advanced attribute search,
' downloading a folder tree to disk, binding object types, linking queried objects into the
' current folder, and opening a folder or part structure. The search handler turns the attribute
' grid into a WHERE-style condition string and passes it, with the search type and class, through
' form fields to BeginSearch. The download menu walks the selected tree node recursively through
' LoopDownload, whose ByRef counters and lists collect results across every level for one summary
' message. Most actions check a numeric right code first (4096 to set types, 16 to link objects,
' 256 before downloading, 2 to view structure).
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Part
Imports resCommon = Evvovo.FenmeNo.Common.Resource.ResourceComm


Partial Public Class FrmFolderManage
    Inherits CustomForm

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim i As Integer
        Dim strCondition As String = ""
        Dim ObjectType As String
        Dim tableName As String

        ' An empty type selector gives no table to query, so the search stops before any condition
        ' is built.
        If Me.CustomPopupDocTypeControl1.Text = "" Then
            MsgBox(resCommon.GetResourceInfo("M_seleobjtyperesele"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ObjectType = Me.CustomPopupDocTypeControl1.ObjectType
        ' Picks the table that prefixes every column in the condition: "doc" with Tag "doc" gives
        ' pdmDocmaster, "doc" with any other Tag uses that Tag as a custom table, "ProductFolder"
        ' gives prdfolder, and every other type gives partrevision.
        If ObjectType = "doc" Then
            tableName = Me.CustomPopupDocTypeControl1.Tag.ToString '自定义类型表
            If tableName = "doc" Then
                tableName = "pdmDocmaster"
            End If
        ElseIf ObjectType = "ProductFolder" Then
            tableName = "prdfolder"
        Else
            tableName = "partrevision"
        End If


        ' A floating editor may still hold the value being typed; running its Leave handler first
        ' lets it update the grid before the grid is read (DateEdit1_Leave writes the current
        ' cell).
        If Me.CboInput.Visible Then
            Me.CboInput_Leave(sender, e)
        End If
        If Me.DateEdit1.Visible Then
            Me.DateEdit1_Leave(sender, e)
        End If
        ' Each grid row with a non-blank value adds one "table.column op value and " clause; the
        ' row Tag holds the column name, or "status" for the status row.
        For i = 0 To Me.DataGridViewAttr.RowCount - 1

            If Not (Me.DataGridViewAttr.Rows(i).Cells(1).Value Is Nothing) Then
                If Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString.Trim <> "" Then
                    ' Document status is compared as a quoted string, other statuses as a number
                    ' through Val, so a non-numeric translated status becomes 0.
                    If Me.DataGridViewAttr.Rows(i).Tag.ToString = "status" Then
                        If tableName = "pdmDocmaster" Or ObjectType = "doc" Then
                            strCondition = strCondition & tableName & ".status ='" & Replace(Me.TransStatusToNum(ObjectType, Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString), "'", "''") & "' and "
                        Else
                            strCondition = strCondition & tableName & ".status =" & Val(Me.TransStatusToNum(ObjectType, Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString)) & " and "
                        End If

                    Else
                        ' Rows whose label ends in the full-width-bracketed "from" or "to"
                        ' resource text become date lower or upper bounds; all other rows become
                        ' substring matches with like '%value%'.
                        If Me.DataGridViewAttr.Rows(i).Cells(0).Value.ToString Like "*（" & ResourceComm.GetResourceInfo("C_from") & "）" Then
                            strCondition = strCondition & tableName & "." & Me.DataGridViewAttr.Rows(i).Tag.ToString & " >= cdate('" & Replace(Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString, "'", "''") & "') and "
                        ElseIf Me.DataGridViewAttr.Rows(i).Cells(0).Value.ToString Like "*（" & ResourceComm.GetResourceInfo("M_to") & "）" Then  '输入在上限内
                            strCondition = strCondition & tableName & "." & Me.DataGridViewAttr.Rows(i).Tag.ToString & " <= cdate('" & Replace(Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString, "'", "''") & "') and "
                        Else
                            strCondition = strCondition & tableName & "." & Me.DataGridViewAttr.Rows(i).Tag.ToString & " like '%" & Replace(Me.DataGridViewAttr.Rows(i).Cells(1).Value.ToString, "'", "''") & "%' and "
                        End If

                    End If
                End If
            End If
        Next
        ' Cuts the last four characters, the final "and ", so "t.a like '%x%' and " becomes "t.a
        ' like '%x%' ".
        If strCondition <> "" Then strCondition = strCondition.Substring(0, Len(strCondition) - 4)
        If Me.BackgroundWorkerSearch.IsBusy Then '查询没有完成
            MsgBox(resCommon.GetResourceInfo("M_anosearchtryaga"))
            Exit Sub
        End If

        ' The first search fixes QueryObjectType, and later searches must use the same type, so
        ' one result list never mixes object types.
        If Me.QueryObjectType = "" Then
            Me.QueryObjectType = ObjectType
        ElseIf Me.QueryObjectType <> ObjectType Then '禁止别的类型对象加入查询结果
            MsgBox(resCommon.GetResourceInfo("M_currseleobjtype") & UilFolderCommFunc.TiTleKeyword & resCommon.GetResourceInfo("M_reselectobjtype"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Search state is handed to BeginSearch through fields, so searchType, searchString and
        ' clsId must be set before it is called; Ok stays disabled and Stop enabled while it runs.
        Me.cmdOk.Enabled = False : Me.cmdStop.Enabled = True
        Me.searchType = 1 '高级查询
        Me.searchString = strCondition
        ' For documents, clsId is the resolved table name, such as pdmDocmaster or a custom table;
        ' for other types it is the selector's display text.
        If ObjectType = "doc" Then
            Me.clsId = tableName '自定义类型表
        Else
            Me.clsId = Me.CustomPopupDocTypeControl1.Text
        End If
        Me.BeginSearch()
    End Sub
    ''' <summary>
    ''' 菜单下载，已加上权限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click

        Dim downPath As String = ""
        Dim curFolderId As Integer
        Dim strUnright As String = ""
        Dim strError As String = ""
        Dim intDownload As Integer
        Dim strResult As String = ""
        If g_FunctionConfig.HasWorkFlow Then
            If MsgBox(resCommon.GetResourceInfo("M_notsupimgdocsigh"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Downloading is refused outright when UilCommFunc.DocAllowDownload returns False, before
        ' any path is asked for.
        If Not UilCommFunc.DocAllowDownload Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Exit Sub
        End If

        downPath = UilCommFunc.GetFolderBrowserPath(resCommon.GetResourceInfo("M_obtaindwpath"), True)
        ' An empty path from the folder browser means the user cancelled, so nothing is
        ' downloaded.
        If downPath = "" Then
            Exit Sub
        End If
        Dim pdmTaskProgress As New Evvovo.FenmeNo.UIL.Common.TaskProgress
        pdmTaskProgress.title = resCommon.GetResourceInfo("M_dwimgdocwait") '"正在下载中，请等待"
        pdmTaskProgress.BeginProgress()

        curFolderId = CInt(Mid(Me.xNode.Name, 8))
        ' The Finally block closes the progress window even if the recursive download throws.
        Try
            LoopDownload(Me.xNode, downPath, strUnright, strError, intDownload)
        Finally
            pdmTaskProgress.EndProgress()
        End Try
        ' intDownload starts at 0 and is raised only by LoopDownload, so the success line appears
        ' only when at least one file was written.
        If intDownload > 0 Then
            strResult = resCommon.GetResourceInfo("M_sucess") & resCommon.GetResourceInfo("C_downloadFile") & "：" & intDownload & "个。" & vbCrLf
        End If
        If strUnright <> "" Then
            strResult = strResult & resCommon.GetResourceInfo("M_payattention") & "：" & resCommon.GetResourceInfo("M_follimgdocnodwautho") & vbCrLf & strUnright
        End If
        If strError <> "" Then
            strResult = strResult & resCommon.GetResourceInfo("M_payattention") & "：" & resCommon.GetResourceInfo("M_follimgdocnodwautho") & vbCrLf & strError
        End If
        If strResult <> "" Then
            MsgBox(strResult, MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' Mirrors the tree on disk: each node becomes a subfolder named after its text under the
    ''' parent's path, then each child node is processed with that new path.
    ''' </summary>
    Private Sub LoopDownload(ByVal curNode As TreeNode, ByVal downPath As String, ByRef strUnright As String, ByRef strError As String, ByRef intDownload As Integer)
        Dim xRow() As String
        Dim docId As String
        Dim docName As String
        Dim clsId As String
        Dim keyType As String
        Dim strFrom As String
        Dim str As String = ""
        Dim userStamp As String
        ' Node names carry the numeric folder id from character 8 onward; the first seven
        ' characters are skipped.
        Dim curFolderId As Integer = CInt(Mid(curNode.Name, 8)) '当前目录ID
        Dim curFolderName As String = curNode.Text '当前目录名称
        downPath = downPath & "\" & curFolderName
        ' Creating the directory before any file is written gives both download routines an
        ' existing target folder.
        If Not My.Computer.FileSystem.DirectoryExists(downPath) Then My.Computer.FileSystem.CreateDirectory(downPath)

        Dim pdmFolder As New PDMFolder
        Dim vColl As Collection = pdmFolder.GetFolderDownLoad(curFolderId)

        Dim xNode As TreeNode
        Dim vers As Integer
        ' Each row is read by position: 0 id, 1 version, 2 name, 3 key type, 4 class id, 5 user
        ' stamp.
        For Each xRow In vColl
            docId = xRow(0)
            vers = CInt(xRow(1))
            docName = xRow(2)
            clsId = xRow(4)
            keyType = xRow(3)
            userStamp = xRow(5)
            ' The right check (code 256) runs only when the current user differs from the row's
            ' user stamp, compared case-insensitively; refused ids are listed in strUnright and
            ' skipped.
            If LCase(g_PdmSystem.CurUser) <> LCase(userStamp) Then
                If Not g_RightClass.IfHasObjRight2(clsId, docId, 256, curFolderId, vers.ToString) Then '检出权限
                    strUnright = strUnright & docId & vbCrLf
                    Continue For
                End If
            End If


            ' A set DataInDb bit in the type attributes sends the file through the database
            ' export; otherwise DownLoadDoc fetches it. Both paths log and count a success the
            ' same way, and list a failed id in strError.
            If (g_DocType.GetTypeAttr(clsId) And DocTypeAttr.DataInDb) = DocTypeAttr.DataInDb Then '数据库中有文件
                strFrom = ""
                If FormFileDownLoadFromDB(docId, CStr(vers), clsId, downPath, strFrom) Then '取出文件
                    SaveToLog(docId, docName, keyType, g_PdmSystem.CurUser, resCommon.GetResourceInfo("C_downloadFile"), True, "")
                    intDownload += 1 '导出+1
                Else
                    strError = strError & docId & vbCrLf
                End If
            Else
                str = ""
                If DownLoadDoc(docId, docName, CStr(vers), clsId, str, downPath, "") Then
                    SaveToLog(docId, docName, keyType, g_PdmSystem.CurUser, resCommon.GetResourceInfo("C_downloadFile"), True, "")
                    intDownload += 1 '导出+1
                Else
                    strError = strError & docId & vbCrLf
                End If
            End If
        Next
        ' downPath is ByVal, so each child appends its own name to this node's path while the
        ' ByRef totals keep growing across all levels.
        For Each xNode In curNode.Nodes
            LoopDownload(xNode, downPath, strUnright, strError, intDownload)
        Next

    End Sub
    ''' <summary>
    ''' 菜单设置对象类型，已加上权限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemSetType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemSetType.Click
        ' Setting types needs the manager flag or right 4096 on the selected folder.
        Dim curSelectedNodeId As Integer = CInt(Mid(tvFolder.SelectedNode.Name, 8))
        If m_IsManager Or UilCommFunc.IsHasRight(curSelectedNodeId, 4096) Then
            Dim f As New FrmFolderSetType
            Dim xNode As New System.Windows.Forms.TreeNode
            ' The dialog gets a clone of the selected node and its subtree, so it cannot change
            ' the nodes shown in tvFolder.
            xNode = CType(tvFolder.SelectedNode.Clone(), System.Windows.Forms.TreeNode)
            f.rootTreeNode = xNode
            f.RootId = curSelectedNodeId
            f.RootName = tvFolder.SelectedNode.Text
            f.FolderType = m_FolderType
            f.IsManager = m_IsManager
            f.ShowDialog()
        Else
            MsgBox(resCommon.GetResourceInfo("M_notsetobjclabindautho"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub DateEdit1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateEdit1.Leave
        Me.DateEdit1.Visible = False
        If Me.DateEdit1.Text <> "" Then
            ' A non-empty date is parsed and stored as yyyy-MM-dd text; clearing the editor stores
            ' an empty string in the current cell.
            Me.DataGridViewAttr.CurrentCell.Value = Format(CDate(Me.DateEdit1.Text), "yyyy-MM-dd")
        Else
            Me.DataGridViewAttr.CurrentCell.Value = ""
        End If
    End Sub
    Private Sub CmdActor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdActor.Click

        Dim frmSel As New Evvovo.FenmeNo.UIL.Common.FrmSelRole
        Dim reValue As DialogResult
        frmSel.IsMessage = False
        frmSel.IsRight = True
        Me.Cursor = Cursors.WaitCursor
        ' Cancel disposes the dialog and restores the cursor before leaving, the same cleanup done
        ' on the normal path.
        reValue = frmSel.ShowDialog()
        If reValue = System.Windows.Forms.DialogResult.Cancel Then
            frmSel.Dispose()
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End If
        Dim strActor As String
        ' The first five characters of SelSend are dropped; what remains is stored in the current
        ' attribute cell.
        strActor = Microsoft.VisualBasic.Mid(frmSel.SelSend, 6)
        frmSel.Dispose()
        Me.DataGridViewAttr.CurrentCell.Value = strActor
        Me.Cursor = Cursors.Arrow
    End Sub
    Private Sub ToolStripMenuItemObjRelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemObjRelate.Click
        Dim strResult As String
        Dim colObj As Collection
        ' curFolderId here is the form field, not a local; linking needs right 16 on that folder.
        If Not UilCommFunc.IsHasRight(curFolderId, 16) Then
            MsgBox(resCommon.GetResourceInfo("M_donthavaincurr") & UilFolderCommFunc.TiTleKeyword & resCommon.GetResourceInfo("M_relobjautho"), MsgBoxStyle.Information)
            Exit Sub '没有权限禁止关联对象
        End If

        ' A Nothing result from the folder query means nothing was chosen, so the handler stops.
        Dim vColl As Collection = UilFolderCommFunc.QueryFolder("", True, "")
        If vColl Is Nothing Then Exit Sub

        Dim vColType As Collection
        Dim FolderType As New FolderDocType

        colObj = FolderType.GetFolderType(curFolderId, "doc")
        vColType = FolderType.GetFolderType(curFolderId, "PartMaster")  'product部件

        Dim xRow() As String
        For Each xRow In vColl
            ' Part masters are checked against the folder's PartMaster-bound types by column 6;
            ' other objects are checked against its doc-bound types by column 3. Unbound objects
            ' are listed in strResult and not inserted.
            If LCase(xRow(3)) = "partmaster" Then  'product部件
                If Not vColType.Contains(xRow(6)) Then
                    strResult = strResult & vbCrLf & resCommon.GetResourceInfo("C_object") & "【" + xRow(0) + "】，" + resCommon.GetResourceInfo("C_type") & "【" + xRow(6) & "】"
                    Continue For
                End If
            Else
                If Not colObj.Contains(xRow(3)) Then
                    strResult = strResult & vbCrLf & resCommon.GetResourceInfo("C_object") & "【" + xRow(0) + "】，" + resCommon.GetResourceInfo("C_type") & "【" + xRow(6) & "】"
                    Continue For
                End If
            End If
            If pdmFolder.InsertObj(xRow(10), CInt(xRow(1)), xRow(3), xRow(6), curFolderId, "", 1) Then
                ' A node is added only after InsertObj returns True; its twelve values follow the
                ' target list's column order, with a fixed "1" in the eleventh position.
                Dim xNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.tvlFolder.AppendNode(New Object() {xRow(0), xRow(1), xRow(6), xRow(2), xRow(4), xRow(7), xRow(8), xRow(9), xRow(5), xRow(3), "1", xRow(10)}, -1)
                ' Column 11 holds the object's plain icon index, which is swapped for the matching
                ' ST variant; icons that show a linked document also set HasChildren so the node
                ' can expand. Unknown values fall back to the checked-document icon.
                Select Case xRow(11)
                    Case CStr(imageIndexPartNoDoc)
                        xNode.ImageIndex = imageIndexPartNoDocST
                    Case CStr(imageIndexPartWithDoc)
                        xNode.ImageIndex = imageIndexPartWithDocST
                        xNode.HasChildren = True
                    Case CStr(imageIndexPartNoDocCheck)
                        xNode.ImageIndex = imageIndexPartNoDocCheckST
                    Case CStr(imageIndexPartWithDocCheck)
                        xNode.ImageIndex = imageIndexPartWithDocCheckST
                        xNode.HasChildren = True
                    Case CStr(imageIndexDoc)
                        xNode.ImageIndex = imageIndexDocST
                    Case CStr(imageIndexDocCheck)
                        xNode.ImageIndex = imageIndexDocCheckST
                    Case Else
                        xNode.ImageIndex = imageIndexDocCheckST
                End Select
                xNode.SelectImageIndex = xNode.ImageIndex
                SaveToLog(xRow(0), xRow(2), xRow(3), g_PdmSystem.CurUser, "在目录代号" & CStr(curFolderId) & "中进行了对象关联", True, "")
            End If
        Next
        If strResult <> "" Then
            MsgBox(resCommon.GetResourceInfo("M_thefollowobj") & vbLf & vbCr & strResult & vbLf & vbCr & resCommon.GetResourceInfo("M_typenotbindcurr") & UilFolderCommFunc.TiTleKeyword + "，" + resCommon.GetResourceInfo("M_notrelcurr") & UilFolderCommFunc.TiTleKeyword + resCommon.GetResourceInfo("M_under") + "。", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub ToolStripMenuItemOpenFolder2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenFolder2.Click
        Dim curNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Me.currentTreeList.FocusedNode
        ' In the search result list, the folder id is the first "<$$>"-separated part of the node
        ' Tag; in other lists it is looked up from the object's id and class.
        If Me.currentTreeList.Name = "tvlSearchResult" Then
            Dim strTag As String() = Split(CStr(curNode.Tag), "<$$>")
            Dim intFolderID As Integer = CInt(strTag(0))
            OpenFolder(intFolderID, curNode(keyId).ToString, "")
        Else
            Dim docId As String = curNode(keyId).ToString
            Dim clsId As String = curNode(keyClsId).ToString
            Dim intFolderID As Integer = CInt(pdmFolder.GetFolderId(docId, clsId))
            OpenFolder(intFolderID, docId, clsId)
        End If
    End Sub

    Private Sub ToolStripMenuItemStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemStructure.Click
        Dim strObjName As String = Me.tvFolder.SelectedNode.Name
        Dim curFolderId As Integer = CInt(Mid(strObjName, 8))
        Dim productFolder As New PDMFolder
        Dim correlativePartId As String = productFolder.GetProductFolderCorrelativePartId(curFolderId)
        If correlativePartId = "" Then
            MsgBox(resCommon.GetResourceInfoReplace("M_ProductFolderUnsetCorrelativePart"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim docId As String
        Dim vers As Integer
        Dim isFind As Boolean = False
        ' Only the top-level nodes of tvlFolder are searched, for a PartMaster whose first column
        ' equals the folder's linked part id.
        For Each xNode As DevExpress.XtraTreeList.Nodes.TreeListNode In Me.tvlFolder.Nodes
            If xNode(0).ToString = correlativePartId And CStr(xNode(keyClsId)) = "PartMaster" Then
                docId = xNode(keyId).ToString
                vers = CInt(xNode(1).ToString)
                isFind = True
                Exit For
            End If
        Next
        If isFind Then
            ' Viewing the part structure needs right 2 on the found part version within the
            ' current folder.
            If g_RightClass.IfHasObjRight2("PartMaster", docId, 2, curFolderId, vers.ToString) Then '浏览权限
                UilPartCommFunc.ViewPS(0, docId, vers, True, Me.MdiParent, False) '浏览部件结构
            Else
                MsgBox(resCommon.GetResourceInfo("M_notpermtoviewps"), MsgBoxStyle.Information)
            End If
        Else
            MsgBox(resCommon.GetResourceInfoReplace("M_CorrelativePartIsNotCurrentFolder"), MsgBoxStyle.Information)
            Exit Sub
        End If
    End Sub

End Class
