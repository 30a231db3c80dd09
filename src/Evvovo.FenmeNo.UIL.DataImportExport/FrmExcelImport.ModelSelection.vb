' Handles a change of import template in the combo box. It loads the property list of the class
' picked in the tree, or of the fixed part-revision class, and fills the form-level propId array
' with rows of Excel column name, system name and display alias, then calls InitLv to rebuild
' LvData. Index 1 builds a default model from the class's own properties. Any other choice loads a
' stored model named from the combo text and object type, and keeps only the entries that match a
' class property. Depending on objType, extra rows are appended. colProp, propId, model and bType
' are shared form state.
Option Strict Off
Option Explicit On 
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Partial Public Class FrmExcelImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private Sub CmbModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbModel.SelectedIndexChanged
        Dim i, Field, m As Integer
        ' Nothing happens until both a template name and a tree node are selected; colProp is then
        ' rebuilt on every change.
        If CmbModel.Text = "" Then Exit Sub
        If TvObj.SelectedNode Is Nothing Then Exit Sub
        colProp = New DEL.ClassProp.ColProperties
        ' Part revisions use a fixed class id whatever node is selected; only this test
        ' lower-cases objType, the later ones compare it as written.
        If objType.ToLower = "partrevision" Then
            colProp.ClsId = "partrevision"
        Else
            colProp.ClsId = TvObj.SelectedNode.Name.Trim
        End If
        colProp.ClassprosInitialize()
        ' An empty property collection stops here with a message, leaving the previous propId and
        ' list view as they were.
        If colProp.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("C_NSRPty"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' On this path propId's column 0 is never set; only system name and alias are filled after
        ' CreateDefaultModel runs.
        If (CmbModel.SelectedIndex = 1) Then
            CreateDefaultModel()
            If objType = "doc" Then
                ' Rows start at 1, so Count rows hold the properties, with two spare rows for doc
                ' and one for org or prd; for example a doc class with 10 properties gets rows 0
                ' to 12.
                ReDim propId(colProp.Count + 2, 2)
            ElseIf objType = "org" Or objType = "prd" Then
                ReDim propId(colProp.Count + 1, 2)
            Else
                ReDim propId(colProp.Count, 2)
            End If
            ' m is the next free row and advances only when a property is kept, so kept properties
            ' are packed without gaps.
            m = 1
            For i = 1 To colProp.Count()
                If colProp(i).Name.Trim = "status" Or colProp(i).Name.Trim = "version" Then
                    Continue For
                ElseIf colProp(i).IsUserDefine Then
                    propId(m, 1) = Trim(colProp(i).Name.ToString)
                    propId(m, 2) = Trim(colProp(i).PdmAlias.ToString)
                    m += 1
                ElseIf colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_founder") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_createtime") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_FTime") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_createDate") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_SFName") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("M_filetype") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_PdcSCode") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("M_seculevel") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_FStatus") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_SStatus") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_serialNumber") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("M_view") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_UsedWork") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_PersonalSeal") _
                And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("M_seculevel") And colProp(i).PdmAlias <> ResourceComm.GetResourceInfo("C_TaskMs") Then
                    propId(m, 1) = Trim(colProp(i).Name.ToString)
                    propId(m, 2) = Trim(colProp(i).PdmAlias.ToString)
                    m += 1
                End If
            Next
            ' Each extra row is written only when IsPropExist returns False for that name, so the
            ' column is not added twice.
            If objType = "org" Then
                If Not IsPropExist(ResourceComm.GetResourceInfo("C_HigherOrg")) Then
                    propId(i, 1) = ResourceComm.GetResourceInfo("C_HigherOrg")
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_HigherOrg")
                End If
            ElseIf objType.StartsWith("prd") Then
                If Not IsPropExist(ResourceComm.GetResourceInfo("M_ProductClsss")) Then
                    propId(i, 1) = ResourceComm.GetResourceInfo("M_ProductClsss")
                    propId(i, 2) = ResourceComm.GetResourceInfo("M_ProductClsss")
                End If
            ElseIf objType = "doc" Then
                If Not IsPropExist(ResourceComm.GetResourceInfoReplace("C_dylId")) Then
                    propId(i, 1) = "id"
                    propId(i, 2) = ResourceComm.GetResourceInfoReplace("C_dylId")
                End If

                '添加缩略图属性
                If Not IsPropExist(ResourceComm.GetResourceInfo("C_corrimgdoc")) Then
                    propId(i + 1, 1) = ResourceComm.GetResourceInfo("C_corrimgdoc")
                    propId(i + 1, 2) = ResourceComm.GetResourceInfo("C_corrimgdoc")
                End If

            End If
            ' The handler returns here so the stored-model path below does not also run.
            InitLv(LvData)
            Exit Sub
        End If
        ' Example: template "A" with objType "prdX" gives "A<ExcelX>", and with "doc" gives
        ' "A<Exceldoc>"; only a leading "prd" is stripped.
        Dim modelName As String = CmbModel.Text.Trim & "<Excel" & IIf(objType.StartsWith("prd"), objType.Substring(3), objType).ToString & ">"
        '如果pdmDict(一个模型下的所有元素)为空, 则初始化一个
        If Not Evvovo.FenmeNo.BRL.Common.BrlCommFunc.NewInitPDMDict(modelName, model, True, "", True, False) Then Exit Sub
        ' From here any runtime error jumps to ErrExit, which shows the message text followed by
        ' Err.Description.
        On Error GoTo ErrExit
        '清空列表
        LvData.Items.Clear()
        ' An empty model leaves LvData cleared and propId unchanged.
        If model.Length = 0 Then Exit Sub '模型中什么都没有
        m = 1
        ' Column 0 holds the Excel column name from the model, column 1 the system name, column 2
        ' the alias shown in the list.
        ReDim propId(colProp.Count, 2)
        If objType = "partrevision" Then
            Field = 1
            ' Each model entry is matched to the first class property with the same trimmed name;
            ' status and version are never taken, and entries with no match are dropped.
            For i = 0 To UBound(model, 1)
                If Trim(model(i).systemName) = "" Then Continue For
                For Field = 1 To colProp.Count
                    If colProp(Field).Name.Trim = Trim(model(i).systemName) And colProp(Field).Name.Trim <> "status" And colProp(Field).Name.Trim <> "version" Then
                        propId(m, 0) = Trim(model(i).customerName)
                        propId(m, 1) = Trim(model(i).systemName)
                        propId(m, 2) = Trim(colProp(Field).PdmAlias.ToString)
                        m += 1
                        Exit For
                    End If
                Next
            Next
            ' A "type" row is appended at the next free row when no kept row has that system name,
            ' compared case-insensitively.
            bType = False
            For Field = 1 To m
                If LCase(propId(Field, 1)) = "type" Then bType = True
            Next
            If Not (bType) Then
                propId(m, 0) = ResourceComm.GetResourceInfoReplace("C_parttype")
                propId(m, 1) = "type"
                propId(m, 2) = ResourceComm.GetResourceInfoReplace("C_parttype")
            End If
        ElseIf objType = "bom" Then
            ' For bom, rows are indexed by the model position instead of being packed by m; the
            ' alias comes from a fixed mapping of superid, subid, number, remark and serial, and
            ' other names get none.
            For i = 0 To UBound(model, 1)
                If Trim(model(i).systemName) = "" Then Continue For
                propId(i, 0) = Trim(model(i).customerName)
                propId(i, 1) = Trim(model(i).systemName)
                If LCase(Trim(model(i).systemName)) = "superid" Then
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_parentpartID")
                ElseIf LCase(Trim(model(i).systemName)) = "subid" Then
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_childpartID")

                ElseIf LCase(Trim(model(i).systemName)) = "number" Then
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_quantity")
                ElseIf LCase(Trim(model(i).systemName)) = "remark" Then
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_note")
                ElseIf LCase(Trim(model(i).systemName)) = "serial" Then
                    propId(i, 2) = ResourceComm.GetResourceInfo("C_serialNumber")
                End If
                i += 1
            Next
        ElseIf objType = "doc" Then  '括号下语言文档特例多加几个属性，属性成对不可缺一，如编号会联动其它属性，在Excel导入过程要考虑这一点

            For i = 0 To UBound(model, 1)
                If Trim(model(i).systemName) = "" Then Continue For
                For Field = 1 To colProp.Count
                    '考虑到用户所配置的增加ID属性后在Excel中显示也应是二行，后面有一生成行的操作
                    If Trim(model(i).systemName) = "id" Then
                        propId(m, 0) = Trim(model(i).customerName)
                        propId(m, 1) = "id"
                        propId(m, 2) = ResourceComm.GetResourceInfoReplace("C_partid")
                        m += 1
                        Exit For
                    End If
                    If colProp(Field).Name = Trim(model(i).systemName) Then
                        propId(m, 0) = Trim(model(i).customerName)
                        propId(m, 1) = Trim(model(i).systemName)
                        propId(m, 2) = Trim(colProp(Field).PdmAlias)
                        m += 1
                        Exit For
                    End If
                Next
            Next

            '添加缩略图属性
            propId(m, 0) = ResourceComm.GetResourceInfo("C_corrimgdoc")
            propId(m, 1) = ResourceComm.GetResourceInfo("C_corrimgdoc")
            propId(m, 2) = ResourceComm.GetResourceInfo("C_corrimgdoc")
        Else
            ' Other types match by trimmed name as part revisions do, but do not exclude status or
            ' version.
            For i = 0 To UBound(model, 1)
                For Field = 1 To colProp.Count
                    If (Trim(model(i).systemName) <> "") Then
                        If colProp(Field).Name.Trim = model(i).systemName.Trim Then
                            propId(m, 0) = Trim(model(i).customerName)
                            propId(m, 1) = Trim(model(i).systemName)
                            propId(m, 2) = Trim(colProp(Field).PdmAlias.ToString)
                            m += 1
                            Exit For
                        End If
                    End If
                Next
            Next

            ' org and prd types get their extra column at row m without the existence check used
            ' on the default path.
            If objType = "org" Then
                propId(m, 0) = ResourceComm.GetResourceInfo("C_HigherOrg")
                propId(m, 1) = ResourceComm.GetResourceInfo("C_HigherOrg")
                propId(m, 2) = ResourceComm.GetResourceInfo("C_HigherOrg")
            End If
            If objType.StartsWith("prd") Then
                propId(m, 0) = ResourceComm.GetResourceInfo("M_ProductClsss")
                propId(m, 1) = ResourceComm.GetResourceInfo("M_ProductClsss")
                propId(m, 2) = ResourceComm.GetResourceInfo("M_ProductClsss")

            End If
        End If
        InitLv(LvData)

        Exit Sub
ErrExit:
        MsgBox(ResourceComm.GetResourceInfo("C_SltSFauRsn") & Err.Description)
    End Sub
End Class
