' Loads, shows and saves the permission settings of one role in the rights dialog, whose role id
' is held in m_roleId. On load the form fills the lists of each tab. It uses isRepower to decide
' whether the choices offered are all rights or only those that GetRepower returns for the current
' user. It also removes the tabs of features that Define.g_FunctionConfig turns off. The view part
' builds two lists from the shared objRight array: lvViewRight with the view rights that can be
' granted, and lvView with a yes/no grid per view type. The confirm button saves the settings of
' the selected tab and, on success, sends the role's users to the application server.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "事件处理"
    ''' <summary>
    ''' The save routine is picked by the Name of the selected SSTab1 page, so page names must match
    ''' these strings exactly; an unmatched name leaves isok False and nothing is saved or reported.
    ''' </summary>
    Private Sub cmdRightOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRightOk.Click
        Dim isok As Boolean
        Try
            ' The Finally block restores the cursor on every exit path, including the early Exit
            ' Sub below and any exception.
            Me.Cursor = Windows.Forms.Cursors.WaitCursor '鼠标变为等待状态
            '==保存数据
            If SSTab1.SelectedTab.Name = "doc" Then
                isok = SaveDocPower()
            ElseIf SSTab1.SelectedTab.Name = "sysdoc" Then
                isok = SaveSysDocPower()
            ElseIf SSTab1.SelectedTab.Name = "formdoc" Then
                isok = SaveDocFormPower()
            ElseIf SSTab1.SelectedTab.Name = "part" Then
                isok = SavePartPower()
                If isok Then
                    Call InitPartPropLv()
                End If
            ElseIf SSTab1.SelectedTab.Name = "product" Then
                isok = SavePrdClassPower()
            ElseIf SSTab1.SelectedTab.Name = "workflow" Then
                isok = SaveTemplatePower()
            ElseIf SSTab1.SelectedTab.Name = "sys" Then
                isok = SaveSysPower()
                ' VB's And does not short-circuit, so SaveViewTypePower runs even when
                ' SaveSysPower failed; the system tab counts as saved only when both return True.
                isok = SaveViewTypePower() And isok
            End If

            '如果保存成功
            If isok Then
                MsgBox(ResourceComm.GetResourceInfo("C_authorityset") & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
                ' After a successful save the button stays disabled; in this file only the Load
                ' handler enables it.
                cmdRightOk.Enabled = False

                Dim rolestr As String
                ' If the role has no users, the handler returns here, after the success box but
                ' before any message is sent to the server.
                Dim collec As Collection = UserCommFunc.GetRoleUser(m_roleId)
                If collec.Count = 0 Then Exit Sub
                rolestr = ""
                ' The Collection is 1-based; every user id is prefixed with the five-character
                ' separator "&&&&&".
                For j As Integer = 1 To collec.Count
                    rolestr = rolestr & "&&&&&" & CStr(collec(j))
                Next
                ' Mid from position 6 drops the first separator; for users "a" and "b" the loop
                ' gives "&&&&&a&&&&&b", which becomes "a&&&&&b" and is sent as "&$$&a&&&&&b".
                rolestr = "&$$&" & Mid(rolestr, 6)

                ' Sent only after a successful save, with message code 11001 and the joined user
                ' list as payload.
                SocketCommFunc.SendMessage(Define.g_PdmSystem.AppServer, 11001, rolestr)
            End If

        Catch ex As Exception
            ' An exception from any save routine or from the notification is shown to the user
            ' with the resource prefix instead of being rethrown.
            MsgBox(ResourceComm.GetResourceInfo("M_authoErrorres") & ex.Message)
        Finally
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills every tab first and removes disabled tabs afterwards, in an order that keeps the
    ''' hard-coded tab indexes valid.
    ''' </summary>
    Private Sub frmSetRight_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.CenterToScreen()
        Call InitText()
        ' The first pages are selected before any page is removed.
        SSTab1.SelectedIndex = 0
        SSTab2.SelectedIndex = 0
        cmdRightOk.Enabled = True '启用按钮
        ' isRepower must be set before the Init and Fill calls below, because FillViewType and
        ' InitViewType branch on it to offer either all rights or only those GetRepower returns.
        isRepower = Define.g_RightClass.IsRepowered(Define.g_PdmSystem.CurUser)

        Call InitDocRight()
        Call FillDocRight()

        Call InitSystemDocRight()
        Call FillSystemDocRight()

        Call InitDocForm()
        Call FillDocFormRight()

        ' cmbTag gets its fixed comparison operators here, once per load; the items are appended,
        ' so running this again would add duplicates.
        cmbTag.Items.Add("=")
        cmbTag.Items.Add("<")
        cmbTag.Items.Add(">")
        cmbTag.Items.Add("<>")
        cmbTag.Items.Add("like")
        cmbTag.Items.Add("not like")

        If Not Define.g_FunctionConfig.HasWorkFlow Then
            ' Removes the third SSTab2 page, whose caption InitText sets from C_proceedit, when
            ' workflow is off.
            SSTab2.TabPages.RemoveAt(2)
        End If
        Call FillPartRight()

        Call InitPartPropCmb()
        Call FillPartPropRight() '上表达式
        Call InitPartPropLv()

        If Define.g_FunctionConfig.HasPhoto Or Define.g_FunctionConfig.HasConfigure Then '如果有设变或者有衍生类型

        End If

        Call InitProductChild()
        Call FillProductChildRight()

        If Define.g_FunctionConfig.HasWorkFlow Then
            ' Index 5 is the workflow page because no SSTab1 page has been removed yet at this
            ' point; both bulk option buttons are cleared before the template list is built.
            SSTab1.TabPages(5).Visible = True
            Optionwkfins.Checked = False
            OptionDelwkf.Checked = False
            Call InitTemplate()
            Call FillTemplate()
        Else
            ' Tabs are removed by index, and each removal shifts every later tab down by one.
            ' After this removal, the system tab (views and configuration) moves from 6 to 5.
            SSTab1.TabPages.RemoveAt(5)
        End If

        ' Each Fill call runs before its Init partner; FillViewType and InitViewType each reload
        ' objRight themselves when isRepower is set.
        Call FillSysRight()
        Call InitSysRight()

        Call FillViewType()
        Call InitViewType()
        ' The system page goes only when both view and configuration are off; its index is 6 while
        ' the workflow page is still present and 5 once it has been removed.
        If Not Define.g_FunctionConfig.HasView And Not Define.g_FunctionConfig.HasConfigure Then
            SSTab1.TabPages.RemoveAt(If(Define.g_FunctionConfig.HasWorkFlow, 6, 5))
        End If

        If Not Define.g_FunctionConfig.HasForm Then
            ' Index 2 is removed last so that it does not shift the workflow and system tabs that
            ' the removals above address.
            SSTab1.TabPages.RemoveAt(2)
        End If

    End Sub
#End Region

#Region "窗体内部方法"
    ''' <summary>
    ''' Every caption comes from a resource key, and several are built by joining two keys; the
    ''' "&amp;" in "(&amp;E)" makes E the access key of the exit button.
    ''' </summary>
    Private Sub InitText()
        cmdRightOk.Text = ResourceComm.GetResourceInfo("C_ermiseffect")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_exit") & "(&E)"


        doc.Text = " " & ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("M_class") & " "
        Frame2.Text = ResourceComm.GetResourceInfo("C_acceAuthori")
        OptionDelAll.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        OptionDALL.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        cklianD.Text = ResourceComm.GetResourceInfo("C_withoutper")

        sysdoc.Text = ResourceComm.GetResourceInfo("M_sysDoucument") & ResourceComm.GetResourceInfo("M_class")
        Frame4.Text = ResourceComm.GetResourceInfo("C_acceAuthori")
        OptionChall.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        OptionChdel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"

        formdoc.Text = ResourceComm.GetResourceInfo("C_formDocclass")
        Frame7.Text = ResourceComm.GetResourceInfo("C_acceAuthori")
        OptionFormDel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        OptionFormAll.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        _SSTab4_TabPage0.Text = ResourceComm.GetResourceInfo("C_properedit")
        OptionFormAttrDel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        OptionFormAttrAll.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        _SSTab4_TabPage1.Text = ResourceComm.GetResourceInfo("C_proceedit")
        OptionFormFlowDel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        OptionFormFlowAll.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        part.Text = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("M_class")
        Frame6.Text = ResourceComm.GetResourceInfoReplace("C_partacessper")
        OptionPartdel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        OptionPartall.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        _SSTab2_TabPage0.Text = ResourceComm.GetResourceInfo("C_properedit")
        Optionedit.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        Optiondeledit.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        _SSTab2_TabPage1.Text = ResourceComm.GetResourceInfo("C_bulkedit")
        Optionppedit.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        Optiondelpp.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        _SSTab2_TabPage2.Text = ResourceComm.GetResourceInfo("C_proceedit")
        Optiondelflw.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        Optionflow.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        Frame1.Text = ResourceComm.GetResourceInfoReplace("C_partProautho")
        _lvPartProp_ColumnHeader_1.Text = ResourceComm.GetResourceInfo("C_property") & ResourceComm.GetResourceInfo("C_id")
        _lvPartProp_ColumnHeader_2.Text = ResourceComm.GetResourceInfo("C_property") & ResourceComm.GetResourceInfo("C_name")
        _lvPartProp_ColumnHeader_3.Text = ResourceComm.GetResourceInfo("C_operator")
        _lvPartProp_ColumnHeader_4.Text = ResourceComm.GetResourceInfo("C_propertyval")
        Label1.Text = ResourceComm.GetResourceInfoReplace("C_partprolist") & "："
        Label2.Text = ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_propertyval") & ":"
        Label3.Text = ResourceComm.GetResourceInfo("C_assSymbol") & ":"
        product.Text = ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("M_class")
        Frame10.Text = ResourceComm.GetResourceInfo("C_acceAuthori")
        OptionProduct.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        OptionDelprod.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        workflow.Text = ResourceComm.GetResourceInfo("C_procesclass")
        Frame12.Text = ResourceComm.GetResourceInfo("C_prcesTem")
        Check5.Text = ResourceComm.GetResourceInfo("C_view")
        Optionwkfins.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        OptionDelwkf.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        Check1.Text = ResourceComm.GetResourceInfo("C_create")
        Check2.Text = ResourceComm.GetResourceInfo("C_update")
        Check3.Text = ResourceComm.GetResourceInfo("C_delete")
        Check4.Text = ResourceComm.GetResourceInfo("C_saveas")
        Frame14.Text = ResourceComm.GetResourceInfo("C_temauthri")
        Frame15.Text = ResourceComm.GetResourceInfo("C_acceAuthori")
        OptionTemp.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        OptionDeltemp.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        sys.Text = ResourceComm.GetResourceInfo("C_sysClass")
        Frame5.Text = ResourceComm.GetResourceInfo("C_confidim") & ResourceComm.GetResourceInfo("C_acceAuthori")
        Optionsys.Text = ResourceComm.GetResourceInfo("C_DocGrantAll") & "(B)"
        OptionDelsys.Text = ResourceComm.GetResourceInfo("C_DocRetractAll") & "(F)"
        Frame3.Text = ResourceComm.GetResourceInfo("C_viewAccpermi")
        OptionViewDel.Text = ResourceComm.GetResourceInfo("C_DocRetractAll")
        Optionviewall.Text = ResourceComm.GetResourceInfo("C_DocGrantAll")
        DeletePropRightToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delProautho")
        Me.Text = ResourceComm.GetResourceInfo("C_authorityset")
    End Sub

    ''' <summary>
    ''' Fills lvViewRight with one item per grantable view right; each item's Tag holds the right's
    ''' bit value as a string (1, 2, 1024 or 4), and the list is cleared first so each call rebuilds
    ''' it.
    ''' </summary>
    Private Sub FillViewType()
        Dim obji As System.Windows.Forms.ListViewItem
        Dim i As Integer

        lvViewRight.Items.Clear()
        ' objRight is a form-level array shared with InitViewType; it is reloaded for "view" only
        ' when isRepower is set.
        If isRepower Then
            Call Define.g_RightClass.GetRepower(objRight, "view", "", m_roleId)
        End If
        ' Entries start at index 1, so an array whose upper bound is 0 counts as empty; in that
        ' case with isRepower set, neither branch runs and the list stays empty.
        If isRepower And UBound(objRight) <> 0 Then
            For i = 1 To UBound(objRight)
                ' Each entry's objrights is a bitmask; for example, entries with 3 and 6 yield
                ' create (1), view (2) and update (4), in the order the bits are tested here.
                If (objRight(i).objrights And 1) = 1 Then
                    ' IfObjExist keeps each right once when several entries carry the same bit.
                    If Not IfObjExist(lvViewRight, 1) Then
                        obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_view"))
                        obji.Tag = CType(1, String)
                    End If
                End If
                If (objRight(i).objrights And 2) = 2 Then
                    If Not IfObjExist(lvViewRight, 2) Then
                        obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_view") & ResourceComm.GetResourceInfo("M_view"))
                        obji.Tag = CType(2, String)
                    End If
                End If
                If (objRight(i).objrights And 1024) = 1024 Then
                    If Not IfObjExist(lvViewRight, 1024) Then
                        obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("M_upgrCheoutEd"))
                        obji.Tag = CType(1024, String)
                    End If
                End If
                If (objRight(i).objrights And 4) = 4 Then
                    If Not IfObjExist(lvViewRight, 4) Then
                        obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_view"))
                        obji.Tag = CType(4, String)
                    End If
                End If
            Next i
        ElseIf isRepower = False Then
            ' Without repower all four rights are listed in the fixed order 1, 2, 1024, 4, the
            ' same order as the fixed columns that InitViewType builds.
            obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_view"))
            obji.Tag = CType(1, String)
            obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_view") & ResourceComm.GetResourceInfo("M_view"))
            obji.Tag = CType(2, String)
            obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("M_upgrCheoutEd"))
            obji.Tag = CType(1024, String)
            obji = lvViewRight.Items.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_view"))
            obji.Tag = CType(4, String)
        End If

    End Sub

    ''' <summary>
    ''' Builds one row per view type with a yes/no cell per right column. The columns depend on
    ''' isRepower in the same way as in FillViewType, and objRight is reloaded here for "view".
    ''' </summary>
    Private Sub InitViewType()
        Dim obji As System.Windows.Forms.ListViewItem
        Dim i, j As Integer
        Dim rightTag As String
        Dim tagary() As String
        Dim objcol As Object(,)
        Dim strviewtypename As String

        ' Columns are cleared and rebuilt so their set follows the current isRepower and objRight.
        lvView.Columns.Clear()
        If isRepower Then
            Call Define.g_RightClass.GetRepower(objRight, "view", "", m_roleId)
        End If
        If isRepower And UBound(objRight) <> 0 Then
            ' The type and name columns are inserted with an empty key, while each right column
            ' gets the key "bit,name", such as "1024,objOutVer"; the row loop later splits that
            ' key to read the bit.
            lvView.Columns.Insert(0, "", ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvView.Columns.Insert(1, "", ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))

            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And 1) = 1 Then
                    ' IfColObjExist receives only the name part of the key, so a right shared by
                    ' several objRight entries still yields one column.
                    If Not IfColObjExist(lvView, "objcreate") Then
                        lvView.Columns.Add(CStr(1) & ",objcreate", ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1400)))
                    End If
                End If
                If (objRight(i).objrights And 2) = 2 Then
                    If Not IfColObjExist(lvView, "objview") Then
                        lvView.Columns.Add(CStr(2) & ",objview", ResourceComm.GetResourceInfo("C_view") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1400)))
                    End If
                End If
                If (objRight(i).objrights And 1024) = 1024 Then
                    If Not IfColObjExist(lvView, "objOutVer") Then
                        lvView.Columns.Add(CStr(1024) & ",objOutVer", ResourceComm.GetResourceInfo("M_upgrCheoutEd"), CInt(VB6.TwipsToPixelsX(1000)))
                    End If
                End If
                If (objRight(i).objrights And 4) = 4 Then
                    If Not IfColObjExist(lvView, "objchange") Then
                        lvView.Columns.Add(CStr(4) & ",objchange", ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1000)))
                    End If
                End If
            Next i
        ElseIf isRepower = False Then
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1000)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_view") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1000)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("M_upgrCheoutEd"), CInt(VB6.TwipsToPixelsX(1000)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_view"), CInt(VB6.TwipsToPixelsX(1000)))
        Else
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(VB6.TwipsToPixelsX(1600)))
            lvView.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(VB6.TwipsToPixelsX(1400)))
        End If

        lvView.Items.Clear()

        ' ColViewtype is a two-dimensional array; row 0 of the first dimension holds the view type
        ' name, and the loop reads the second dimension from 1.
        objcol = Define.g_View.ColViewtype
        For j = 1 To UBound(objcol, 2)
            strviewtypename = objcol(0, j).ToString
            obji = lvView.Items.Add(strviewtypename)
            ' Without this, the item's style would override the per-cell ForeColor set below, and
            ' the red "no" cells would not show.
            obji.UseItemStyleForSubItems = False
            ' SubItems(0) is the item text, so repeating the name here makes subitem i line up
            ' with column i; the right cells start at index 2.
            obji.SubItems.Add(strviewtypename)

            rightTag = "view" & strviewtypename
            ' The role's stored bitmask for this view type, read under the key "view" followed by
            ' the type name.
            power = Define.g_RightClass.GetRoleRight(m_roleId, rightTag)
            If power > 0 Then
                '判断权限设置是否为设置类型的单个权限还是设置权限对象类型
                If isRepower And UBound(objRight) <> 0 Then '说明设置了权限对象类型，并且进行赋权操作
                    For i = 2 To lvView.Columns.Count - 1
                        tagary = Split(Trim(lvView.Columns.Item(i).Name), ",")
                        ' The bit comes from the column key: "4,objchange" splits to "4", and the
                        ' cell reads yes when power And 4 equals 4.
                        If (CShort(power) And CShort(tagary(0))) = CShort(tagary(0)) Then
                            obji.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            obji.SubItems.Item(i).ForeColor = System.Drawing.Color.Black
                        Else
                            obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            obji.SubItems.Item(i).ForeColor = System.Drawing.Color.Red
                        End If
                    Next i
                ElseIf Not isRepower Then
                    ' The fixed columns 2 to 5 stand for bits 1, 2, 1024 and 4; for example, power
                    ' 1026 gives no, yes, yes, no.
                    If (CShort(power) And 1) = 1 Then
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                        obji.SubItems.Item(2).ForeColor = System.Drawing.Color.Black
                    Else
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        obji.SubItems.Item(2).ForeColor = System.Drawing.Color.Red
                    End If
                    If (CShort(power) And 2) = 2 Then
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                        obji.SubItems.Item(3).ForeColor = System.Drawing.Color.Black
                    Else
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        obji.SubItems.Item(3).ForeColor = System.Drawing.Color.Red
                    End If
                    If (CShort(power) And 1024) = 1024 Then
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                        obji.SubItems.Item(4).ForeColor = System.Drawing.Color.Black
                    Else
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        obji.SubItems.Item(4).ForeColor = System.Drawing.Color.Red
                    End If
                    If (CShort(power) And 4) = 4 Then
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                        obji.SubItems.Item(5).ForeColor = System.Drawing.Color.Black
                    Else
                        obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        obji.SubItems.Item(5).ForeColor = System.Drawing.Color.Red
                    End If
                End If
            Else
                ' A power of zero or less marks every right column "no" in red; with only the two
                ' fixed columns, no cells are added.
                For i = 2 To lvView.Columns.Count - 1
                    obji.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                    obji.SubItems.Item(i).ForeColor = System.Drawing.Color.Red
                Next i
            End If
        Next j
    End Sub

#End Region

End Class
