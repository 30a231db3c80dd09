' Handles two buttons of a part form: one opens documents for the part and one saves the form and
' closes it. The document button works in two ways. For a new part, it first gets a document type
' if none is set yet, then opens a window for creating a document. For an existing part, it shows
' the documents linked to that part. The save handler commits any value still in an editor, checks
' the target folder when copying a part, and calls SaveData. It then adds each new part to the
' folder and hands the collections of new and changed parts to the registered delegates before it
' closes the form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports DevExpress.XtraEditors
Partial Public Class FrmCreatePart
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents ChkPartInfo As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents fgdDocContents As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents cmdAddItem As System.Windows.Forms.Button
    Public WithEvents cmdDeleteItem As System.Windows.Forms.Button
    Public WithEvents cmdInsert As System.Windows.Forms.Button
    Public WithEvents cbIn As System.Windows.Forms.ComboBox
    Public WithEvents cmdImport2 As System.Windows.Forms.Button
    Public WithEvents cmdSubPartIDCode As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdImport As System.Windows.Forms.Button
    Public WithEvents cmdFindFile As System.Windows.Forms.Button
    Public WithEvents fraExtAttr As System.Windows.Forms.GroupBox
    Public WithEvents cmdAttrCode As System.Windows.Forms.Button
    Public WithEvents cbInput As System.Windows.Forms.ComboBox
    Public WithEvents tbInput As System.Windows.Forms.TextBox
    Public WithEvents fgdDocuExtraType As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents fraBaseAttr As System.Windows.Forms.GroupBox
    Public WithEvents cboType As System.Windows.Forms.ComboBox
    Public WithEvents txtPartId As System.Windows.Forms.TextBox
    Public WithEvents cmdCode As System.Windows.Forms.Button
    Public WithEvents tbDocuName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cmdDoc As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdProcess As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FolderTree1 As Evvovo.FenmeNo.UIL.Common.FolderTree

    ''' <summary>
    ''' Shadows hides any base member with this name. The event is raised after a new part is saved
    ''' successfully, and it carries colNewpart, which may be Nothing.
    ''' </summary>
    Public Shadows Event RelatePart As RelatePartEventHandler
    Private Sub cmdDoc_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDoc.Click
        If bNew Then '打开关联文档窗口
            Dim frmSelect As FrmSelectDocType
            Dim result As System.Windows.Forms.DialogResult
            ' An empty DocTypeID means no document type has been chosen yet. The selected type is
            ' stored on the form, so later clicks skip the selection dialog.
            If DocTypeID = "" Then
                frmSelect = New FrmSelectDocType()
                frmSelect.FolderId = Me.FolderId
                result = frmSelect.ShowDialog(Me)

                ' If the user cancels, the code jumps to DocExit so that no document window opens.
                ' The selection dialog is disposed on both paths.
                If result <> DialogResult.OK Then
                    frmSelect.Dispose()
                    GoTo DocExit
                Else
                    DocTypeID = frmSelect.DocTypeId
                    frmSelect.Dispose()
                End If
            End If

            ' frmDoc is kept across clicks. It is created the first time, created again if the
            ' user has closed it (which disposes it), and otherwise given the current file name
            ' and type and shown again. So each part form has at most one document window.
            If frmDoc Is Nothing Then
                frmDoc = New FrmDocCreateNormal
                With frmDoc
                    .bIsCallbyPart = True
                    .successSave = True
                    .bCancel = False
                    .strFileName = strFileName
                    .docTypeID = Me.DocTypeID
                    .operate = OpType.Add
                    .Show()
                End With
            Else
                If frmDoc.IsDisposed Then
                    frmDoc = New FrmDocCreateNormal
                    With frmDoc
                        .bIsCallbyPart = True
                        .successSave = True
                        .bCancel = False
                        .strFileName = strFileName
                        .docTypeID = DocTypeID
                        .operate = OpType.Add
                        .Show()
                    End With
                Else
                    frmDoc.strFileName = strFileName
                    frmDoc.docTypeID = Me.DocTypeID
                    frmDoc.Show()
                End If
            End If
        Else
            ' For an existing part, a modal dialog lists the documents linked to objCurPart at
            ' partVersion.
            Dim dlg As New FrmPartDocs
            dlg.PartId = objCurPart.PartID '设置文档ID
            dlg.PartVer = partVersion   '设置文档版本
            '显示关联文档窗口
            dlg.ShowDialog(Me)
        End If
