' A dialog that creates, edits or shows one part or document, with the property editing done by
' DataObjectControl1. On load it builds a fresh object when none was passed in. OK first writes
' back any open floating editor, then SaveObj runs. SaveObj checks required properties and saves
' through the part or document functions. For a new document it also uploads the file, and it
' builds a ten-field summary array. A new object's array goes to the folder, the work space, the
' add delegate and the RelateDoc event, while an edit's array goes only to the modify delegate.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 数据对象（零件或文档）的新建、修改、查看窗口，属性由 DataObjectControl 显示和录入。
''' </summary>
Public Class FrmCreateData
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' 新建保存后发出，集合中一个字符串数组，布局同 FrmDocCreateNormal：
    ''' (0)id (1)版本 (2)类名 (3)类id (4)名称 (5)创建时间 (6)"检出" (7)创建人 (8)自定义属性 (9)代号
    ''' </summary>
    Public Event RelateDoc(ByVal colObj As Collection)
    Public curObj As ColProperties
    Public operate As OpType
    ''' <summary>对象类别：零件为零件分类，文档为文档类型</summary>
    Public ObjTypeId As String
    Public IsPart As Boolean
    Public FolderId As Integer

    ''' <summary>
    ''' The caller sets curObj, operate, ObjTypeId, IsPart and FolderId before showing the form.
    ''' When curObj is still Nothing, a new object is built from ObjTypeId and IsPart.
    ''' </summary>
    Private Sub FrmCreateData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If curObj Is Nothing Then
            curObj = UilDataObjectCommFunc.NewDataObject(ObjTypeId, IsPart)
        End If
        DataObjectControl1.curOBJ = curObj
        DataObjectControl1.Operate = operate
        DataObjectControl1.IsPart = IsPart
        DataObjectControl1.InitInputControls()
        ' In View mode OK stays disabled, so SaveObj can't run.
        cmdOK.Enabled = (operate <> OpType.View)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' 把浮动下拉框和日期框中的值先写回 curObj
        If DataObjectControl1.cobX.Visible Then DataObjectControl1.cobX_Leave(sender, e)
        If DataObjectControl1.DtpX.Visible Then DataObjectControl1.DtpX_Leave(sender, e)
        ' A failed save leaves the dialog open with the user's input intact, and DialogResult is
        ' not set.
        If SaveObj() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>保存：先查必填属性；零件经 PartCommFunc，文档经 DocCommFunc(新文档并上载其文件)；新建的放入文件夹和工作区</summary>
    Private Function SaveObj() As Boolean
        Dim isNew As Boolean = (operate = OpType.Create)
        ' Parts are keyed by "id" and documents by "oid". The key picks which value becomes
        ' strValue(0).
        Dim key As String = IIf(IsPart, "id", "oid").ToString()
        Dim ok As Boolean
        ' 类定义中不允许为空的属性(pdmnull)为空时不保存，同 FrmFolderProperty
        For Each pro As ClassProperty In curObj
            ' OrElse keeps a Nothing value from reaching ToString. The first empty required
            ' property stops the save with a message naming its alias.
            If Not pro.IsAllowNull And (pro.Value Is Nothing OrElse pro.Value.ToString() = "") Then
                MsgBox(ResourceComm.GetResourceInfo("M_that") + " [" + Me.Text + "] " + ResourceComm.GetResourceInfo("M_of") + ResourceComm.GetResourceInfo("C_property") + " [" + pro.PdmAlias + "] " + ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                Return False
            End If
        Next
        ' 新文档的文件名只记文件名，文件保存后上载，同 FrmDocCreateNormal
        Dim localFile As String = If(isNew And Not IsPart, CStr(curObj("filename").Value), "")
        ' localFile keeps the full path for the upload, while the stored filename keeps only the
        ' name. For example, "C:\work\a.dwg" is saved as "a.dwg".
        If localFile <> "" Then curObj("filename").Value = New IO.FileInfo(localFile).Name
        If IsPart Then
            ok = If(isNew, PartCommFunc.SavePartObject(curObj), PartCommFunc.UpdatePartObject(curObj))
        Else
            ok = If(isNew, DocCommFunc.AddNewDoc(curObj, True), DocCommFunc.UpdateDoc(curObj, True))
        End If
        If Not ok Then Return False
        ' A failed upload only shows a message. The record stays saved and SaveObj still returns
        ' True.
        If localFile <> "" AndAlso Not DocCommFunc.UpLoadFile(localFile, CStr(curObj("oid").Value), CStr(curObj("version").Value), curObj.ClsId) Then
            MsgBox(ResourceComm.GetResourceInfo("M_imgdocuploadfail"))
        End If

        Dim clsName As String = IIf(IsPart, ResourceComm.GetResourceInfo("l"), curObj.ClsName).ToString()
        ' Declared with upper bound 9, so it holds ten entries, indexes 0 to 9.
        Dim strValue(9) As String
        Dim mCol As New Collection
        strValue(0) = CStr(curObj(key).Value)
        strValue(1) = CStr(curObj("version").Value)
        strValue(2) = clsName
        ' Parts report the fixed class id "PartMaster" in slot 3, and documents report their own
        ' class id.
        strValue(3) = IIf(IsPart, "PartMaster", curObj.ClsId).ToString()
        strValue(4) = CStr(curObj("name").Value)
        strValue(5) = CStr(curObj("createtime").Value)
        strValue(6) = "检出"
        strValue(7) = Define.g_PdmSystem.CurUser
        strValue(8) = BrlCommFunc.GetCustomProp(curObj)
        strValue(9) = CStr(curObj("EvvovoObjectId").Value)
        mCol.Add(strValue)
        If isNew Then
            ' The version goes back to an integer for the folder entry; a new object has version
            ' 1.
            Call (New PDMFolder).InsertObj(strValue(0), CInt(strValue(1)), strValue(3), clsName, FolderId, "", 0)
            Call (New PdmWorkSpace).AddNew(strValue(0), strValue(1), clsName, strValue(4), Define.g_PdmSystem.CurUser, "", False, strValue(5))
            If UilCommFunc.delegateAddObject IsNot Nothing Then UilCommFunc.delegateAddObject(mCol, FolderId)
            RaiseEvent RelateDoc(mCol)
        ElseIf UilCommFunc.delegateModifyObject IsNot Nothing Then
            UilCommFunc.delegateModifyObject(mCol)
        End If
        Return True
    End Function
End Class
