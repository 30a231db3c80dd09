' Builds and saves one role's edit rights on part properties. FillPartPropRight loads the same
' property entries into three list views, each item showing the property's alias and carrying its
' internal name in Tag. UpdatePartPropPower then walks one of those lists and handles every item:
' a checked item has its right written through g_RightClass, an unchecked one has it removed, and
' each change is logged with SaveToLog. Both rely on form state: m_roleId names the role whose
' rights are written, and colAttr and g_GetPartProp supply the properties that are listed.
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.ClassProp

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "私有全局变量、无参全局函数"

#End Region

#Region "公开函数"

    ''' <summary>
    ''' clsValue picks the kind of right; it is passed to UpdatePropEdit and DeletePropEdit and
    ''' chooses the log text. propId, propvalue and propoperate together describe a condition. If
    ''' all three are empty, the right is unconditional. If all three are set, the right is
    ''' conditional. With any mix, such as propId set but propvalue empty, neither branch runs and
    ''' nothing is written or logged.
    ''' </summary>
    Private Sub UpdatePartPropPower(ByRef clsValue As Integer, ByRef lstView As ListView, ByRef propId As String, ByRef propvalue As String, ByRef propoperate As String)
        Dim itm As ListViewItem
        ' Unconditional case: empty strings go to g_RightClass in place of the three condition
        ' fields.
        If propId = "" And propvalue = "" And propoperate = "" Then
            For Each itm In lstView.Items
                If itm.Checked = True Then
                    ' Tag holds the property name set by FillPartPropRight, and Text holds its
                    ' displayed alias.
                    g_RightClass.UpdatePropEdit("part", m_roleId, itm.Tag.ToString, itm.Text, clsValue, "", "", "")
                    ' Only 0, 1 and 2 have log text, so any other clsValue still reaches
                    ' UpdatePropEdit but leaves no log entry.
                    If clsValue = 0 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_set") + ResourceComm.GetResourceInfoReplace("M_partProEditper"), True, "")
                    ElseIf clsValue = 1 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_set") + ResourceComm.GetResourceInfoReplace("M_partProBEditper"), True, "")
                    ElseIf clsValue = 2 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_set") + ResourceComm.GetResourceInfoReplace("M_partProPEditper"), True, "")
                    End If
                Else
                    ' Unchecked items are deleted rather than skipped, so clearing a box removes a
                    ' right saved earlier for that property. Note that this call takes clsValue
                    ' last and takes no alias.
                    g_RightClass.DeletePropEdit("part", m_roleId, itm.Tag.ToString, "", "", "", clsValue)
                    If clsValue = 0 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProEditper"), True, "")
                    ElseIf clsValue = 1 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProBEditper"), True, "")
                    ElseIf clsValue = 2 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProPEditper"), True, "")
                    End If
                End If
            Next
        ElseIf propId <> "" And propvalue <> "" And propoperate <> "" Then
            ' Same per-item pattern as above, but the condition fields are forwarded so each write
            ' and delete carries propId, propvalue and propoperate.
            For Each itm In lstView.Items
                If itm.Checked = True Then
                    g_RightClass.UpdatePropEdit("part", m_roleId, itm.Tag.ToString, itm.Text, clsValue, propId, propvalue, propoperate)
                    If clsValue = 0 Then
                        ' The log message puts propId and m_roleId in brackets, followed by the
                        ' resource text for the chosen kind of right.
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("M_given") + ResourceComm.GetResourceInfoReplace("M_partProEditper"), True, "")
                    ElseIf clsValue = 1 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("M_given") + ResourceComm.GetResourceInfoReplace("M_partProBEditper"), True, "")
                    ElseIf clsValue = 2 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("M_given") + ResourceComm.GetResourceInfoReplace("M_partProPEditper"), True, "")
                    End If
                Else
                    ' Deletion passes the same condition fields, so it targets the conditional
                    ' entry for this property and role.
                    g_RightClass.DeletePropEdit("part", m_roleId, itm.Tag.ToString, propId, propvalue, propoperate, clsValue)
                    If clsValue = 0 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProEditper"), True, "")
                    ElseIf clsValue = 1 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProBEditper"), True, "")
                    ElseIf clsValue = 2 Then
                        SaveToLog(Trim(itm.Tag.ToString), Trim(itm.Text), ResourceComm.GetResourceInfoReplace("M_partProperty"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_partPro") + " [" + propId + "] " + ResourceComm.GetResourceInfo("M_forRole") + " [" + m_roleId + "] " + ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfoReplace("M_partProPEditper"), True, "")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Fills lvPEdit, lvPPEdit and lvFlowEdit with identical items in identical order. Items are
    ''' appended without clearing, so the lists are expected to be empty when this runs, or entries
    ''' repeat.
    ''' </summary>
    Private Sub FillPartPropRight()
        Dim i, Cnt As Integer
        Dim itm As ListViewItem
        Cnt = colAttr.Count
        ' Indexing runs from 1 to Cnt inclusive, so colAttr is read as a 1-based collection. Cnt
        ' is taken once before the loop starts.
        For i = 1 To Cnt
            ' Only user-defined properties, plus the built-ins named "type" and "name", get
            ' listed. Any other built-in property gets no editable right here.
            If CType(colAttr(i), ClassProperty).IsUserDefine Or CType(colAttr(i), ClassProperty).Name = "type" Or CType(colAttr(i), ClassProperty).Name = "name" Then
                ' Text shows PdmAlias to the user, while Tag keeps Name, which UpdatePartPropPower
                ' later sends as the property key.
                itm = Me.lvPEdit.Items.Add(CType(colAttr(i), ClassProperty).PdmAlias)
                itm.Tag = CType(colAttr(i), ClassProperty).Name
                itm = Me.lvPPEdit.Items.Add(CType(colAttr(i), ClassProperty).PdmAlias)
                itm.Tag = CType(colAttr(i), ClassProperty).Name
                itm = Me.lvFlowEdit.Items.Add(CType(colAttr(i), ClassProperty).PdmAlias)
                itm.Tag = CType(colAttr(i), ClassProperty).Name
            End If
        Next

        ' This second pass adds properties from g_GetPartProp after the colAttr ones, so they
        ' appear at the end of each list.
        For i = 1 To g_GetPartProp.Count
            ' Only entries whose ClsId is exactly "parttopart" are taken; every other entry of
            ' g_GetPartProp is ignored.
            If CType(g_GetPartProp(i), ClassProperty).ClsId = "parttopart" Then
                itm = Me.lvPEdit.Items.Add(CType(g_GetPartProp(i), ClassProperty).PdmAlias)
                itm.Tag = CType(g_GetPartProp(i), ClassProperty).Name
                itm = Me.lvPPEdit.Items.Add(CType(g_GetPartProp(i), ClassProperty).PdmAlias)
                itm.Tag = CType(g_GetPartProp(i), ClassProperty).Name
                itm = Me.lvFlowEdit.Items.Add(CType(g_GetPartProp(i), ClassProperty).PdmAlias)
                itm.Tag = CType(g_GetPartProp(i), ClassProperty).Name
            End If
        Next
    End Sub

#End Region

End Class