DocExit:
    End Sub
    Private Sub cmdImport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImport.Click, cmdImport2.Click
        ' When editing is not allowed, this button only closes the form and nothing is saved.
        If bEdit = False Then
            Me.Close() '如果是查看或者不可强制创建，则不处理，直接关闭窗体
            Exit Sub
        End If

        ' The Leave handlers of the visible in-place editors are called directly. This way, a
        ' value still being typed is handled as if focus had left, before SaveData reads the data.
        If tbInput.Visible Then
            tbInput_Leave(tbInput, New System.EventArgs())
        End If

        If cbInput.Visible Then
            cbInput_Leave(cbInput, New System.EventArgs())
        End If

        '是否拷贝文件及其关联设计文档
        If Me.IsCopyPart Then
            If FolderTree1.Text = "" Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_PSeleDataDir"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The folder chosen in the tree is read from its Tag and replaces FolderId. The later
            ' InsertObj and delegate calls therefore use this folder.
            FolderId = CInt(FolderTree1.Tag)
            If UilCommFunc.IsHasRight(FolderId, Evvovo.FenmeNo.DEL.RightClass.VFolder.VFolderAuthority.CURRENT_VIEW_OBJ) = False Then
                MsgBox(ResourceComm.GetResourceInfo("M_donthavaincurr") & ResourceComm.GetResourceInfo("d") & ResourceComm.GetResourceInfo("M_newobjautho"), MsgBoxStyle.Information)
                Exit Sub
            End If
            '判断目录是否包含了该文件的文件类型
            Dim colType As Collection
            Dim strTypeId As String
            ' A copy is allowed only if the folder's PartMaster type list contains the trimmed
            ' type text from cboType.
            colType = (New FolderDocType).GetFolderType(FolderId, "PartMaster") '取目录下包含的文件类型
            strTypeId = VB.Trim(Me.cboType.Text)
            If colType.Contains(strTypeId) = False Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_FolderNotContainsCurrentPartType"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' If SaveData fails, the form stays open and nothing is inserted or reported.
        If SaveData() Then '保存数据成功
            If Me.IsCopyPart Then
                '拷贝零件
                Dim newpartInfo() As String
                If Not colNewpart Is Nothing Then
                    For Each newpartInfo In colNewpart
                        ' Each entry of colNewpart is a string array. Items 0, 3 and 2 go to
                        ' InsertObj together with the current folder id.
                        pdmFolder.InsertObj(newpartInfo(0), 1, newpartInfo(3), newpartInfo(2), Me.FolderId, "", 0)

                    Next
                    ' colNewpart is reset only when a delegate receives it. If there is no
                    ' delegate, the collection is kept.
                    If Not UilCommFunc.delegateAddObject Is Nothing Then
                        UilCommFunc.delegateAddObject(colNewpart, FolderId)
                        colNewpart = Nothing
                    End If
                End If
            Else
                ' For a new part, RelatePart is raised before the parts are added to the folder.
                If bNew Then RaiseEvent RelatePart(colNewpart)
                If Not colNewpart Is Nothing Then
                    Dim newpartInfo() As String
                    For Each newpartInfo In colNewpart
                        pdmFolder.InsertObj(newpartInfo(0), 1, newpartInfo(3), newpartInfo(2), Me.FolderId, "", 0)

                    Next
                    If Not UilCommFunc.delegateAddObject Is Nothing Then
                        UilCommFunc.delegateAddObject(colNewpart, FolderId)
                        colNewpart = Nothing
                    End If
                End If
                ' Changed parts are reported only if both the collection and the delegate exist.
                ' The collection is then cleared.
                If Not colModifyPart Is Nothing AndAlso Not UilCommFunc.delegateModifyObject Is Nothing Then
                    UilCommFunc.delegateModifyObject(colModifyPart)
                    colModifyPart = Nothing
                End If
            End If
            ' The form closes only after a successful save.
            Me.Close()
        End If
    End Sub
    '创建明细表
    Private Function CreateBom(ByRef objPart As PDMPart) As String

    End Function
End Class
