' Lets a user grant, revoke and inspect access rights on one or more objects passed in by the
' caller, and change the security level of the object shown. On load the form builds a checklist
' of rights, chosen by classType, whose Tags are bit flags. It then fills a combo with each object
' id, and selecting an object shows its details and its current grantees, read through
' ObjectAccessRight. Grant and revoke act on every object in accessRightObjects for every
' recipient in the comma-separated txtPerson box, inside one global database transaction, and
' write one log entry per object. Rights travel as one integer mask: checked items are summed into
' it on grant, a double-clicked grantee's mask is decoded back into checks, and GetRightName turns
' a mask into readable text for the log.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Declare

''' <summary>
''' Callers must set accessRightObjects and classType before the form loads, because Load reads
''' both. Each member of accessRightObjects is itself a Collection keyed by field name (objid,
''' clsid, objname, creator, createtime, objsecuritylevel). The outer collection must be keyed by
''' objid, because the handlers look entries up by the combo text, and the combo text is the objid.
''' </summary>
Friend Class FrmObjectAccessRight
    Inherits CustomForm
    '======================================================================
    '文件名：FrmObjectAccessRight.frm
    '建立时间：06/12/2002
    '用途：设置对象访问权限
    '======================================================================
    Public accessRightObjects As Collection  '可访问对象集合
    ''' <summary>
    ''' Compared with the resource texts for l, t, M_sysDoucument and M_product. It picks which
    ''' rights FillLvRight offers and, for bits 512, 1024 and 2048, which names GetRightName uses.
    ''' Any other value leaves the rights list empty.
    ''' </summary>
    Public classType As String      '类（可访问对象所属类名）

    ''' <summary>
    ''' FillLvRight runs before the combo is filled, so the checklist already exists when the first
    ''' object's grantees are loaded.
    ''' </summary>
    Private Sub FrmObjectAccessRight_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim acObject As Collection

        '初始化控件文本
        FillLvRight()  '初始化可设置权限列表
        InitText()

        ' The expiry picker defaults to the current date from DatNow, so granting with the date
        ' box checked and the picker untouched uses today as the expiry.
        DTRight.Value = CDate(DatNow())
        '初始化对象下拉列表
        For Each acObject In accessRightObjects
            CboObj.Items.Add(acObject.Item("objid"))
        Next acObject

        ' Setting SelectedIndex raises SelectedIndexChanged, which loads the first object's
        ' details and grantees. accessRightObjects must hold at least one object, otherwise index
        ' 0 is out of range.
        CboObj.SelectedIndex = 0

    End Sub
    '==================================================================
    Private Sub InitText()
        ' Every caption comes from resource strings, so the form follows the active language. The
        ' (&F), (&B) and (&X) suffixes add Alt-key mnemonics.
        Me.FraObj.Text = GetResourceInfo("C_object") & GetResourceInfo("C_property")
        Me.cmdSecurity.Text = GetResourceInfo("C_update") & GetResourceInfo("M_seculevel")
        Me.lblobjid.Text = GetResourceInfo("C_object") & GetResourceInfo("C_id") & ":"
        Me.lblobjname.Text = GetResourceInfo("C_oidName") & ":"
        Me.Label2.Text = GetResourceInfo("M_seculevel") & ":"
        Me.lblcreator.Text = GetResourceInfo("C_create") & GetResourceInfo("M_person") & ":"
        Me.lblcreatetime.Text = GetResourceInfo("C_createDate") & ":"

        Me.Frame4.Text = GetResourceInfo("C_authouser")
        Me._lvActors_ColumnHeader_1.Text = GetResourceInfo("C_user") & GetResourceInfo("C_id")
        Me._lvActors_ColumnHeader_2.Text = GetResourceInfo("C_username") & ":"

        Me.frame3.Text = GetResourceInfo("C_authorityset")
        Me.chkDate.Text = GetResourceInfo("C_validate")
        Me.optRetractAll.Text = GetResourceInfo("C_DocRetractAll") & "(&F)"
        Me.optGrantAll.Text = GetResourceInfo("C_DocGrantAll") & "(&B)"
        Me.Label1.Text = GetResourceInfo("C_Compevalidate") & "："
        Me.cmdCancelRight.Text = GetResourceInfo("C_cancelRight")
        Me.cmdApply.Text = GetResourceInfo("C_ermiseffect")

        Me.cmdCancel.Text = GetResourceInfo("C_exit") & "(&X)"
        Me.FraSelActor.Text = GetResourceInfo("C_conusercho")

        Me.Text = GetResourceInfo("C_objectAccessRight")
        Me.Icon = GetResourceICO("ICO_SYSTEM")
    End Sub
    '=================================================================================
    Private Sub FillLvRight()
        '加载权限到列表
        Dim li As System.Windows.Forms.ListViewItem

        ' Each item's Tag holds one bit of the access mask as a string: cmdApply adds up the
        ' checked Tags, and lvActors_DoubleClick tests each Tag against a stored mask. The same
        ' bit can mean different rights for different classes. For example, 1024 is upgrade
        ' checkout for parts but update configuration for products, so a mask only has meaning
        ' together with its classType.
        Select Case classType
            Case GetResourceInfo("l") '零件
                li = lvRight.Items.Add(GetResourceInfo("C_strucview"))
                li.Tag = CStr(2)
                li = lvRight.Items.Add(GetResourceInfo("C_checkout"))
                li.Tag = CStr(4)
                li = lvRight.Items.Add(GetResourceInfo("C_delete"))
                li.Tag = CStr(8)
                li = lvRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                li.Tag = CStr(2048)
                li = lvRight.Items.Add(GetResourceInfo("C_upgradecheckout"))
                li.Tag = CStr(1024)
            Case GetResourceInfo("t") '文档
                li = lvRight.Items.Add(GetResourceInfo("C_view"))
                li.Tag = CStr(2)
                li = lvRight.Items.Add(GetResourceInfo("C_checkout"))
                li.Tag = CStr(4)
                li = lvRight.Items.Add(GetResourceInfo("C_delete"))
                li.Tag = CStr(8)
                li = lvRight.Items.Add(GetResourceInfo("C_download"))
                li.Tag = CStr(256)
                li = lvRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                li.Tag = CStr(2048)
            Case GetResourceInfo("M_sysDoucument") '系统文档
                li = lvRight.Items.Add(GetResourceInfo("C_view"))
                li.Tag = CStr(2)
                li = lvRight.Items.Add(GetResourceInfo("C_delete"))
                li.Tag = CStr(8)
                li = lvRight.Items.Add(GetResourceInfo("C_notice"))
                li.Tag = CStr(32)
                li = lvRight.Items.Add(GetResourceInfo("C_favorites"))
                li.Tag = CStr(64)
                li = lvRight.Items.Add(GetResourceInfo("C_derictcheckin"))
                li.Tag = CStr(2048)
                li = lvRight.Items.Add(GetResourceInfo("C_download"))
                li.Tag = CStr(256)
            ' Product rights depend on enabled features. Configuration bits 512 to 4096 appear
            ' only with HasConfigure, and order bits 8192 to 262144 only with HasPhoto. With
            ' neither feature enabled, the list stays empty.
            Case GetResourceInfo("M_product") '配置
                If g_FunctionConfig.HasConfigure Then
                    li = lvRight.Items.Add(GetResourceInfo("C_create") & GetResourceInfo("C_configstatus"))
                    li.Tag = CStr(512)
                    li = lvRight.Items.Add(GetResourceInfo("C_update") & GetResourceInfo("C_configstatus"))
                    li.Tag = CStr(1024)
                    li = lvRight.Items.Add(GetResourceInfo("C_copy") & GetResourceInfo("C_configstatus"))
                    li.Tag = CStr(2048)
                    li = lvRight.Items.Add(GetResourceInfo("C_delete") & GetResourceInfo("C_configstatus"))
                    li.Tag = CStr(4096)
                End If
                If g_FunctionConfig.HasPhoto Then
                    li = lvRight.Items.Add(GetResourceInfo("C_create") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(8192)
                    li = lvRight.Items.Add(GetResourceInfo("C_view") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(16384)
                    li = lvRight.Items.Add(GetResourceInfo("C_update") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(32768)
                    li = lvRight.Items.Add(GetResourceInfo("C_copy") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(65536)
                    li = lvRight.Items.Add(GetResourceInfo("C_delete") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(131072)
                    li = lvRight.Items.Add(GetResourceInfo("C_lockun") & GetResourceInfo("C_Orders"))
                    li.Tag = CStr(262144)
                End If
        End Select

    End Sub
    '==================================================================
    Private Sub CboObj_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CboObj.SelectedIndexChanged
        '选择对象下拉列表时，加载相应的数据
        Dim item As Collection

        ' Looks up the selected object by the combo text. objname and creator are optional, and
        ' when absent the labels keep their InitText captions. createtime and objsecuritylevel
        ' must exist, or Item throws. cmdApply is enabled once an object has been shown.
        item = CType(accessRightObjects.Item(CboObj.Text), Collection)
        If item.Contains("objname") Then
            Me.lblobjname.Text = GetResourceInfo("C_oidName") & "： " & CStr(item.Item("objname"))
        End If
        If item.Contains("creator") Then
            Me.lblcreator.Text = GetResourceInfo("C_create") & GetResourceInfo("M_person") & "： " & CStr(item.Item("creator"))
        End If

        Me.lblcreatetime.Text = GetResourceInfo("C_create") & GetResourceInfo("M_time") & "： " & CStr(item.Item("createtime"))
        cobLevel.Text = CStr(item.Item("objsecuritylevel"))
        FillLvActors()
        Me.cmdApply.Enabled = True
    End Sub
    '==================================================================
    Private Sub FillLvActors()
        Dim objAccessRight As New ObjectAccessRight
        Dim arrAccessRight(,) As String
        Dim col As Collection
        Dim i As Integer
        Dim actor As System.Windows.Forms.ListViewItem

        Me.lvActors.Items.Clear()

        col = CType(accessRightObjects.Item(CboObj.Text), Collection)

        objAccessRight.ClsId = col.Item("clsid").ToString
        objAccessRight.ObjId = col.Item("objid").ToString

        ' GetAccessRight fills a two-dimensional array, and the loop reads its second index from 1
        ' upward, one grantee each. Rows 1 to 4 hold the user id, user name, rights mask and
        ' expiry date. The mask and date are packed into the Tag as mask__date, for example 10__
        ' when no date is stored, and lvActors_DoubleClick splits them apart again. If
        ' GetAccessRight returns False, the list stays empty.
        If objAccessRight.GetAccessRight(arrAccessRight) Then
            For i = 1 To UBound(arrAccessRight, 2)
                actor = Me.lvActors.Items.Add(arrAccessRight(1, i))
                actor.SubItems.Add(arrAccessRight(2, i))
                actor.Tag = arrAccessRight(3, i) & "__" & arrAccessRight(4, i)
            Next i
        End If
    End Sub
    '=================================================================
    Private Sub lvActors_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lvActors.DoubleClick
        '显示当前选择用户的权限设置
        Dim itemTag As String
        Dim intTagIndex As Integer
        Dim strPower As String
        Dim datRight As String

        ' Only displays the grantee's stored rights in the checklist and date controls. It does
        ' not put the grantee into txtPerson, which is what grant and revoke act on.
        If Me.lvActors.FocusedItem Is Nothing Then Exit Sub

        itemTag = lvActors.FocusedItem.Tag.ToString
        ' Splits the Tag at the first __: the left part is the mask and the rest is the date. For
        ' Tag 10__ the mask is 10 and the date is empty.
        strPower = Microsoft.VisualBasic.Left(itemTag, InStr(itemTag, "__") - 1)
        datRight = Microsoft.VisualBasic.Right(itemTag, Len(itemTag) - Len(strPower) - 2)

        For intTagIndex = 0 To Me.lvRight.Items.Count - 1
            ' An item is checked only when all bits of its Tag are set in the mask. With mask 10,
            ' the items tagged 2 and 8 are checked and the one tagged 4 is not.
            If (CInt(lvRight.Items.Item(intTagIndex).Tag) And CInt(strPower)) = CInt(lvRight.Items.Item(intTagIndex).Tag) Then
                lvRight.Items.Item(intTagIndex).Checked = True
            Else
                lvRight.Items.Item(intTagIndex).Checked = False
            End If
        Next intTagIndex

        ' An empty date means no expiry, so the date box is cleared and its controls hidden.
        ' Otherwise the stored date is loaded into the picker.
        If datRight = "" Then
            Me.chkDate.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.Label1.Visible = False
            Me.DTRight.Visible = False
        Else
            Me.chkDate.CheckState = System.Windows.Forms.CheckState.Checked
            Me.Label1.Visible = True
            Me.DTRight.Visible = True
            Me.DTRight.Value = CDate(datRight)
        End If
    End Sub
    '======================================================================
    Private Sub optGrantAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optGrantAll.Click
        ' Checks every offered right. Nothing is saved until cmdApply runs.
        Dim intIndex As Integer
        '全部授予
        For intIndex = 0 To Me.lvRight.Items.Count - 1
            lvRight.Items.Item(intIndex).Checked = True
        Next intIndex
    End Sub
    '======================================================================
    Private Sub optRetractAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optRetractAll.Click
        ' Clears every check. Applying in this state passes mask 0 to SetAccessRight.
        Dim intIndex As Integer
        '全部收回
        For intIndex = 0 To Me.lvRight.Items.Count - 1
            lvRight.Items.Item(intIndex).Checked = False
        Next intIndex

    End Sub
    '======================================================================
    Private Sub cmdPerson_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPerson.Click
        '选择受让
        Dim FrmSel As New FrmSelRole

        ' FrmSelRole returns the chosen recipients in SelSend. The grant and revoke handlers split
        ' txtPerson on commas, so its text is treated as a comma-separated list. Cancelling the
        ' dialog leaves the current recipients unchanged.
        FrmSel.IsMessage = True
        FrmSel.IsRight = False
        FrmSel.ShowDialog(Me)
        If FrmSel.DialogResult <> Windows.Forms.DialogResult.OK Then
            FrmSel.Dispose()
            Exit Sub
        End If
        Me.txtPerson.Text = FrmSel.SelSend
        FrmSel.Dispose()
    End Sub
    '======================================================================
    Private Sub chkDate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDate.CheckedChanged
        ' Shows the expiry date controls only while the box is checked. The same event fires when
        ' lvActors_DoubleClick sets the CheckState.
        If Me.chkDate.CheckState = Windows.Forms.CheckState.Checked Then
            Me.Label1.Visible = True
            Me.DTRight.Visible = True
        Else
            Me.Label1.Visible = False
            Me.DTRight.Visible = False
        End If
    End Sub
    '======================================================================
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        'Close Form
        Me.Close()
    End Sub
    '======================================================================
    Private Sub cmdApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdApply.Click
        ' Applies the checked rights to every object in accessRightObjects, not just the one shown
        ' in the combo, for each recipient in txtPerson.
        Dim sendTos() As String
        Dim dateRight As Date
        Dim intIndex, intToIndex As Integer
        Dim intPower As Long
        Dim strClsId, strObjid As String
        Dim objAccessRight As ObjectAccessRight
        Dim objectInfo As Collection
        '设置权限

        If Me.txtPerson.Text = "" Then
            MsgBox(GetResourceInfo("M_chooseset"), MsgBoxStyle.Information)
            Exit Sub
        End If

        sendTos = Split(Me.txtPerson.Text, ",")
        intPower = 0 '初始化权限

        'Define Users' Power
        For intIndex = 0 To Me.lvRight.Items.Count - 1
            If lvRight.Items.Item(intIndex).Checked Then
                ' Tags are distinct powers of two, so adding them gives the same result as OR-ing
                ' the bits. Checking view (2) and delete (8) gives 10.
                intPower = intPower + CInt(lvRight.Items.Item(intIndex).Tag)  ' 加权限
            End If
        Next intIndex

        ' When the box is unchecked, dateRight keeps the default Date value, and that is what
        ' SetAccessRight receives. Formatting to yyyy-MM-dd and converting back drops the time
        ' part of the picked date.
        If Me.chkDate.CheckState = Windows.Forms.CheckState.Checked Then
            'Defind Right Date

            dateRight = CDate(Format(DTRight.Value, "yyyy-MM-dd"))
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try

            objAccessRight = New ObjectAccessRight

            ' One global transaction covers all objects and all recipients. A failure in any call
            ' rolls back every grant made so far in this click.
            AccessDatabase.StartGlobalTransaction()

            ' Collection indexes start at 1. The number of SetAccessRight calls is objects times
            ' recipients: three objects with txtPerson set to u1,u2 make six calls.
            For intIndex = 1 To Me.accessRightObjects.Count

                objectInfo = CType(accessRightObjects.Item(intIndex), Collection)
                strObjid = objectInfo.Item("objid").ToString
                strClsId = objectInfo.Item("clsid").ToString

                objAccessRight.ObjId = strObjid
                objAccessRight.ClsId = strClsId

                For intToIndex = 0 To UBound(sendTos)
                    objAccessRight.SetAccessRight(sendTos(intToIndex), intPower, dateRight)

                Next intToIndex
                ' The log entry's class and name depend on the object. Products use the objid as
                ' both id and name, partmaster objects use the l resource text as class, and other
                ' classes use the document type name. Non-product entries need an objName field.
                ' The message names the recipients, the rights from GetRightName and, when set,
                ' the expiry date.
                If classType = GetResourceInfo("M_product") Then
                    SaveToLog(strObjid, strObjid, GetResourceInfo("M_product"), g_PdmSystem.CurUser, GetResourceInfo("M_setobjectpermis") & Me.txtPerson.Text & GetResourceInfo("M_for") & GetResourceInfo("M_product") & " 【" & strObjid & "】 " & GetRightName(intPower) & GetResourceInfo("M_permission") & IIf(Me.chkDate.CheckState = Windows.Forms.CheckState.Checked, GetResourceInfo("C_Compevalidate") & Format(DTRight.Value, "yyyy-MM-dd"), "").ToString, True, "")
                Else
                    If strClsId = "partmaster" Then
                        SaveToLog(strObjid, objectInfo.Item("objName").ToString, GetResourceInfo("l"), g_PdmSystem.CurUser, GetResourceInfo("M_setobjectpermis") & Me.txtPerson.Text & GetResourceInfo("M_for") & GetResourceInfo("l") & " 【" & strObjid & "】 " & GetRightName(intPower) & GetResourceInfo("M_permission") & IIf(Me.chkDate.CheckState = Windows.Forms.CheckState.Checked, GetResourceInfo("C_Compevalidate") & Format(DTRight.Value, "yyyy-MM-dd"), "").ToString, True, "")
                    Else
                        SaveToLog(strObjid, objectInfo.Item("objName").ToString, strClsId, g_PdmSystem.CurUser, GetResourceInfo("M_setobjectpermis") & Me.txtPerson.Text & GetResourceInfo("M_for") & g_DocType.GetTypeName(strClsId) & GetResourceInfo("M_class") & GetResourceInfo("C_object") & " 【" & strObjid & "】 " & GetRightName(intPower) & GetResourceInfo("M_permission") & IIf(Me.chkDate.CheckState = Windows.Forms.CheckState.Checked, GetResourceInfo("C_Compevalidate") & Format(DTRight.Value, "yyyy-MM-dd"), "").ToString, True, "")
                    End If
                End If
            Next intIndex

            ' The commit comes only after every object is processed. The checklist is then cleared
            ' and the grantee list reloaded for the selected object, so the new rights appear.
            AccessDatabase.CommitGlobalTransaction()
            MsgBox(GetResourceInfo("C_authorityset") & GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
            'Reset Check tag of Right
            For intIndex = 0 To Me.lvRight.Items.Count - 1
                lvRight.Items.Item(intIndex).Checked = False
            Next intIndex

            Me.FillLvActors()

            Me.Cursor = System.Windows.Forms.Cursors.Arrow

        Catch ex As Exception
            ' Inside a Catch block VB sets Err, so Err.Description carries the caught exception's
            ' message. The cursor is restored on both paths.
            AccessDatabase.RollbackGlobalTransaction()

            MsgBox(GetResourceInfo("M_permiserror") & Err.Description, MsgBoxStyle.Information)
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Exit Sub
        End Try

    End Sub
    '===================================================================
    Private Sub cmdCancelRight_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelRight.Click
        '作废权限
        Dim sendTos() As String
        ' Removes the rights of every recipient in txtPerson on every object in
        ' accessRightObjects. The checklist and expiry date play no part.
        Dim intIndex As Integer
        Dim intToIndex As Integer
        Dim strObjid, strClsId As String
        Dim objAccessRight As ObjectAccessRight
        Dim objectInfo As Collection
        If Me.txtPerson.Text = "" Then
            MsgBox(GetResourceInfo("M_choosecancel"), MsgBoxStyle.Information)
            Exit Sub
        End If

        sendTos = Split(Me.txtPerson.Text, ",")

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try

            objAccessRight = New ObjectAccessRight

            ' Uses the same all-or-nothing transaction as cmdApply, so any failure rolls back all
            ' revocations in this click.
            AccessDatabase.StartGlobalTransaction()

            For intIndex = 1 To Me.accessRightObjects.Count

                objectInfo = CType(accessRightObjects.Item(intIndex), Collection)
                strObjid = objectInfo.Item("objid").ToString
                strClsId = objectInfo.Item("clsid").ToString

                objAccessRight.ObjId = strObjid
                objAccessRight.ClsId = strClsId

                For intToIndex = 0 To UBound(sendTos)
                    objAccessRight.CancelAccessRight(sendTos(intToIndex))
                Next intToIndex

                ' The log class and name follow the same rules as in cmdApply. The message is
                ' fixed text and does not list the recipients.
                If classType = GetResourceInfo("M_product") Then
                    SaveToLog(strObjid, strObjid, GetResourceInfo("M_product"), g_PdmSystem.CurUser, GetResourceInfo("M_canobjpermis"), True, "")
                Else
                    If strClsId = "partmaster" Then
                        SaveToLog(strObjid, objectInfo.Item("objName").ToString, GetResourceInfo("l"), g_PdmSystem.CurUser, GetResourceInfo("M_canobjpermis"), True, "")
                    Else
                        SaveToLog(strObjid, objectInfo.Item("objName").ToString, strClsId, g_PdmSystem.CurUser, GetResourceInfo("M_canobjpermis"), True, "")
                    End If
                End If
            Next intIndex

            AccessDatabase.CommitGlobalTransaction()

            MsgBox(GetResourceInfo("C_cancelRight") & GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
            'Reset Check tag of Right
            For intIndex = 0 To Me.lvRight.Items.Count - 1
                lvRight.Items.Item(intIndex).Checked = False
            Next intIndex

            Me.FillLvActors()
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()

            MsgBox(GetResourceInfo("M_percanfail") & Err.Description, MsgBoxStyle.Information)
            Me.Cursor = System.Windows.Forms.Cursors.Arrow
            Exit Sub
        End Try
    End Sub
    '===================================================================
    Public Function GetRightName(ByVal intPower As Long) As String
        ' Turns a rights mask into the names of its set bits, joined by 、 in ascending bit order.
        ' Bits 512, 1024 and 2048 are named by classType: product configuration rights for
        ' products, otherwise disuse, upgrade checkout and C_dericteffect. Bit 128 has no name and
        ' adds nothing to the result.
        Dim strRightName As String
        Dim intPos As Integer

        strRightName = ""
        If (intPower And 1) = 1 Then
            strRightName = strRightName & GetResourceInfo("C_create") & "、"
        End If
        If (intPower And 2) = 2 Then
            strRightName = strRightName & GetResourceInfo("C_view") & "、"
        End If

        If (intPower And 4) = 4 Then
            strRightName = strRightName & GetResourceInfo("C_update") & "、"
        End If

        If (intPower And 8) = 8 Then
            strRightName = strRightName & GetResourceInfo("C_delete") & "、"
        End If

        If (intPower And 16) = 16 Then
            strRightName = strRightName & GetResourceInfo("C_copy") & "、"
        End If

        If (intPower And 32) = 32 Then
            strRightName = strRightName & GetResourceInfo("C_notice") & "、"
        End If

        If (intPower And 64) = 64 Then
            strRightName = strRightName & GetResourceInfo("C_favorites") & "、"
        End If

        If (intPower And 256) = 256 Then
            strRightName = strRightName & GetResourceInfo("C_download") & "、"
        End If

        If (intPower And 512) = 512 Then
            If classType = GetResourceInfo("M_product") Then  '表明是产品
                strRightName = strRightName & GetResourceInfo("C_create") & GetResourceInfo("C_configstatus") & "、"
            Else
                strRightName = strRightName & GetResourceInfo("C_disuse") & "、"
            End If
        End If

        If (intPower And 1024) = 1024 Then
            If classType = GetResourceInfo("M_product") Then  '表明是产品
                strRightName = strRightName & GetResourceInfo("C_update") & GetResourceInfo("C_configstatus") & "、"
            Else
                strRightName = strRightName & GetResourceInfo("C_upgradecheckout") & "、"
            End If
        End If

        If (intPower And 2048) = 2048 Then
            If classType = GetResourceInfo("M_product") Then  '表明是产品
                strRightName = strRightName & GetResourceInfo("C_copy") & GetResourceInfo("C_configstatus") & "、"
            Else
                strRightName = strRightName & GetResourceInfo("C_dericteffect") & "、"
            End If
        End If

        If (intPower And 4096) = 4096 Then
            strRightName = strRightName & GetResourceInfo("C_delete") & GetResourceInfo("C_configstatus") & "、"
        End If

        If (intPower And 8192) = 8192 Then
            strRightName = strRightName & GetResourceInfo("C_create") & GetResourceInfo("C_Orders") & "、"
        End If

        If (intPower And 16384) = 16384 Then
            strRightName = strRightName & GetResourceInfo("C_view") & GetResourceInfo("C_Orders") & "、"
        End If

        If (intPower And 32768) = 32768 Then
            strRightName = strRightName & GetResourceInfo("C_update") & GetResourceInfo("C_Orders") & "、"
        End If

        If (intPower And 65536) = 65536 Then
            strRightName = strRightName & GetResourceInfo("C_copy") & GetResourceInfo("C_Orders") & "、"
        End If

        If (intPower And 131072) = 131072 Then
            strRightName = strRightName & GetResourceInfo("C_delete") & GetResourceInfo("C_Orders") & "、"
        End If

        If (intPower And 262144) = 262144 Then
            strRightName = strRightName & GetResourceInfo("C_lockun") & GetResourceInfo("C_Orders") & "、"
        End If

        ' Every name ends with 、, so cutting at the last one removes the trailing separator: mask
        ' 10 gives view、delete. A mask with no named bit, such as 0, gives the C_null text.
        intPos = InStrRev(strRightName, "、")

        If intPos > 0 Then
            GetRightName = Mid(strRightName, 1, intPos - 1)
        Else
            GetRightName = GetResourceInfo("C_null")
        End If

    End Function
    '===================================================================
    Private Sub cmdSecurity_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSecurity.Click
        ' Unlike grant and revoke, this changes only the object selected in the combo. The text in
        ' cobLevel must convert to an integer.
        Dim col As Collection
        Dim pobjprop As ColProperties
        Dim strObjId, strClsid As String

        col = CType(accessRightObjects.Item(CboObj.Text), Collection)

        strObjId = col.Item("objid").ToString
        strClsid = col.Item("clsid").ToString

        ' The calls run in this order: set the class, initialize it, load the object by id, set
        ' securitylevel, enter edit mode, then save through UpdateObj.
        pobjprop = New ColProperties
        pobjprop.ClsId = strClsid
        pobjprop.ClassprosInitialize()
        pobjprop.GetObj(strObjId)
        pobjprop.Item("securitylevel").Value = CInt(cobLevel.Text)
        pobjprop.EditObj()

        ' UpdateObj returns the text 0 on success. The cached objsecuritylevel is then replaced by
        ' removing and re-adding its key, so reselecting the object shows the new level without
        ' reloading.
        If pobjprop.UpdateObj = "0" Then
            MsgBox(GetResourceInfo("M_seculevel") & GetResourceInfo("C_update") & GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
            col.Remove("objsecuritylevel")
            col.Add(cobLevel.Text, "objsecuritylevel")
        Else
            MsgBox(GetResourceInfo("M_seculevel") & GetResourceInfo("C_update") & GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
        End If
    End Sub
End Class
