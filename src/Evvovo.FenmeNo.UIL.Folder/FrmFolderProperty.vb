' A dialog for entering or editing a folder's property values; the caller saves them afterwards.
' On load it passes the caller's property collection and operation type to the embedded document
' control. For a new folder it also restores the last "inherit rights" choice from the current
' user's registry. On OK it validates every property, saves the checkbox choice, and rejects a
' duplicate name under SuperId before closing with DialogResult.OK. Callers set SuperId, CurOBJ
' and operate, plus SelectedNodeName when updating, before showing the form.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Document
Public Class FrmFolderProperty
    Public SuperId As String
    Public SelectedNodeName As String
    Public CurOBJ As PdmDocFactories
    Public operate As OpType
    Public IsInheritObjectRight As Boolean
    Private Sub FrmProductFolderSetProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        '读入上次的选择是否继承父类的权限
        If operate = OpType.AddNew Then
            CheckBoxIsInheritRight.Visible = True
            ' This local shadows the public field of the same name, so loading never changes that
            ' field. A missing registry value falls back to 0, which converts to False.
            Dim IsInheritObjectRight As Boolean = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\FrmFolderProperty", "IsInheritObjectRight", 0)
            CheckBoxIsInheritRight.Checked = IsInheritObjectRight
        Else
            CheckBoxIsInheritRight.Visible = False
        End If
        ' The control receives the collection and the operation before InitInputControls runs, so
        ' its inputs are built from these values.
        DocumentControl1.curOBJ = CurOBJ
        DocumentControl1.Operate = operate
        DocumentControl1.InitInputControls()
    End Sub
    Private Sub InitText()
        cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        CheckBoxIsInheritRight.Text = ResourceComm.GetResourceInfo("C_inhpmobjcbindauth")

    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim i As Integer
        ' Items are indexed from 1 to Count. The first invalid property shows a message and leaves
        ' the dialog open without saving anything.
        For i = 1 To CurOBJ.Count
            If Not CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).IsAllowNull And (CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Value Is Nothing Or CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Value = "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_that") + " [" + Me.Text + "] " + ResourceComm.GetResourceInfo("M_of") + ResourceComm.GetResourceInfo("C_property") + " [" + CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).PdmAlias + "] " + ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                Exit Sub
            ElseIf Not CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Value Is Nothing AndAlso InStr(1, CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Value.ToString, "'") > 0 Then
                MsgBox(ResourceComm.GetResourceInfo("C_property") + " [" + CType(CurOBJ.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).PdmAlias + "] " + ResourceComm.GetResourceInfo("M_proconquoopter"), MsgBoxStyle.Information)
                Exit Sub
            End If

        Next
        IsInheritObjectRight = CheckBoxIsInheritRight.Checked
        ' CInt(True) is -1 in Visual Basic, so the registry stores -1 or 0, and either value
        ' converts back correctly on the next load.
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\FrmFolderProperty", "IsInheritObjectRight", CInt(IsInheritObjectRight))

        Dim folderName As String
        Dim folderBLL As New PDMFolder

        ' The name is trimmed before the duplicate check. CInt(SuperId) needs SuperId to hold a
        ' numeric string.
        folderName = Trim(CStr(CType(CurOBJ.Item("folder_name"), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty).Value))
        Dim isExist As Boolean = folderBLL.IsFolderExist(CInt(SuperId), folderName, -1)
        If operate = OpType.AddNew Then '添加
            If isExist Then
                MsgBox(ResourceComm.GetResourceInfo("C_New") + ResourceComm.GetResourceInfo("M_of") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("M_withexisting") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("M_samename") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("C_name") + "。", MsgBoxStyle.Information)
                Return
            End If
        ElseIf operate = OpType.Update Then '更新
            ' When updating, a match on the unchanged name is the folder itself, so it is only an
            ' error if the name differs from SelectedNodeName.
            If isExist And SelectedNodeName <> folderName Then
                MsgBox(ResourceComm.GetResourceInfo("C_update") + ResourceComm.GetResourceInfo("M_of") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("M_withexisting") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("M_samename") + UilFolderCommFunc.TiTleKeyword + ResourceComm.GetResourceInfo("C_name") + "。", MsgBoxStyle.Information)
                Return
            End If
        End If

        ' Setting DialogResult tells the caller to proceed. Cancel only closes the form, so the
        ' caller does not receive OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
