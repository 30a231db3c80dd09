' Shows and saves one role's rights on workflow templates, and also saves view-class and
' product-category rights and fills a property's value list from its default value. Each right is
' a bit (1, 2, 4, 8, 16, 32, 64), and a saved mask is the sum of the checked bits. The mask is
' written through g_RightClass.UpdateRoleRight under an object key: "wkfins" for the overall
' instance right, "wkf" plus the template Id, "view" plus the view text, or "prdcat" plus the
' category value. InitTemplate reads the same "wkf" keys back as yes/no cells. It must run first,
' because the save code sums the Tag values it puts on lvTemRight items. The form fields m_roleId,
' isRepower, objRight and power are shared across these methods.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.Socket
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DevExpress

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "字段"
#End Region

#Region "Windows 窗体设计器生成的代码 "
#End Region

#Region "函数"
    ''' <summary>
    ''' 初始化工作流模板权限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitTemplate()
        Dim i As Integer
        Dim j As Integer
        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim objKey As String
        Dim temp() As String
        Dim objWF As WorkFlows
        Dim objID As String

        ' In repower mode, only rights that GetRepower returns are offered. Otherwise all six
        ' template rights are offered.
        lvTemRight.Items.Clear()
        If isRepower Then
            ' Fills objRight with the rights granted under the "wkfins" key for m_roleId. The
            ' loops below read it from index 1, not 0.
            Call g_RightClass.GetRepower(objRight, "wkfins", "", m_roleId)
        End If
        ' When isRepower is set but UBound(objRight) is 0, neither branch runs and the rights list
        ' stays empty. A bit set in any entry's objrights adds one item. IfObjExist stops a second
        ' entry with the same bit from adding a duplicate. Each Tag holds the bit as a string,
        ' which SaveTemplatePower later sums.
        If isRepower And UBound(objRight) <> 0 Then
            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And 1) = 1 Then
                    If Not IfObjExist(lvTemRight, 1) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_create") + ResourceComm.GetResourceInfo("C_instance"))
                        lvItem.Tag = CStr(1)
                    End If
                End If
                If (objRight(i).objrights And 2) = 2 Then
                    If Not IfObjExist(lvTemRight, 2) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_view") + ResourceComm.GetResourceInfo("C_instance"))
                        lvItem.Tag = CStr(2)
                    End If
                End If
                If (objRight(i).objrights And 8) = 8 Then
                    If Not IfObjExist(lvTemRight, 8) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfo("C_instance"))
                        lvItem.Tag = CStr(8)
                    End If
                End If
                If (objRight(i).objrights And 64) = 64 Then
                    If Not IfObjExist(lvTemRight, 64) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_moitor") + ResourceComm.GetResourceInfo("C_instance"))
                        lvItem.Tag = CStr(64)
                    End If
                End If
                If (objRight(i).objrights And 4) = 4 Then
                    If Not IfObjExist(lvTemRight, 4) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_pause"))
                        lvItem.Tag = CStr(4)
                    End If
                End If
                If (objRight(i).objrights And 32) = 32 Then
                    If Not IfObjExist(lvTemRight, 32) Then
                        lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("M_creaPersonDel"))
                        lvItem.Tag = CStr(32)
                    End If
                End If
            Next
        ElseIf Not isRepower Then
            ' Without repower, all six rights are listed in a fixed order, with Tags 1, 2, 8, 64,
            ' 4 and 32.
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_create") + ResourceComm.GetResourceInfo("C_instance"))
            lvItem.Tag = CStr(1)
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_view") + ResourceComm.GetResourceInfo("C_instance"))
            lvItem.Tag = CStr(2)
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfo("C_instance"))
            lvItem.Tag = CStr(8)
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_moitor") + ResourceComm.GetResourceInfo("C_instance"))
            lvItem.Tag = CStr(64)
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("C_pause"))
            lvItem.Tag = CStr(4)
            lvItem = lvTemRight.Items.Add(ResourceComm.GetResourceInfo("M_creaPersonDel"))
            lvItem.Tag = CStr(32)
        End If

        '初始定义ListView
        lvTemplate.Columns.Clear()
        ' In repower mode, each right column's Name is "bit,key". The key lets IfColObjExist skip
        ' duplicates, and the bit is split back out when the rows are filled. Column order follows
        ' first appearance across entries. For example, if entry 1 has only bit 4 and entry 2 has
        ' bit 1, the "pause" column comes before the "create" column.
        If isRepower And UBound(objRight) <> 0 Then
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))

            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And 1) = 1 Then
                    If Not IfColObjExist(lvTemplate, "objcreate") Then _
                        lvTemplate.Columns.Add(CStr(1) & ",objcreate", ResourceComm.GetResourceInfo("C_create") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 2) = 2 Then
                    If Not IfColObjExist(lvTemplate, "objview") Then _
                        lvTemplate.Columns.Add(CStr(2) & ",objview", ResourceComm.GetResourceInfo("C_view") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 8) = 8 Then
                    If Not IfColObjExist(lvTemplate, "objdelete") Then _
                        lvTemplate.Columns.Add(CStr(8) & ",objdelete", ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 64) = 64 Then
                    If Not IfColObjExist(lvTemplate, "objwebaccess") Then _
                        lvTemplate.Columns.Add(CStr(64) & ",objwebaccess", ResourceComm.GetResourceInfo("C_moitor") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 4) = 4 Then
                    If Not IfColObjExist(lvTemplate, "objchange") Then _
                        lvTemplate.Columns.Add(CStr(4) & ",objchange", ResourceComm.GetResourceInfo("C_pause"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
                If (objRight(i).objrights And 32) = 32 Then
                    If Not IfColObjExist(lvTemplate, "objbroadcast") Then _
                        lvTemplate.Columns.Add(CStr(32) & ",objbroadcast", ResourceComm.GetResourceInfo("M_creaPersonDel"), CInt(VB6.TwipsToPixelsX(1000)))
                End If
            Next
        ElseIf Not isRepower Then
            ' These columns have no Name, so the plain-mode row code below relies on their fixed
            ' positions 2 to 7.
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_create") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_view") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_delete") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_moitor") + ResourceComm.GetResourceInfo("C_instance"), CInt(VB6.TwipsToPixelsX(1000)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_pause"), CInt(VB6.TwipsToPixelsX(1000)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("M_creaPersonDel"), CInt(VB6.TwipsToPixelsX(1000)))
        Else
            ' Repower with no returned entries gets only the Id and name columns, so the rows
            ' below get no right cells.
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvTemplate.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
        End If

        lvTemplate.Items.Clear()
        ' Loads every workflow with an empty filter and walks it as a cursor. The MoveNext at the
        ' end of each pass advances it, and without it every row would repeat the first record.
        objWF = New WorkFlows
        objWF.DbSelect("", BaseDataSet.SelectType.Compatible)
        If objWF.RecordCount > 0 Then
            For i = 0 To objWF.RecordCount - 1
                objID = objWF.Id
                lvItem = lvTemplate.Items.Add(objID)
                ' Must be False, or the per-cell red and black ForeColor set below is ignored.
                lvItem.UseItemStyleForSubItems = False

                lvItem.SubItems.Add(objWF.Name)
                objKey = "wkf" & objID
                ' Reads the stored mask under the same "wkf" plus Id key that SaveTemplatePower
                ' writes.
                power = g_RightClass.GetRoleRight(m_roleId, objKey)

                If power > 0 Then
                    '自定义权限
                    If isRepower And UBound(objRight) <> 0 Then
                        ' Subitem 0 is the Id and 1 is the name, so the cell added for column j
                        ' lands at SubItems(j). Example: power 3 against a column named
                        ' "8,objdelete" gives 3 And 8 = 0, so the cell shows no in red.
                        For j = 2 To lvTemplate.Columns.Count - 1
                            temp = VB.Split(VB.Trim(lvTemplate.Columns(j).Name), ",")
                            If (CShort(power) And CShort(temp(0))) = CShort(temp(0)) Then
                                lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                lvItem.SubItems(j).ForeColor = System.Drawing.Color.Black
                            Else
                                lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                lvItem.SubItems(j).ForeColor = System.Drawing.Color.Red
                            End If
                        Next
                        '自带权限
                    ElseIf Not isRepower Then
                        ' Hardcoded bits and indexes 2 to 7 follow the column order added for the
                        ' plain mode: 1, 2, 8, 64, 4, 32.
                        If (CShort(power) And 1) = 1 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(2).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(2).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 2) = 2 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(3).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(3).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 8) = 8 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(4).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(4).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 64) = 64 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(5).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(5).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 4) = 4 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(6).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(6).ForeColor = System.Drawing.Color.Red
                        End If
                        If (CShort(power) And 32) = 32 Then
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            lvItem.SubItems(7).ForeColor = System.Drawing.Color.Black
                        Else
                            lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            lvItem.SubItems(7).ForeColor = System.Drawing.Color.Red
                        End If
                    End If
                Else
                    ' A mask of zero or less marks every right column as no. With only the two
                    ' base columns, this loop does not run.
                    For j = 2 To lvTemplate.Columns.Count - 1
                        lvItem.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        lvItem.SubItems(j).ForeColor = System.Drawing.Color.Red
                    Next
                End If
                objWF.MoveNext()
            Next
        End If
    End Sub

    ''' <summary>
    ''' 保存工作流模板权限
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveTemplatePower() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim partID As String
        Dim curPower As Integer

        ' Builds the overall instance mask from visible, checked boxes only, so hidden boxes add
        ' nothing. Example: Check1 and Check5 checked gives 1 + 2 = 3.
        curPower = 0
        j = 0
        If Me.Check1.CheckState = CheckState.Checked And Me.Check1.Visible = True Then    '创建实例
            curPower = curPower + 1
        End If
        If Me.Check2.CheckState = CheckState.Checked And Me.Check2.Visible = True Then
            curPower = curPower + 4
        End If
        If Me.Check3.CheckState = CheckState.Checked And Me.Check3.Visible = True Then    '删除实例
            curPower = curPower + 8
        End If
        If Me.Check4.CheckState = CheckState.Checked And Me.Check4.Visible = True Then    '发起会签
            curPower = curPower + 16
        End If
        If Me.Check5.CheckState = CheckState.Checked And Me.Check5.Visible = True Then    '查看实例
            curPower = curPower + 2
        End If

        ' j is the per-template mask, the sum of the checked right items' Tags. Example: items
        ' tagged 1 and 64 give 65.
        For i = 0 To Me.lvTemRight.Items.Count - 1
            If lvTemRight.Items(i).Checked Then '是否被选中
                j = j + CInt(lvTemRight.Items(i).Tag)
            End If
        Next

        Try
            ' The overall mask is written under "wkfins" before any template is touched. It stays
            ' saved even if a later step fails.
            g_RightClass.UpdateRoleRight(m_roleId, "wkfins", curPower)
            BrlCommFunc.SaveToLog("wkfins", ResourceComm.GetResourceInfo("C_template"), ResourceComm.GetResourceInfo("M_workflowTem"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setWFautho"), True, "")   '添加日志
            ' When no template row has focus, only the overall mask is saved and the method still
            ' reports success.
            If Me.lvTemplate.FocusedItem Is Nothing Then
                Return True
            End If
            ' ChangeDocPower runs before the per-template writes.
            Call ChangeDocPower(lvTemplate, lvTemRight)
            Dim eachItem As System.Windows.Forms.ListViewItem
            For Each eachItem In lvTemplate.Items
                If eachItem.Checked Then
                    partID = "wkf" & eachItem.Text
                    ' Every checked template gets the same mask j, built from one set of right
                    ' checkboxes.
                    g_RightClass.UpdateRoleRight(m_roleId, partID, j)    '创建实例权限、监控权限...
                    BrlCommFunc.SaveToLog(partID, partID, ResourceComm.GetResourceInfo("M_templainstance"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setTIautho"), True, "")  '添加日志
                End If
            Next
            Return True
        Catch e As Exception
            ' Any exception in the save shows its message and returns False. Writes made before
            ' the failure are not reversed here.
            MsgBox(e.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 保存视图类别权限
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveViewTypePower() As Boolean
        Dim i As Integer
        Dim objKey As String
        Dim curPower As Integer

        ' curPower starts at 0, since VB initializes Integer locals.
        For i = 0 To Me.lvViewRight.Items.Count - 1
            If lvViewRight.Items(i).Checked Then ' 被选中
                curPower = curPower + CInt(lvViewRight.Items(i).Tag)
            End If
        Next
        ' This call sits outside the Try, so an exception from it is not turned into a False
        ' return.
        Call ChangeDocPower(lvView, lvViewRight)
        Try
            Dim eachItem As System.Windows.Forms.ListViewItem
            For Each eachItem In lvView.Items
                If eachItem.Checked Then
                    ' The key trims the item text, so it matches "view" plus the type with no
                    ' surrounding spaces.
                    objKey = "view" & VB.Trim(eachItem.Text)
                    ' Every checked view item receives the same mask, built from lvViewRight.
                    g_RightClass.UpdateRoleRight(m_roleId, objKey, curPower)
                    BrlCommFunc.SaveToLog(objKey, objKey, ResourceComm.GetResourceInfo("C_viewClass"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_setViewCPer"), True, "")  '添加日志
                End If
            Next
            Return True
        Catch e As Exception
            MsgBox(e.Message)
            Return False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' 保存产品类别权限
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SavePrdClassPower() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim categoryNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim objKey As String
        Dim curPower As Integer

        ' Sums the checked right items' Tags into the one mask applied to every checked category.
        For i = 0 To Me.lvPChildRight.Items.Count - 1
            If lvPChildRight.Items(i).Checked Then ' 被选中
                curPower = curPower + CInt(lvPChildRight.Items(i).Tag)
            End If
        Next
        Try
            ' Walks only two levels, roots and their direct children. Root nodes themselves and
            ' deeper nodes are never saved.
            For i = 0 To lvPChild.Nodes.Count - 1
                rootNode = lvPChild.Nodes(i)
                For j = 0 To rootNode.Nodes.Count - 1
                    categoryNode = rootNode.Nodes(j)
                    ' A category is saved only when its "Check" column holds 1.
                    If CInt(categoryNode("Check")) = 1 Then
                        For s As Integer = 0 To lvPChildRight.Items.Count - 1
                            If lvPChildRight.Items(s).Checked Then ' 被选中
                                ' Tree columns from index 2 on must follow the lvPChildRight item
                                ' order. Right item s is shown in column s + 2, so item 0 goes to
                                ' column 2.
                                categoryNode(s + 2) = ResourceComm.GetResourceInfo("M_yes")
                            Else
                                categoryNode(s + 2) = ResourceComm.GetResourceInfo("M_no")
                            End If
                        Next
                        ' Column 1 of the category node supplies the key suffix after "prdcat".
                        objKey = "prdcat" & categoryNode(1).ToString
                        g_RightClass.UpdateRoleRight(m_roleId, objKey, curPower)
                        BrlCommFunc.SaveToLog(objKey, objKey, ResourceComm.GetResourceInfo("M_product") + ResourceComm.GetResourceInfo("M_subClass"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_setProduSubper"), True, "")  '添加日志
                    End If
                Next
            Next
            Return True
        Catch e As Exception
            ' Any exception, including one from converting the "Check" value, ends the save with a
            ' message and False. Categories already written stay written.
            MsgBox(e.Message)
            Return False
        End Try
    End Function


    Private Sub cmbpartproplst_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbpartproplst.SelectedIndexChanged
        Dim j As Integer
        Dim temp As String
        Dim objAttr() As String
        Dim i As Integer

        'Attr设定
        cmbpartpropvalue.Items.Clear()
        ' colAttr is read from index 1 to Count. Every property whose PdmAlias matches the trimmed
        ' selection appends its values, so two matching properties give a combined list.
        For j = 1 To colAttr.Count
            If CType(colAttr.Item(j), ClassProperty).PdmAlias = Trim(cmbpartproplst.Text) Then
                temp = CType(colAttr.Item(j), ClassProperty).DefaultValue

                If temp <> "" Then
                    ' Full-width commas are turned into ASCII ones first, so both separators
                    ' split. Example: "A，B,C" becomes "A,B,C" and yields A, B and C.
                    temp = Replace(temp, "，", ",")
                    objAttr = VB.Split(VB.Trim(temp), ",")
                    For i = LBound(objAttr) To UBound(objAttr)
                        ' Only the whole string was trimmed, so "A, B" adds " B" with its leading
                        ' space.
                        Me.cmbpartpropvalue.Items.Add((objAttr(i)))
                    Next i
                End If
            End If
        Next
    End Sub


End Class
