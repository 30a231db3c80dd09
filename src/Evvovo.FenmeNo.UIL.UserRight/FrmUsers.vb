' Maintains the user list. On load it builds list columns from the "psn" class property
' definitions, leaving out passwords and several status-like fields, then fills one row per person
' with the login id as the item text. Add and edit go through a modal FrmProperty dialog whose
' ProOkClick event writes the result back into the list. Delete runs every dependency check before
' a transactional removal, and freeze toggles a status and the row colour. Clicking a row fills
' two side lists with that person's roles and organisations, and right-clicking prepares a context
' menu whose copy entry targets the cell under the mouse. colHeaderItem, set by column clicks,
' picks the column that search matches and sorts on.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class FrmUsers
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Index of the column the search box matches against. It is 0 (the login id) at load and
    ''' becomes the clicked column's index in lvPerson_ColumnClick; Txtusersearch_KeyPress also
    ''' sorts on it.
    ''' </summary>
    Private colHeaderItem As Short

    ''' <summary>
    ''' Text of the cell last right-clicked, captured in lvPerson_MouseUp. It is set empty when the
    ''' cell's tag is the personal-seal caption, and MnuCopyClick then does nothing.
    ''' </summary>
    Private lvCopyContent As String
    ''' <summary>
    ''' Declared WithEvents so the dialog's ProOkClick reaches frmProperty_proOkClick. Each add or
    ''' edit creates a new instance, and the field is set back to Nothing once the dialog closes.
    ''' </summary>
    Private WithEvents frmProperty As ClassProp.FrmProperty

    ''' <summary>
    ''' Columns must exist before rows are filled, because ShowAllPersonInlvPerson adds one subitem
    ''' per column after the first. The search caption then reads Columns(0), so at least one column
    ''' must have been added.
    ''' </summary>
    Private Sub frmUsers_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()

        ' Centres the form on the primary screen. For example, a 1920 px screen and an 800 px form
        ' give Left = (1920 - 800) / 2 = 560 px.
        Me.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width)) / 2)
        Me.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - VB6.PixelsToTwipsY(Me.Height)) / 2)

        InitLvPerson()
        ShowAllPersonInlvPerson()

        colHeaderItem = 0
        ' Replaces the generic caption set in InitText with one that names the first column, the
        ' default search column.
        text1.Text = ResourceComm.GetResourceInfo("C_an") & lvPerson.Columns(colHeaderItem).Text & ResourceComm.GetResourceInfo("C_dingwei") & "："
    End Sub

    ''' <summary>
    ''' Loads every caption, tooltip and toolbar image through ResourceComm. The Label1 and Label2
    ''' captions use "XX" in place of a user id, and lvPerson_Click later replaces that text with
    ''' the clicked id.
    ''' </summary>
    Private Sub InitText()
        AddToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_add")
        EditToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_update")
        DelToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_delete")
        ' This caption also holds state: MenuFreezeClick compares it with the "C_Freeze" text to
        ' decide whether to freeze or unfreeze.
        FreezeToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_Freeze")
        CopyToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_copy")
        LblPsnCount.Text = ResourceComm.GetResourceInfo("C_user") + ResourceComm.GetResourceInfo("C_inforCount") + ":"
        Label2.Text = ResourceComm.GetResourceInfo("C_user") + "XX" + ResourceComm.GetResourceInfo("C_SubordinateOrg") + ":"
        Label1.Text = ResourceComm.GetResourceInfo("C_user") + "XX" + ResourceComm.GetResourceInfo("C_SubordinateRole") + ":"
        ToolStripButton1.Text = ResourceComm.GetResourceInfo("C_New")
        ToolStripButton2.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripButton3.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripButton4.Text = ResourceComm.GetResourceInfo("C_show")
        TubiaoToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_icon")
        ListToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_list")
        ToolStripButton5.Text = ResourceComm.GetResourceInfo("C_permisOutput")
        ToolStripButtonDownload.ToolTipText = ResourceComm.GetResourceInfo("C_download") + ResourceComm.GetResourceInfo("M_importTemp")
        ToolStripButtonImport.ToolTipText = ResourceComm.GetResourceInfo("C_user") + ResourceComm.GetResourceInfo("C_import")
        ToolStripButton6.Text = ResourceComm.GetResourceInfo("C_exit")
        text1.Text = ResourceComm.GetResourceInfo("C_an") + ResourceComm.GetResourceInfo("C_dingwei")
        Me.Text = ResourceComm.GetResourceInfo("C_user") + ResourceComm.GetResourceInfo("C_userManger")

        ToolStripButton1.Image = ResourceComm.GetResourceImage("ICO_OrganizationChange")
        ToolStripButton2.Image = ResourceComm.GetResourceImage("ICO_OrganizationUpdate")
        ToolStripButton3.Image = ResourceComm.GetResourceImage("ICO_Delete")
        ToolStripButton4.Image = ResourceComm.GetResourceImage("ICO_OrganizationShow")
        ToolStripButton5.Image = ResourceComm.GetResourceImage("ICO_Excel")
        ToolStripButtonDownload.Image = ResourceComm.GetResourceImage("IMA_DownLoad")
        ToolStripButtonImport.Image = ResourceComm.GetResourceImage("IMA_Import")
        ToolStripButton6.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub

    Private Sub frmUsers_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' With On Error Resume Next, any line that fails (for example, one assigning an invalid
        ' size on a very small form) is skipped and the remaining layout lines still run.
        On Error Resume Next

        ' The person list takes five sixths of the width, and the role and organisation lists
        ' share the remaining sixth on the right. For example, a width of 1200 gives a list 1000
        ' wide and side lists of 200 less a 50-twip margin.
        lvPerson.Width = Me.Width * 5 / 6
        lvPerson.Height = Me.Height - ToolStrip1.Height - 80

        Label1.Left = lvPerson.Left + lvPerson.Width + VB6.TwipsToPixelsX(50)
        Label2.Left = Label1.Left
        List1.Left = Label1.Left
        List2.Left = Label1.Left

        ' The role list fills the upper half. The organisation list sits below its label with the
        ' remaining height, each list less a fixed margin.
        List1.Height = Me.Height / 2 - VB6.TwipsToPixelsX(400)
        Label2.Top = List1.Top + List1.Height + VB6.TwipsToPixelsX(200)
        List2.Top = Label2.Top + Label2.Height + VB6.TwipsToPixelsX(50)
        List2.Height = Me.Height / 2 - VB6.TwipsToPixelsX(1450)

        List1.Width = Me.Width / 6 - VB6.TwipsToPixelsX(50)
        List2.Width = List1.Width

        LblPsnCount.Left = lvPerson.Left
        LblPsnCount.Top = lvPerson.Top + lvPerson.Height
    End Sub

    ''' <summary>
    ''' Copies the text captured by the last right-click. It needs a focused row and non-empty
    ''' captured text, so seal cells, which clear lvCopyContent, copy nothing.
    ''' </summary>
    Private Sub MnuCopyClick()
        If lvPerson.FocusedItem Is Nothing Then Exit Sub

        If lvCopyContent = "" Then Exit Sub

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(lvCopyContent)
    End Sub

    ''' <summary>
    ''' Opens a modal property dialog for a new "psn" object. The new row is added by
    ''' frmProperty_proOkClick only if the dialog raises ProOkClick, so cancelling leaves the list
    ''' unchanged.
    ''' </summary>
    Private Sub MnuAddClick()
        frmProperty = New ClassProp.FrmProperty
        frmProperty.InObj.ClsId = "psn"
        frmProperty.InObj.ClassprosInitialize()
        frmProperty.Operation = PDMGlobal.OpType.OpAdd
        frmProperty.Tag = Me.Name
        frmProperty.Text = ResourceComm.GetResourceInfo("C_add") + ResourceComm.GetResourceInfo("C_user")
        Me.Cursor = System.Windows.Forms.Cursors.Default
        frmProperty.ShowDialog()
        frmProperty = Nothing
    End Sub

    ''' <summary>
    ''' Every dependency check runs and appends its reason to StrMsg, so the user sees all blocking
    ''' reasons together. Only when none applies and the user confirms is the person deleted, as one
    ''' transaction.
    ''' </summary>
    Private Sub MnuDelClick()
        Dim itmSelf As System.Windows.Forms.ListViewItem
        Dim strErr As String
        Dim strId As String
        Dim objPsn As DEL.User.Person = New DEL.User.Person
        Dim objOpr As OrgPerRel = New OrgPerRel
        Dim StrMsg As String
        Dim blnIsExist As Boolean

        blnIsExist = False

        If lvPerson.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_selectAgain"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The "sa" account is refused case-insensitively before any dependency check runs.
        If LCase(lvPerson.FocusedItem().Text) = "sa" Then
            MsgBox("试用版不允许删除sa用户!", MsgBoxStyle.Information)
            Exit Sub
        End If

        strId = lvPerson.FocusedItem().Text

        If strId = "sa" Then
            blnIsExist = True
            StrMsg = StrMsg & ResourceComm.GetResourceInfo("M_saSystemman") & vbCrLf
        End If

        If UserCommFunc.IsOrgManager(strId) Then
            blnIsExist = True
            StrMsg = StrMsg & "当前用户是某组织的负责人,不能删除。" & vbCrLf
        End If

        If UserCommFunc.HasTaskOrHasProject(strId) Then
            blnIsExist = True
            StrMsg = StrMsg & "当前用户有正在进行的项目或任务,不能删除。" & vbCrLf
        End If

        If UserCommFunc.ExistPdmWorkspace(strId) Then
            blnIsExist = True
            StrMsg = StrMsg & ResourceComm.GetResourceInfo("C_user") & " [" & strId & "] " & ResourceComm.GetResourceInfo("M_workspaceObject") & vbCrLf
        End If

        ' Project and workflow checks run only when those features are switched on in
        ' Define.g_FunctionConfig.
        If Define.g_FunctionConfig.HasProject Then
            If UserCommFunc.ExistTask(strId) Then
                blnIsExist = True
                StrMsg = StrMsg & ResourceComm.GetResourceInfo("M_ProjectExistUserTaskNotDel") & vbCrLf
            End If
        End If

        If Define.g_FunctionConfig.HasWorkFlow Then
            If UserCommFunc.ExistWorkFlow(strId) Then
                blnIsExist = True
                StrMsg = StrMsg & ResourceComm.GetResourceInfo("M_workInstancetask") & vbCrLf
            End If

            If UserCommFunc.ExistWorkFlowModel(strId, "1") Then
                blnIsExist = True
                StrMsg = StrMsg & ResourceComm.GetResourceInfo("M_workTemplatask") & vbCrLf
            End If
        End If

        If blnIsExist Then
            MsgBox(StrMsg, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox(ResourceComm.GetResourceInfo("M_delete") + "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            ' The person delete and the removal of their organisation links are queued as
            ' transaction tasks and committed together by ExecuteTransTasks. A non-empty return is
            ' an error message, and the queued work is then cancelled so neither delete applies on
            ' its own.
            DEL.Common.AccessDatabase.StartTransTasks()

            objPsn.Delete(strId)

            objOpr.ObjectTwo = strId
            objOpr.DelPersonInOrgs()

            strErr = DEL.Common.AccessDatabase.ExecuteTransTasks()

            If strErr = "" Then
                ' The row is removed only after a successful commit, and Define.InitPerson is then
                ' called again.
                lvPerson.Items.RemoveAt(lvPerson.FocusedItem.Index)
                Define.InitPerson()
            Else
                DEL.Common.AccessDatabase.CancelTransTasks()
                MsgBox(strErr)
                Exit Sub
            End If
        End If

        ' The count is also refreshed when the user answers No. A failed commit exits earlier and
        ' skips this.
        SetPsnCount()
    End Sub

    ''' <summary>
    ''' Refuses the "sa" account and frozen users. It then loads the focused person into the dialog
    ''' by id in update mode, and the changed values come back through frmProperty_proOkClick.
    ''' </summary>
    Private Sub mnuEdit_Click()
        If lvPerson.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_selectAgain"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If LCase(lvPerson.FocusedItem().Text) = "sa" Then
            MsgBox("试用版不允许修改sa用户!", MsgBoxStyle.Information)
            Exit Sub
        End If

        If UserCommFunc.IsFrozen(lvPerson.FocusedItem().Text) = True Then
            MsgBox(ResourceComm.GetResourceInfo("M_userfreeze"), MsgBoxStyle.Information)
            Exit Sub
        End If

        frmProperty = New ClassProp.FrmProperty
        frmProperty.InObj.ClsId = "psn"
        frmProperty.InObj.ClassprosInitialize()
        ' The object is fetched by the row text, so the row text must remain the login id.
        frmProperty.InObj.GetObj(lvPerson.FocusedItem().Text)
        frmProperty.Operation = PDMGlobal.OpType.OpUpdate
        frmProperty.ByPsn = False
        frmProperty.Tag = Me.Name
        frmProperty.Text = ResourceComm.GetResourceInfo("M_userPerModi")
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' The edit window is modal, so the focused row cannot change before frmProperty_proOkClick
        ' writes into it. Clearing the field then detaches the WithEvents handler.
        frmProperty.ShowDialog()
        frmProperty = Nothing
    End Sub

    ''' <summary>
    ''' Double-click, the toolbar button and the context menu all lead to the same edit path.
    ''' </summary>
    Private Sub lvPerson_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lvPerson.DoubleClick
        mnuEdit_Click()
    End Sub

    Public Sub MenuEditClick()
        mnuEdit_Click()
    End Sub

    ''' <summary>
    ''' Freezes or unfreezes according to the menu caption that lvPerson_MouseUp set. Status -1
    ''' marks a user frozen and shows the row blue, matching the status -1 check at load, while 0
    ''' clears it and restores black. Any exception, including having no focused row, is reported as
    ''' a failed operation for that user.
    ''' </summary>
    Public Sub MenuFreezeClick()
        Dim strPsn As String

        Try
            strPsn = lvPerson.FocusedItem().Text

            If LCase(strPsn) = "sa" Then
                MsgBox("试用版不允许删除sa用户!", MsgBoxStyle.Information)
                Exit Sub
            End If

            If FreezeToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_Freeze") Then
                UserCommFunc.SetPersonStatus(strPsn, -1)
                lvPerson.FocusedItem().ForeColor = Color.Blue
            Else
                UserCommFunc.SetPersonStatus(strPsn, 0)
                lvPerson.FocusedItem().ForeColor = Color.Black
            End If

        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_for") + ResourceComm.GetResourceInfo("C_user") + "[" + Trim(strPsn) + "]" + ResourceComm.GetResourceInfo("M_operfailed"), MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds all rows. Item text is the id, and each further subitem is looked up by its
    ''' column's Name, so column names must match property names. Each subitem's Tag holds its
    ''' column caption, which the copy entry of the context menu displays.
    ''' </summary>
    Private Sub ShowAllPersonInlvPerson()
        Dim objPsnCol As DEL.User.Person = New DEL.User.Person
        Dim objPsn As ColProperties
        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim strTmp As String
        Dim i As Short

        lvPerson.Items.Clear()

        If objPsnCol.LoadAllObject Then
            For Each objPsn In objPsnCol
                lvItem = lvPerson.Items.Add(CStr(objPsn("id").Value), 11)
                lvItem.SubItems.Item(0).Tag = ResourceComm.GetResourceInfo("C_LoginName")

                If objPsn("status").Value = -1 Then
                    lvItem.ForeColor = System.Drawing.Color.Blue
                End If

                ' Columns 1 to Count-1 map to subitems 1 to Count-1, since column 0 is the id
                ' already used as item text. For example, with 5 columns i runs 0..3 and reads
                ' columns 1..4.
                For i = 0 To lvPerson.Columns.Count - 2
                    If lvPerson.Columns(i + 1).Name = "createtime" Then
                        ' Creation time is formatted explicitly; other fields become plain text,
                        ' with DBNull shown as empty.
                        lvItem.SubItems.Add(VB6.Format(objPsn(lvPerson.Columns(i + 1).Name).Value, "yyyy-MM-dd HH:mm:ss")).Tag = lvPerson.Columns(i + 1).Text
                    Else
                        If IsDBNull(objPsn(lvPerson.Columns(i + 1).Name).Value) Then
                            strTmp = ""
                        Else
                            strTmp = CStr(objPsn(lvPerson.Columns(i + 1).Name).Value)
                        End If
                        lvItem.SubItems.Add(strTmp).Tag = lvPerson.Columns(i + 1).Text
                    End If
                Next
            Next
        End If

        ' Focusing the first row gives Edit, Delete and Freeze a target without a click.
        If lvPerson.Items.Count > 0 Then
            lvPerson.Items.Item(0).Focused = True
        End If

        SetPsnCount()
    End Sub

    ''' <summary>
    ''' Builds columns from the "psn" property definitions, with the property name as column Name
    ''' (the lookup key when filling rows) and its alias as caption. Password properties and the
    ''' status, usedpdmver, securitylevel and endlinetime fields are skipped, then
    ''' UilCommFunc.LvGetColumnWidth is applied with this form's name.
    ''' </summary>
    Private Sub InitLvPerson()
        Dim objPsnCol As ColProperties = New ColProperties
        Dim objPsn As ClassProperty
        Dim lvColumn As System.Windows.Forms.ColumnHeader

        objPsnCol.ClsId = "psn"
        objPsnCol.ClassprosInitialize()

        lvPerson.Columns.Clear()

        For Each objPsn In objPsnCol
            If objPsn.IsPassword = False And _
                Not LCase(Trim(objPsn.Name)) = "status" And _
                Not LCase(Trim(objPsn.Name)) = "usedpdmver" And _
                Not LCase(Trim(objPsn.Name)) = "securitylevel" And _
                Not LCase(Trim(objPsn.Name)) = "endlinetime" Then

                lvColumn = lvPerson.Columns.Add(objPsn.Name, objPsn.PdmAlias, CInt(VB6.TwipsToPixelsX(950)), System.Windows.Forms.HorizontalAlignment.Left, "")
            End If
        Next

        Common.UilCommFunc.LvGetColumnWidth(lvPerson, Me.Name)
    End Sub

    Private Sub TxtUserSearch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtusersearch.Enter
        Txtusersearch.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub

    ''' <summary>
    ''' On Enter, sorts ascending on the chosen column and focuses the first row whose cell starts
    ''' with the typed text, lowercasing both sides. For example, "ad" finds "Admin" but not
    ''' "badge", because InStr must return 1. Empty input also returns 1, so it picks the first row.
    ''' </summary>
    Private Sub Txtusersearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtusersearch.KeyPress
        Dim eventKeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim lvItemSearch As System.Windows.Forms.ListViewItem

        If eventKeyAscii <> Keys.Enter Then Exit Sub

        lvPerson.SetOrder(System.Windows.Forms.SortOrder.Ascending, colHeaderItem)

        For Each lvItemSearch In lvPerson.Items
            If InStr(1, LCase(lvItemSearch.SubItems(CInt(colHeaderItem)).Text), LCase(Trim(Txtusersearch.Text)), Microsoft.VisualBasic.CompareMethod.Binary) = 1 Then
                lvPerson.FocusedItem = lvItemSearch
                lvPerson.FocusedItem.Selected = True
                lvItemSearch.EnsureVisible()
                lvPerson.Focus()
                Exit For
            End If
        Next
    End Sub

    Private Sub TxtUserSearch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtusersearch.Leave
        Txtusersearch.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000B)
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        MnuAddClick()
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Me.Close()
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        mnuEdit_Click()
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        MnuAddClick()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        MnuCopyClick()
    End Sub

    Private Sub FreezeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreezeToolStripMenuItem.Click
        MenuFreezeClick()
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        MenuEditClick()
    End Sub

    Private Sub DelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelToolStripMenuItem.Click
        MnuDelClick()
    End Sub

    Private Sub TubiaoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TubiaoToolStripMenuItem.Click
        lvPerson.View = System.Windows.Forms.View.SmallIcon
    End Sub

    Private Sub ListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListToolStripMenuItem.Click
        lvPerson.View = System.Windows.Forms.View.Details
    End Sub

    ''' <summary>
    ''' Writes the dialog's object back into the list. For an add it creates a new focused row and
    ''' appends one subitem per column; for an update it overwrites the focused row's subitems in
    ''' place. Values are looked up by column Name as in ShowAllPersonInlvPerson, with DBNull or
    ''' Nothing shown as empty.
    ''' </summary>
    Private Sub frmProperty_proOkClick() Handles frmProperty.ProOkClick
        Dim lvItem As System.Windows.Forms.ListViewItem
        Dim i As Integer
        Dim varValue As Object

        If frmProperty.Operation = PDMGlobal.OpType.OpAdd Then
            lvItem = lvPerson.Items.Add(CStr(frmProperty.InObj.Item("id").Value), 11)
            lvItem.EnsureVisible()
            lvItem.Selected = True
            lvItem.Focused = True
        ElseIf frmProperty.Operation = PDMGlobal.OpType.OpUpdate Then
            If lvPerson.FocusedItem Is Nothing Then Exit Sub
        End If

        ' Starts at 1 because column 0 is the item text, which holds the id.
        For i = 1 To lvPerson.Columns.Count - 1
            varValue = frmProperty.InObj.Item(lvPerson.Columns(i).Name).Value
            If IsDBNull(varValue) Or IsNothing(varValue) Then varValue = ""

            If frmProperty.Operation = PDMGlobal.OpType.OpUpdate Then
                lvPerson.FocusedItem.SubItems(i).Text = CStr(varValue)
            ElseIf frmProperty.Operation = PDMGlobal.OpType.OpAdd Then
                lvItem.SubItems.Add(varValue)
            End If
        Next

        Define.InitPerson()
        SetPsnCount()
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        MnuDelClick()
    End Sub

    ''' <summary>
    ''' Exports the focused user's rights to a file the user chooses, and an empty path cancels.
    ''' Object, part-property and property rights loaded for that user go to PDMOffice.RightsOutPut
    ''' together with the admin flag and the object access rights. Any exception is shown as a
    ''' message.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        Dim strPrivFileName As String
        Dim strPsn As String
        Dim objFrom As Collection
        Dim objPartProperty As Collection
        Dim objProperty As Collection
        Dim bAdmin As Boolean
        Dim objectRights() As PDMGlobal.RightsObj

        If lvPerson.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_selectAgain"), MsgBoxStyle.Information)
            Exit Sub
        End If

        strPsn = lvPerson.FocusedItem.Text

        strPrivFileName = Common.UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("C_save") & ResourceComm.GetResourceInfo("M_file"), ResourceComm.GetResourceInfo("C_user") & strPsn & ResourceComm.GetResourceInfo("M_permisList"), ResourceComm.GetResourceInfo("M_excel"), cdlFindFileSave, True)

        If strPrivFileName = "" Then Exit Sub

        Try
            Dim Right As DEL.RightClass.RightGet = New DEL.RightClass.RightGet
            Right.LoadMain(strPsn)
            objFrom = Right.ObjRightCol
            objPartProperty = Right.PartPropCol
            objProperty = Right.PropRightCol
            bAdmin = UserCommFunc.GetUserObjAccessRight(objectRights, strPsn)
            BRL.OfficeSign.PDMOffice.RightsOutPut(strPrivFileName, objFrom, objPartProperty, objProperty, bAdmin, objectRights)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills the side lists for the clicked user. Both arrays are 2-D with entries from index 1 in
    ''' the second dimension. For roles, row 1 is compared with "PDM" and row 2 is shown; for
    ''' organisations, row 2 is both compared and shown, and matches are omitted.
    ''' </summary>
    Private Sub lvPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvPerson.Click
        Dim userOrgs As String(,), userRoles As String(,)
        Dim i As Integer
        Dim objPsn As DEL.User.Person = New DEL.User.Person
        Dim usrOpr As OrgPerRel = New OrgPerRel
        Dim strPsn As String

        strPsn = lvPerson.SelectedItems.Item(0).SubItems(0).Text
        objPsn.LoadOneObject(strPsn)

        ' GetPsnAllRoles fills userRoles through its argument.
        objPsn.GetPsnAllRoles(strPsn, userRoles)

        List1.Items.Clear()
        Label1.Text = ResourceComm.GetResourceInfo("C_user") & strPsn & ResourceComm.GetResourceInfo("C_SubordinateRole")

        For i = 1 To UBound(userRoles, 2)
            If userRoles(1, i) <> "PDM" Then
                List1.Items.Add(userRoles(2, i))
            End If
        Next

        objPsn = Nothing

        '显示操作员隶属的组织
        List2.Items.Clear()

        Label2.Text = ResourceComm.GetResourceInfo("C_user") & strPsn & ResourceComm.GetResourceInfo("C_SubordinateOrg")

        usrOpr.ObjectTwo = strPsn
        ' The organisation list is filled only when GetOneObject returns True.
        If usrOpr.GetOneObject(userOrgs) Then
            For i = 1 To UBound(userOrgs, 2)
                If userOrgs(2, i) <> "PDM" Then
                    List2.Items.Add(userOrgs(2, i))
                End If
            Next
        End If
        usrOpr = Nothing
    End Sub

    ''' <summary>
    ''' A column click changes only the search column and its caption; sorting happens when a search
    ''' runs.
    ''' </summary>
    Private Sub lvPerson_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvPerson.ColumnClick
        colHeaderItem = e.Column
        text1.Text = ResourceComm.GetResourceInfo("C_an") & lvPerson.Columns(colHeaderItem).Text & ResourceComm.GetResourceInfo("C_dingwei") & "："
    End Sub

    ''' <summary>
    ''' Prepares the context menu on right-click. Edit and Delete follow whether a row has focus,
    ''' and the copy entry appears only over a cell, naming that cell's column. The freeze caption
    ''' reflects the focused user's current state, which MenuFreezeClick then reads.
    ''' </summary>
    Private Sub lvPerson_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPerson.MouseUp
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            If lvPerson.FocusedItem Is Nothing Then
                EditToolStripMenuItem.Enabled = False
                DelToolStripMenuItem.Enabled = False
            Else
                Dim lvHit As System.Windows.Forms.ListViewHitTestInfo = lvPerson.HitTest(e.X, e.Y)
                Dim lvSub As System.Windows.Forms.ListViewItem.ListViewSubItem = lvHit.SubItem

                If Not lvSub Is Nothing Then
                    CopyToolStripMenuItem.Visible = True
                    ToolStripSeparator3.Visible = True

                    ' Cells tagged with the personal-seal caption are not copyable: the entry
                    ' stays visible but blank, and MnuCopyClick ignores it.
                    If lvSub.Tag <> ResourceComm.GetResourceInfo("C_PersonalSeal") Then
                        CopyToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_copy") & lvSub.Tag
                        lvCopyContent = lvSub.Text
                    Else
                        CopyToolStripMenuItem.Text = ""
                        lvCopyContent = ""
                    End If
                Else
                    CopyToolStripMenuItem.Visible = False
                    ToolStripSeparator3.Visible = False

                End If

                EditToolStripMenuItem.Enabled = True
                DelToolStripMenuItem.Enabled = True
            End If

            If Not lvPerson.FocusedItem Is Nothing AndAlso UserCommFunc.IsFrozen(lvPerson.FocusedItem().Text) = True Then
                FreezeToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_unFreeze")
            Else
                FreezeToolStripMenuItem.Text = ResourceComm.GetResourceInfo("C_Freeze")
            End If

            ' The menu is attached to the form only after the captions and states above are set.
            Me.ContextMenuStrip = ContextMenuStrip1
        End If
    End Sub

    ''' <summary>
    ''' The count comes from the list rows, so it is refreshed after every load, add or delete.
    ''' </summary>
    Private Sub SetPsnCount()
        LblPsnCount.Text = ResourceComm.GetResourceInfo("M_curPdmCou") & "： [ " & CStr(lvPerson.Items.Count) & " ] " & ResourceComm.GetResourceInfo("M_piece")
    End Sub

    Private Sub ToolStripButtonDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDownload.Click
        ' Asks UilImportCommFunc to create a default import template for the "psn" class.
        UIL.DataImportExport.UilImportCommFunc.CreateDefaultModel("psn", ResourceComm.GetResourceInfo("M_staff"), "psn")
    End Sub

    ''' <summary>
    ''' Import only shows an information message; no data is read.
    ''' </summary>
    Private Sub ToolStripButtonImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonImport.Click
        Dim strErr(0) As String

        MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" + vbCrLf + "具体联系方式见联机帮助。", MsgBoxStyle.Information)
    End Sub
End Class
