' Opens, creates and copies data objects, each by filling in and showing a FrmCreateData. Parts
' always use the "partrevision" class and keep their classification in "type", while documents use
' the given class. OpenDataObject loads a record by key and version and freezes the system fields.
' CreateDataObject shows a fresh object and returns the form. CreateSimilarityPart copies a part's
' name and user properties into a new part and, after a successful modal save, clones the source
' structure onto the new id. NewDataObject supplies defaults and system fields for the create
' paths.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 数据对象（零件、文档属性）的打开、新建和复制，窗口为 FrmCreateData。
''' 零件的属性取自 partrevision 类，零件分类写在 type 中。
''' </summary>
Public Class UilDataObjectCommFunc

    ''' <summary>打开一个已有对象的属性窗口（修改或查看）</summary>
    ''' <param name="noIncreateVer">检出时未升版（FrmFolderManage 传入），窗口不用它</param>
    Public Shared Sub OpenDataObject(ByVal clsId As String, ByVal id As String, ByVal ver As Integer, ByVal operate As OpType, ByVal parentWin As Form, ByVal isPart As Boolean, Optional ByVal folderId As Integer = 0, Optional ByVal noIncreateVer As Boolean = False)
        Dim obj As New ColProperties
        Dim keyField As String = IIf(isPart, "id", "oid").ToString()
        obj.ClsId = IIf(isPart, "partrevision", clsId).ToString()
        obj.ClassprosInitialize()
        ' Single quotes in id are doubled before it enters the filter, so "A'1" becomes 'A''1'.
        ' The version is an integer and goes in unquoted. When no record matches, a message is
        ' shown and no form opens.
        If obj.GetObjWhere(keyField & "='" & Replace(id, "'", "''") & "' and version=" & ver) Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") & " [ " & id & " ]", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' 主键和系统字段冻结，只能修改用户字段
        obj(keyField).Frozen()
        obj("version").Frozen()
        obj("CreateTime").Frozen()
        obj("creater").Frozen()
        obj("status").Frozen()
        obj("EvvovoObjectId").Frozen()
        ' Parts also freeze their classification, and documents also freeze security level and
        ' file name.
        If isPart Then
            obj("type").Frozen()
        Else
            obj("securitylevel").Frozen()
            obj("filename").Frozen()
        End If
        Dim frm As New FrmCreateData
        With frm
            .curObj = obj
            .operate = operate
            .ObjTypeId = clsId
            .IsPart = isPart
            .FolderId = folderId
            ' The title is the literal "查看" in View mode and "编辑" otherwise, followed by the class
            ' name.
            .Text = IIf(operate = OpType.View, "查看", "编辑").ToString() & obj.ClsName
            ' Show is modeless, so this method returns at once, and saving happens later inside
            ' the form.
            .Show(parentWin)
        End With
    End Sub

    ''' <summary>在文件夹中新建一个对象，返回打开的窗口</summary>
    Public Shared Function CreateDataObject(ByVal clsId As String, ByVal folderId As Integer, ByVal parentWin As Form, ByVal isPart As Boolean) As Object
        Dim frm As New FrmCreateData
        With frm
            .curObj = NewDataObject(clsId, isPart)
            .operate = OpType.Create
            .ObjTypeId = clsId
            .IsPart = isPart
            .FolderId = folderId
            ' The title uses the raw class id, not a class name.
            .Text = "新建" & clsId
            .Show(parentWin)
        End With
        ' The form is returned as Object and is already showing.
        Return frm
    End Function

    ''' <summary>
    ''' 复制一个类似的零件：新零件带原零件的属性，确定后复制其结构；isPublicDoc 时新零件同时关联原零件的文档
    ''' </summary>
    ''' <param name="folderPath">目标文件夹路径（仅供显示）</param>
    Public Shared Sub CreateSimilarityPart(ByVal id As String, ByVal ver As Integer, ByVal clsId As String, ByVal folderId As Integer, ByVal isPart As Boolean, ByVal parentWin As Form, ByVal folderPath As String, Optional ByVal isPublicDoc As Boolean = False)
        Dim src As New ColProperties
        src.ClsId = "partrevision"
        src.ClassprosInitialize()
        ' The source is always read from "partrevision" by id and version, whatever isPart says.
        If src.GetObjWhere("id='" & Replace(id, "'", "''") & "' and version=" & ver) Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") & " [ " & id & " ]", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The new object's class comes from the source's "type" value, so the copy keeps the
        ' source classification. NewDataObject gives it a fresh id and version 1.
        Dim obj As ColProperties = NewDataObject(CStr(src("type").Value), isPart)
        For Each pro As ClassProperty In src
            ' Only user-defined properties and "name" are copied. The id, version, creator, time
            ' and status keep NewDataObject's values.
            If pro.IsUserDefine Or pro.Name = "name" Then obj(pro.Name).Value = pro.Value
        Next
        Dim frm As New FrmCreateData
        With frm
            .curObj = obj
            .operate = OpType.Create
            .ObjTypeId = clsId
            .IsPart = isPart
            .FolderId = folderId
            .Text = ResourceComm.GetResourceInfoReplace("C_CopyPart") & " " & folderPath
        End With
        ' ShowDialog is modal, and FrmCreateData returns OK only after a successful save. The new
        ' id is then read from the same obj handed to the form.
        If frm.ShowDialog(parentWin) = DialogResult.OK Then
            ' If the clone fails, a message is shown, but the new part stays saved.
            If Not PartCommFunc.ClonePartStructure(id, ver, CStr(obj("id").Value), isPublicDoc) Then
                MsgBox(ResourceComm.GetResourceInfo("M_CopyStructureFailture"), MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>新对象：类定义的缺省值，系统编号、版本 1、创建人和时间、检出状态（零件 2，文档 1）</summary>
    Friend Shared Function NewDataObject(ByVal clsId As String, ByVal isPart As Boolean) As ColProperties
        Dim obj As New ColProperties
        obj.ClsId = IIf(isPart, "partrevision", clsId).ToString()
        obj.ClassprosInitialize()
        ' 类定义的缺省值，同 FrmProperty：下拉框取第一项，"code" 不填
        For Each pro As ClassProperty In obj
            Dim values() As String = Nothing
            ' For a combo property the value is taken from index 1 of its list. When the list
            ' comes from an object, GetDefaultValueFromObj refills it first.
            If pro.IsCombox(values) Then
                If pro.IsFromObject Then pro.GetDefaultValueFromObj(values, pro.DefaultValue)
                pro.Value = values(1)
            ElseIf Not pro.IsPassword And Not pro.IsReadonly Then
                pro.Value = IIf(pro.DefaultValue = "code", "", pro.DefaultValue)
            End If
        Next
        If isPart Then
            ' The system number comes from OrdinalCode: code "1" for parts and "2" for documents.
            obj("id").Value = OrdinalCode.GetCode("1")
            obj("type").Value = clsId
            obj("type").Frozen()
            obj("status").Value = 2
        Else
            obj("oid").Value = OrdinalCode.GetCode("2")
            obj("status").Value = 1
            obj("securitylevel").Value = 4 '默认安全级
        End If
        obj("version").Value = 1
        obj("creater").Value = Define.g_PdmSystem.CurUser
        obj("createtime").Value = DelCommFunc.DatNow()
        ' These fields are frozen after they are set, so the form shows them but cannot change
        ' them.
        obj("version").Frozen()
        obj("creater").Frozen()
        obj("createtime").Frozen()
        obj("status").Frozen()
        Return obj
    End Function
End Class
