' Partial form logic for opening the focused object from a result tree, running object searches on
' a background worker, starting the three import wizards and building the attribute grid used as
' search criteria. Viewing checks rights against the focused node's columns and then either shows
' a part, hands a downloaded file to an integration application over a socket, or opens the
' built-in browser. A search runs in BackgroundWorkerSearch, passes results back to the UI thread,
' and restores the button pair for its search type when it completes. Each import entry point
' checks the folder's New1 right, collects settings in FrmImportSet and opens FrmImport as an MDI
' child. The attribute grid is rebuilt from colProperties whenever the document type changes, and
' cell clicks position overlay editors on top of that grid.
Imports System.ComponentModel
Imports System.Resources
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.FullTxtSearch

Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.DataImportExport
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.Part
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.WorkFlow

Partial Public Class FrmFolderManage
    Inherits CustomForm

#Region "Query object"

    Private Sub ToolStripMenuItemObjView_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItemObjView.Click
        Dim fileId As String
        Dim classId As String
        Dim objectId As String
        Dim fileName As String
        ' Reads the object id, class id, file name, file id and checking user from the focused
        ' row; every later right check and view call uses these values.
        objectId = currentTreeList.FocusedNode(keyId).ToString
        classId = currentTreeList.FocusedNode(keyClsId).ToString
        fileName = currentTreeList.FocusedNode(1).ToString
        fileId = currentTreeList.FocusedNode(0).ToString
        Dim checkUser As String = currentTreeList.FocusedNode(7).ToString
        ' Rights are checked only when the current user is not the one in column 7, compared
        ' case-insensitively through LCase; that user views without a check.
        If LCase(Define.g_PdmSystem.CurUser) <> LCase(checkUser) Then
            ' Attachment rows are checked as "PartMaster" against the id of their parent node,
            ' so an attachment node must have a parent.
            If currentTreeList.FocusedNode.Tag.ToString = AttachmentTag Then
                ' Approval is the permission treated as the right to view here, and an attachment
                ' is checked under the part's id rather than its own.
                If Not Define.g_RightClass.IfHasObjRight2("PartMaster", currentTreeList.FocusedNode.ParentNode(keyId).ToString, PermModel.Approval, Me.curFolderId, fileName) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            Else
                ' Ordinary rows are checked with their own class id and object id.
                If Not Define.g_RightClass.IfHasObjRight2(classId, objectId, PermModel.Approval, Me.curFolderId, fileName) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_noviewpermis"), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        End If
        ' The early exits above run before the wait cursor is set. Later early exits must reset
        ' the cursor themselves, as the download branch does.
        Cursor = Cursors.WaitCursor
        If LCase(classId) = "partmaster" Then

            ' For parts, column 1 is converted to an integer and passed with the object id to
            ' collect the part's documents and files for the part viewer.
            Dim dic As Collection = PartCommFunc.GetPartDocFile(objectId, CInt(fileName))
            PDMView.ViewPartWithDoc(dic)
        Else

            'Integration applications download the file to the local work folder and start it there.
            If IsCalledByIntegration Then
                Dim localFilePath As String = ""
                Dim fileVersion As String = currentTreeList.FocusedNode(3).ToString
                ' Downloading needs CheckOutObj in addition to the view right already checked, and
                ' it uses the same skip for the checking user.
                If LCase(Define.g_PdmSystem.CurUser) <> LCase(checkUser) Then
                    If Not Define.g_RightClass.IfHasObjRight2(classId, objectId, PermModel.CheckOutObj, Me.curFolderId, fileName.ToString) Then
                        Cursor = Cursors.Default
                        MsgBox(ResourceComm.GetResourceInfo("M_nodwobjauthoopinv"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
                ' On success, DownLoadDoc fills localFilePath with the file written under the
                ' user's work folder. The path is then sent as an "<OPEN>@@" message to this
                ' computer without waiting for a reply.
                If DocCommFunc.DownLoadDoc(objectId, fileVersion, fileName, classId, localFilePath, Define.g_PdmSystem.WorkFolder, "") Then
                    Dim msgStr As String = "<OPEN>@@" & localFilePath
                    SocketCommFunc.SendMessageNoWait(My.Computer.Name, 11031, msgStr)
                Else
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_imgdocdwfailcheck"), MsgBoxStyle.Information)
                End If
            Else
                PDMView.PartViewWithPDMBrowser(classId, objectId, fileName)
            End If


        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and takes the folder id as e.Argument. Form controls may only be
    ''' touched through Invoke.
    ''' </summary>
    Private Sub BackgroundWorkerSearch_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorkerSearch.DoWork
        ' Begin the time-consuming search.

        If BackgroundWorkerSearch.CancellationPending Then

            ' Set up the Cancel property of the event args and exit. 
            e.Cancel = True

        Else

            If searchType = 0 Then ' This is the default search "file name", because the file is not version. 
                ' The folder's search object collection is built here on the worker thread, and
                ' FillSearchResultNew is then marshalled to the UI thread through Invoke, which
                ' blocks until the tree is filled.
                Dim fldr As New PDMFolder
                Dim coll As Collection = fldr.GetFolderSearchObject(CInt(e.Argument), searchString, "")
                Dim caller As New FillSearchResultDelegateNew(AddressOf FillSearchResultNew)
                Invoke(caller, New Object() {coll})
            Else
                ' The attribute search runs SearchObject first and then GetSearchObject, which
                ' receives the worker and its event args.
                SearchObject(CInt(e.Argument), searchString, folderPath)
                GetSearchObject(CInt(e.Argument), searchString, folderPath, BackgroundWorkerSearch, e)
            End If

        End If

        ' Update the status bar message.
        ToolStripStatusLabelShowText()


    End Sub

    ''' <summary>
    ''' Stops the file-name search and swaps the enabled state of its two buttons; the other search
    ''' type uses cmdStop_Click instead.
    ''' </summary>
    Private Sub ButtonStopSearch_Click(sender As Object, e As EventArgs) Handles ButtonStopSearch.Click
        Try
            EndSearch()
            Me.cmdSearch.Enabled = True
            Me.ButtonStopSearch.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after DoWork ends, whether it was cancelled or completed. The button
    ''' pair is chosen by searchType so that it matches the pair disabled when the search was
    ''' started.
    ''' </summary>
    Private Sub BackgroundWorkerSearch_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerSearch.RunWorkerCompleted
        If searchType = 0 Then
            Me.ButtonStopSearch.Enabled = False
            Me.cmdSearch.Enabled = True
        Else
            Me.cmdOk.Enabled = True
            Me.cmdStop.Enabled = False
        End If
        ' Closes the form-level progress indicator; the import methods below declare their own
        ' local worker, which hides this field inside them.
        worker.EndProgress()
        ' The object type filter is cleared after a search unless the form was opened as a folder
        ' query.
        If Not m_isQueryFolder Then
            QueryObjectType = ""
        End If

        ' Shows message "2" with the number of top-level result nodes.
        ToolStripStatusLabelShowText("2", tvlSearchResult.Nodes.Count)
    End Sub

#End Region

#Region "Import data"
    ''' <summary>
    ''' Press the import file button in the directory management.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemImportFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemImportFile.Click
        ' Tree node names have the form "folder_" followed by the id, so Mid from position 8 skips
        ' the seven-character prefix: "folder_42" gives "42", and CShort turns that into 42.
        ImportFile(CShort(Mid(xNode.Name, 8)))
    End Sub
    ''' <summary>
    ''' Directory management, click the right mouse menu to import button file.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemImportCatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemImportCatch.Click
        ImportCatch(CShort(Mid(xNode.Name, 8)))
    End Sub
    ''' <summary>
    ''' Directory management, click the right mouse button need to import excel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemImportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemImportExcel.Click
        ImportExcel(CShort(Mid(xNode.Name, 8)))
    End Sub

    ''' <summary>
    ''' Finds the tree node named "folder_" plus the id anywhere in the tree and reloads its
    ''' children; nothing happens when no node has that name.
    ''' </summary>
    Public Sub RefreshFolderTree(ByVal folderId As Integer)
        Dim xNodes() As TreeNode = tvFolder.Nodes.Find("folder_" & folderId, True)
        If xNodes.Length > 0 Then
            UilFolderCommFunc.BaseRefreshFolderTree(folderId, xNodes(0), Me.m_FolderType, Me.ImageList1)
        End If
    End Sub
    ''' <summary>
    ''' Import file 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportFile(ByVal folderId As Integer)
        ' Importing creates objects, so it requires the New1 right on the target folder; without
        ' it a message is built from three resource parts and nothing opens.
        If Not UilCommFunc.IsHasRight(folderId, PermModel.New1) Then
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' ImportType 0 is a plain file import; the same number is set on FrmImport below, and the
        ' two must match.
        Dim frm As New FrmImportSet()
        frm.ImportType = 0
        frm.FolderId = folderId

        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim dataFiles() As String
            If frm.IsSelectFile Then
                ' When picking files, a cancelled dialog leaves an empty first element, which ends
                ' the import.
                dataFiles = UilCommFunc.MultiOpenFile(ResourceComm.GetResourceInfo("M_seleexpfile"), ResourceComm.GetResourceInfo("M_allfile"))
                If dataFiles(0) = "" Then Exit Sub
            Else
                ' In folder mode the chosen folder path becomes the only entry of dataFiles, and
                ' FrmImport receives it in the same array property.
                Dim dataFile As String = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_seleexpfolder"))
                If dataFile = "" Then Exit Sub
                ReDim dataFiles(0)
                dataFiles(0) = dataFile
            End If
            ' The progress indicator stays up while FrmImport is built and opened, and it is
            ' closed after the child window is shown.
            Dim worker As Evvovo.FenmeNo.UIL.Common.TaskProgress = New Evvovo.FenmeNo.UIL.Common.TaskProgress()
            worker.title = ResourceComm.GetResourceInfo("M_dataRead")
            worker.BeginProgress()
            Dim wFrm As New FrmImport()

            wFrm.ImportFile = dataFiles
            wFrm.ImportType = 0
            ' Every setting is copied from the settings dialog before it is disposed below. Any
            ' new option must be read before Dispose.
            wFrm.ClsId = frm.ClsId
            wFrm.ClsName = frm.ClsName
            wFrm.ClsType = frm.ClsType
            wFrm.FolderId = folderId
            wFrm.IDCreateMode = frm.IDCreateMode
            wFrm.IsCreateFolder = frm.IsCreateFolder
            frm.Dispose()

            ' FrmImport opens as a child of this form's MDI parent, so the import goes on in a
            ' separate window while this method returns.
            UilCommFunc.OpenMdiChild(wFrm, MdiParent)
            worker.EndProgress()
        End If
    End Sub
    ''' <summary>
    '''Import catch file
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportCatch(ByVal folderId As Integer)

        If Not UilCommFunc.IsHasRight(folderId, PermModel.New1) Then
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim frm As New FrmImportSet()
        ' ImportType 1 is the drawing import, and the file dialog below uses the AutoCAD filter.
        frm.ImportType = 1
        frm.FolderId = folderId
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim dataFiles() As String
            If frm.IsSelectFile Then
                dataFiles = UilCommFunc.MultiOpenFile(ResourceComm.GetResourceInfo("M_seleexpfile"), ResourceComm.GetResourceInfo("M_autocadfile"))
                If dataFiles(0) = "" Then Exit Sub
            Else
                Dim dataFile As String = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_seleexpfolder"))
                If dataFile = "" Then Exit Sub
                ReDim dataFiles(0)
                dataFiles(0) = dataFile
            End If
            Dim worker As Evvovo.FenmeNo.UIL.Common.TaskProgress = New Evvovo.FenmeNo.UIL.Common.TaskProgress()
            worker.title = ResourceComm.GetResourceInfo("M_dataRead")
            worker.BeginProgress()

            Dim wFrm As New FrmImport()
            wFrm.ImportFile = dataFiles
            wFrm.ImportType = 1
            wFrm.ClsId = frm.ClsId
            wFrm.ClsName = frm.ClsName
            wFrm.ClsType = frm.ClsType
            wFrm.FolderId = folderId
            ' Drawing imports also carry the part, document, structure and title-block options and
            ' the GB numbering settings, all taken from the settings dialog.
            wFrm.IsCreatePart = frm.IsCreatePart
            wFrm.IsCreateDoc = frm.IsCreateDoc
            wFrm.IsCreatePartStr = frm.IsCreatePartStr
            wFrm.IsCreatePartToDoc = frm.IsCreatePartToDoc
            wFrm.IsTitleReplaceBom = frm.IsTitleReplaceBom
            wFrm.GBSet = frm.GBSet
            wFrm.GBId = frm.GBId
            wFrm.GBSeperator = frm.GBSeperator
            wFrm.GBUniteItem = frm.GBUniteItem
            frm.Dispose()
            UilCommFunc.OpenMdiChild(wFrm, MdiParent)
            worker.EndProgress()
        End If
    End Sub
    ''' <summary>
    ''' Import attribute information Excel table 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportExcel(ByVal folderId As Integer)

        If Not UilCommFunc.IsHasRight(folderId, PermModel.New1) Then
            MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & UilFolderCommFunc.TiTleKeyword & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim frm As New FrmImportSet()
        ' ImportType 2 is the Excel attribute import, which always uses a single template file.
        frm.ImportType = 2
        frm.FolderId = folderId
        frm.ShowDialog()
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim dataFiles(0) As String
            ' The suggested file name is the class name followed by the template suffix, and an
            ' empty return means the user cancelled.
            Dim dataFile As String = UilCommFunc.OpenFile(ResourceComm.GetResourceInfo("M_selectTemp"), ResourceComm.GetResourceInfo("M_excel"), frm.ClsName & ResourceComm.GetResourceInfo("M_importTemp"))
            If dataFile = "" Then Exit Sub
            dataFiles(0) = dataFile
            Dim worker As Evvovo.FenmeNo.UIL.Common.TaskProgress = New Evvovo.FenmeNo.UIL.Common.TaskProgress()
            worker.title = ResourceComm.GetResourceInfo("M_dataRead")
            worker.BeginProgress()

            Dim wFrm As New FrmImport()
            wFrm.ImportFile = dataFiles
            wFrm.ImportType = 2
            wFrm.ClsId = frm.ClsId
            wFrm.ClsName = frm.ClsName
            wFrm.ClsType = frm.ClsType
            wFrm.FolderId = folderId
            ' IsUpdate is the only option copied for this import type besides the class and
            ' folder.
            wFrm.IsUpdate = frm.IsUpdate
            frm.Dispose()
            UilCommFunc.OpenMdiChild(wFrm, MdiParent)
            worker.EndProgress()
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Import files into the current folder.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemObjImportFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemObjImportFile.Click
        ' The object-list menu imports into the folder currently open, not the folder node that
        ' was right-clicked in the tree.
        ImportFile(curFolderId)
    End Sub
    ''' <summary>
    ''' Import drawing files into the current folder.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemObjImportCatch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemObjImportCatch.Click
        ImportCatch(curFolderId)
    End Sub
    ''' <summary>
    ''' Import an Excel template into the current folder.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ToolStripMenuItemObjImportExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemObjImportExcel.Click
        ImportExcel(curFolderId)
    End Sub
    ''' <summary>
    ''' Master document information control width, height, 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Resize
        ' Lays out the criteria panel top to bottom: the type control, the grid 5 px below it,
        ' then the buttons 6 px below the grid.
        Me.CustomPopupDocTypeControl1.Width = Me.TabControl1.Width - imageIndexPartNoDoc
        Me.DataGridViewAttr.Top = Me.CustomPopupDocTypeControl1.Top + Me.CustomPopupDocTypeControl1.Height + 5
        Me.DataGridViewAttr.Width = Me.CustomPopupDocTypeControl1.Width
        ' The value column fills the width left after column 0, less 5 px; the check guards
        ' against a grid without columns.
        If Me.DataGridViewAttr.ColumnCount > 0 Then
            Me.DataGridViewAttr.Columns(1).Width = Me.DataGridViewAttr.Width - Me.DataGridViewAttr.Columns(0).Width - 5
        End If
        Me.DataGridViewAttr.Height = Me.TabControl1.Height - 90
        Me.cmdOk.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.Height + 6
        Me.cmdStop.Top = Me.cmdOk.Top
        ' cmdStop is right-aligned with the grid, and cmdOk starts 43 px to the left of cmdStop's
        ' left edge.
        Me.cmdStop.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.Width - Me.cmdStop.Width
        Me.cmdOk.Left = Me.cmdStop.Left - 43

    End Sub
    ''' <summary>
    '''  Check Document Type control input
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomPopupDocTypeControl1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CustomPopupDocTypeControl1.TextChanged
        ' The control's Tag holds the class id; until it is set no criteria grid can be built, and
        ' the grid keeps its old rows.
        CmdActor.Visible = False
        If Me.CustomPopupDocTypeControl1.Tag Is Nothing Then Exit Sub
        Dim clsId As String = Me.CustomPopupDocTypeControl1.Tag.ToString
        Dim docType As String = Me.CustomPopupDocTypeControl1.Text
        Dim objectType As String = CustomPopupDocTypeControl1.ObjectType
        ' The short id "doc" is mapped to the document master class before the properties are
        ' loaded.
        If clsId = "doc" Then clsId = "pdmDocmaster"
        ' colProperties is a form field; DataGridViewAttr_CellClick later looks up each row's
        ' property in it by name, so it must stay in step with the grid rows.
        colProperties = New DEL.ClassProp.ColProperties()

        colProperties.ClsId = clsId
        'Get the set of all title
        colProperties.ClassprosInitialize()
        'Get class attribute list   
        Me.DataGridViewAttr.Rows.Clear()
        For Each myProperty As DEL.ClassProp.ClassProperty In colProperties
            ' The key id column and "oid" are never offered as criteria.
            If myProperty.Name = keyId Or myProperty.Name = "oid" Then
                Continue For
            Else
                If objectType = "PartMaster" And myProperty.Name = "type" Then
                    Continue For
                End If
                Me.DataGridViewAttr.Rows.Add()
                ' Each row's Tag stores the property name, which is the key that CellClick uses to
                ' find the property again.
                Me.DataGridViewAttr.Rows(Me.DataGridViewAttr.RowCount - 1).Tag = myProperty.Name
                ' A datetime property gets two rows, "from" and "to", both tagged with the same
                ' name; for an alias Created this gives "Created（from）" and "Created（to）", and
                ' both open the date editor.
                If myProperty.DataType = "datetime" Then
                    Me.DataGridViewAttr.Rows(Me.DataGridViewAttr.RowCount - 1).Cells(0).Value = myProperty.PdmAlias & "（" & ResourceComm.GetResourceInfo("C_from") & "）"
                    Me.DataGridViewAttr.Rows.Add()
                    Me.DataGridViewAttr.Rows(Me.DataGridViewAttr.RowCount - 1).Tag = myProperty.Name
                    Me.DataGridViewAttr.Rows(Me.DataGridViewAttr.RowCount - 1).Cells(0).Value = myProperty.PdmAlias & "（" & ResourceComm.GetResourceInfo("M_to") & "）"
                Else
                    Me.DataGridViewAttr.Rows(Me.DataGridViewAttr.RowCount - 1).Cells(0).Value = myProperty.PdmAlias
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Document information: Click on the property set, which displays different attributes. Using input box, or combo box, or date choice drop-down list, or user selection box. 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DataGridViewAttr_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridViewAttr.CellClick
        ' All overlay editors are hidden first, so at most one is visible after the click.
        Me.CboInput.Visible = False
        Me.DateEdit1.Visible = False
        Me.CmdActor.Visible = False
        ' Only the value column (index 1) is editable, and the header row (index -1) is ignored.
        If e.ColumnIndex <> 1 Then
            Exit Sub
        End If
        If e.RowIndex = -1 Then Exit Sub

        Dim myProperty As DEL.ClassProp.ClassProperty
        myProperty = colProperties.Item(CType(Me.DataGridViewAttr.Rows(e.RowIndex).Tag, String))

        Dim i As Integer
        Dim arr() As String

        ' The status list offers a blank entry plus the effective and checked-out texts; the blank
        ' entry lets a criterion be cleared.
        If myProperty.Name = "status" Then
            ' Status drop-down list
            Me.CboInput.Items.Clear()
            Me.CboInput.Items.Add("")
            Me.CboInput.Items.Add(ResourceComm.GetResourceInfo("M_effect"))
            Me.CboInput.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
            Me.CboInput.Text = ""
            ' The entry equal to the cell's current text is preselected; if none matches, the
            ' combo box stays blank.
            For i = 0 To Me.CboInput.Items.Count - 1
                If Me.CboInput.Items(i).ToString = CStr(DataGridViewAttr.CurrentCell.Value) Then
                    Me.CboInput.SelectedIndex = i

                    Exit For
                End If
            Next i

            Me.CboInput.Visible = True
            ' The cell rectangle is relative to the grid, so the grid's own Top and Left are added
            ' to place the editor in the grid's container.
            Me.CboInput.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            Me.CboInput.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            Me.CboInput.Width = Me.DataGridViewAttr.Columns(e.ColumnIndex).Width
        ElseIf myProperty.Name = "creater" Then
            ' Creator selection users 
            Me.CmdActor.Visible = True
            Me.CmdActor.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top
            ' The user picker button is right-aligned inside the clicked cell and sits on top of
            ' the cell rather than replacing it.
            Me.CmdActor.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left + Me.DataGridViewAttr.Columns(e.ColumnIndex).Width - Me.CmdActor.Width
        ElseIf myProperty.Name = "filetype" Then
            ' File type drop-down list
            Me.CboInput.Items.Clear()
            Me.CboInput.Items.Add("")
            ' The file type list comes from the global file type table, from index 0 through its
            ' upper bound.
            For i = 0 To UBound(Define.g_FileType.ColFileType)
                Me.CboInput.Items.Add(Define.g_FileType.ColFileType(i).fileId)
            Next i
            Me.CboInput.Text = ""

            For i = 0 To Me.CboInput.Items.Count - 1
                If Me.CboInput.Items(i).ToString = CStr(DataGridViewAttr.CurrentCell.Value) Then
                    Me.CboInput.SelectedIndex = i
                    Exit For
                End If
            Next i
            Me.CboInput.Visible = True
            Me.CboInput.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            Me.CboInput.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            Me.CboInput.Width = Me.DataGridViewAttr.Columns(e.ColumnIndex).Width
        ElseIf myProperty.IsCombox(arr) Then
            'Miscellaneous drop-down list 
            Me.CboInput.Items.Clear()
            Me.CboInput.Items.Add("")
            For i = 1 To UBound(arr)
                Me.CboInput.Items.Add(Trim(arr(i)))
            Next i
            Me.CboInput.Text = ""

            For i = 0 To Me.CboInput.Items.Count - 1
                If Me.CboInput.Items(i).ToString = CStr(DataGridViewAttr.CurrentCell.Value) Then

                    Me.CboInput.SelectedIndex = i
                    Exit For
                End If
            Next i
            Me.CboInput.Visible = True
            Me.CboInput.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            Me.CboInput.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            Me.CboInput.Width = Me.DataGridViewAttr.Columns(e.ColumnIndex).Width
        ElseIf myProperty.DataType = "datetime" Then
            Me.DateEdit1.Visible = True
            Me.DateEdit1.Top = Me.DataGridViewAttr.Top + Me.DataGridViewAttr.GetRowDisplayRectangle(e.RowIndex, False).Top + 1
            Me.DateEdit1.Left = Me.DataGridViewAttr.Left + Me.DataGridViewAttr.GetColumnDisplayRectangle(e.ColumnIndex, False).Left
            Me.DateEdit1.Width = Me.DataGridViewAttr.Columns(e.ColumnIndex).Width
            ' An empty cell opens the date editor on the current date and time; otherwise the
            ' editor shows the cell's value.
            Me.DateEdit1.Text = CStr(IIf(CStr(Me.DataGridViewAttr.CurrentCell.Value) = "", Now, Me.DataGridViewAttr.CurrentCell.Value))

        End If
    End Sub


    ''' <summary>
    ''' Writes the combo box text back to the current cell when it loses focus, so the cell value is
    ''' the search criterion.
    ''' </summary>
    Private Sub CboInput_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboInput.Leave
        Me.CboInput.Visible = False
        Me.DataGridViewAttr.CurrentCell.Value = Me.CboInput.Text
    End Sub


    ''' <summary>
    ''' The overlays are placed at fixed coordinates and do not move when the grid scrolls, so an
    ''' open editor is closed through its leave handler first.
    ''' </summary>
    Private Sub DataGridViewAttr_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles DataGridViewAttr.Scroll
        If Me.CboInput.Visible Then
            CboInput_Leave(sender, e)
        End If
        If Me.DateEdit1.Visible Then
            DateEdit1_Leave(sender, e)
        End If
    End Sub
    'Terminate the task
    Private Sub cmdStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStop.Click
        ' Restores the buttons at once rather than waiting for RunWorkerCompleted, then asks the
        ' search to end.
        cmdOk.Enabled = True
        cmdStop.Enabled = False
        EndSearch()
    End Sub

    ''' <summary>
    ''' Maps status display text to its stored code, and parts use different codes from other
    ''' classes. For "PartMaster" the effective text gives "1" and checked out gives "2"; for any
    ''' other type they give "8" and "1". The disused text gives "16" for both. Any other value,
    ''' including blank, reaches the end of the function and returns Nothing.
    ''' </summary>
    Public Function TransStatusToNum(ByVal objectType As String, ByVal value As String) As String
        If objectType = "PartMaster" Then
            If value = ResourceComm.GetResourceInfo("M_effect") Then
                Return "1"
            ElseIf value = ResourceComm.GetResourceInfo("C_checkout") Then
                Return "2"
            ElseIf value = ResourceComm.GetResourceInfo("C_disuse") Then
                Return "16"
            End If
        Else
            If value = ResourceComm.GetResourceInfo("M_effect") Then
                Return "8"
            ElseIf value = ResourceComm.GetResourceInfo("C_checkout") Then
                Return "1"
            ElseIf value = ResourceComm.GetResourceInfo("C_disuse") Then
                Return "16"
            End If
        End If
    End Function
End Class
