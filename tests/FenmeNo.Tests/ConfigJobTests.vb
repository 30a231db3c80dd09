' Tests drive forms of the configuration program and its business functions against a shared test
' database. xUnit builds a new instance for each test, so the constructor resets the system
' globals before each test. Member reaches private controls and fields by reflection, and Handler
' calls private event handlers directly. Answering runs an action while a timer closes message
' boxes and hands a named dialog to a callback. Each test seeds rows with SQL, drives a form or
' function, then checks database rows or control state, often cleaning up in Finally. The
' Collection attribute keeps these tests from running in parallel with other tests in the same
' named collection.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' TiConfig jobs not covered by AdminTests: role members (A4), a type's security level and a component right (A5), a document type made in
''' class definition reaching the client's document manager, and an attribute's new length (A7).
''' </summary>
<Collection("PDM.mdb")>
Public Class ConfigJobTests

    Public Sub New()
        ' InitPdmSystem must come before CurUser is set, since CurUser belongs to the object it
        ' creates. Function config is reset to 0 because some tests switch it to 265.
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(0)
        TiConfig.Program.StartUp()
    End Sub

    ''' <summary>A designer control (WithEvents property) or plain field of a form.</summary>
    Friend Shared Function Member(Of T)(ByVal form As Object, ByVal name As String) As T
        ' NonPublic is included because designer controls are not public. Properties are tried
        ' first, since VB exposes WithEvents members as properties.
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = form.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(form, Nothing), T)
        ' If neither a property nor a field has this name, GetField returns Nothing and this line
        ' throws.
        Return CType(form.GetType.GetField(name, flags).GetValue(form), T)
    End Function

    ''' <summary>Calls a form's event handler as the click does.</summary>
    Friend Shared Sub Handler(ByVal form As Object, ByVal name As String)
        ' The sender is Nothing and the arguments are EventArgs.Empty. Only non-public instance
        ' methods are found, and a missing name makes Invoke fail on Nothing.
        form.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Runs act while a timer answers message boxes with Yes and hands other dialogs of the named type to answer.</summary>
    Private Shared Sub Answering(ByVal dialog As String, ByVal answer As Action(Of Form), ByVal act As Action)
        ' A Windows Forms timer ticks through the UI message loop, so it fires only while act
        ' pumps messages, such as inside a modal dialog or message box.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       ' Each tick handles at most one form and leaves the loop at
                                       ' once, because closing a form changes
                                       ' Application.OpenForms during enumeration.
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           f.DialogResult = DialogResult.Yes
                                           f.Close()
                                           Exit For
                                       ElseIf f.GetType.Name = dialog AndAlso f.Visible Then
                                           answer(f)
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub RoleMembersChosenInTheDialogAreSavedUnderTheRole()
        AccessDatabase.ExecuteNonQuery("insert into persons (id,name,status) values ('m039','m',0)")
        AccessDatabase.ExecuteNonQuery("insert into functionrole (id,name) values ('r039','r')")
        ' Called after the insert so the new person is picked up when the dialog loads.
        Define.InitPerson()
        Using dialog As New UIL.UserRight.FrmAddUserToRole With {.roleId = "r039", .roleName = "r"}
            ' The dialog is never shown, so its Load handler is called by hand to fill lstSou.
            Handler(dialog, "FrmAddUserToRole_Load")
            ' The person is found by the text prefix "m039 ". If no item matches, FindIndex gives
            ' -1 and SetSelected throws.
            Dim index As Integer = dialog.lstSou.Items.Cast(Of Object).ToList.FindIndex(Function(i) i.ToString.StartsWith("m039 "))
            dialog.lstSou.SetSelected(index, True)
            ' The order of Add then OK matters: OK saves only what Add moved across.
            Handler(dialog, "cmdAdd_Click")
            Handler(dialog, "cmdOk_Click")
        End Using
        ' The list is read to its count and one past it (VB6's List(ListCount) is ""); the role id is stored as shown.
        Assert.Equal("m039", AccessDatabase.ExecuteScalar("select personid from funroleuser where funroleid='r039'"))
    End Sub

    <Fact>
    Public Sub DeletingAnOrganisationDeletesTheSelectedOneNotTheOneExpandedLast()
        ' Two sibling organisations under rtEnterprise. Their tree nodes are keyed by "A" followed
        ' by the id.
        For Each id As String In {"o66a", "o66b"}
            AccessDatabase.ExecuteNonQuery("insert into orgs (id,name) values ('" & id & "','" & id & "')")
            AccessDatabase.ExecuteNonQuery("insert into orghierarchy (org,orgchild) values ('rtEnterprise','" & id & "')")
        Next
        Using screen As New UIL.UserRight.FrmOrg
            screen.Show()
            Dim tree As TreeView = Member(Of TreeView)(screen, "tvOrg")
            ' The other node is expanded first, so deletion must follow SelectedNode rather than
            ' the last node expanded.
            tree.Nodes.Find("Ao66b", True)(0).Expand()
            ' chosen with the keyboard: no node click
            tree.SelectedNode = tree.Nodes.Find("Ao66a", True)(0)
            ' Only message boxes are answered, each with Yes.
            Answering("", Nothing, Sub() Handler(screen, "DeleteToolStripButton_Click"))
        End Using
        ' Counts are compared as Long, because ExecuteScalar returns the count boxed as Long and
        ' Assert.Equal compares types.
        Assert.Equal(0L, AccessDatabase.ExecuteScalar("select count(*) from orgs where id='o66a'"))
        Assert.Equal(1L, AccessDatabase.ExecuteScalar("select count(*) from orgs where id='o66b'"))
    End Sub

    <Fact>
    Public Sub TheDetailedRightsScreenDropsOnlyTheViewAndConfigurationTabWithoutThoseModules()
        ' Each call sets the function config, opens a fresh screen and returns its tab page names
        ' joined by commas.
        Dim tabs = Function(config As Integer) As String
                       Define.InitFunctionConfig(config)
                       Using screen As New UIL.UserRight.FrmSetRight With {.m_roleId = "sa", .m_roleName = "sa"}
                           screen.Show()
                           Return String.Join(",", Member(Of TabControl)(screen, "SSTab1").TabPages.Cast(Of TabPage).Select(Function(p) p.Name))
                       End Using
                   End Function
        Assert.Equal("doc,sysdoc,part,product,workflow", tabs(265))   ' as the login leaves it: workflow, project, parts
        ' With config 0, only the workflow tab is gone.
        Assert.Equal("doc,sysdoc,part,product", tabs(0))
    End Sub

    <Fact>
    Public Sub ChangingATypesSecurityLevelStartsFromTheLevelItsNodeShows()
        ' Filled in by the timer callback, so it is read only after the dialog has closed.
        Dim seen As FrmSetSecurityLevelSeen = Nothing
        Using screen As New UIL.UserRight.FrmAccessRight
            screen.Show()
            Dim tree As TreeView = Member(Of TreeView)(screen, "TvClass")
            ' Nodes are reached by key: the first root, then pdmdocmaster, then drawing.
            tree.SelectedNode = tree.Nodes(0).Nodes("pdmdocmaster").Nodes("drawing")
            Answering("FrmSetSecurityLevel", Sub(f)
                                                 ' The dialog's private clsName and securityLevel are
                                                 ' read while it is open. Cancel then ends the modal
                                                 ' dialog without saving.
                                                 seen = New FrmSetSecurityLevelSeen With {.Name = Member(Of String)(f, "clsName"), .Level = Member(Of Integer)(f, "securityLevel")}
                                                 f.DialogResult = DialogResult.Cancel
                                             End Sub,
                      Sub() Handler(screen, "ToolStripButtonSecurity_Click"))
        End Using
        Assert.Equal("图纸", seen.Name)
        ' The expected level is read from the database, so the test holds for whatever level the
        ' seeded data gives drawing.
        Assert.Equal(CInt(AccessDatabase.ExecuteScalar("select securitylevel from classsecuritylevels where class='drawing'")), seen.Level)
    End Sub

    ''' <summary>
    ''' Holds the two values captured from the open security-level dialog.
    ''' </summary>
    Private Class FrmSetSecurityLevelSeen
        Public Name As String
        Public Level As Integer
    End Class

    <Fact>
    Public Sub AComponentRightIsGrantedAndRevokedWithTheDialogsButtons()
        Define.InitFunctionConfig(265)   ' as the login leaves it (with parts)
        Define.InitClientConfig(0)
        Dim dialog As Form = Nothing
        Dim outside As New List(Of String)
        Dim granted As Object = Nothing
        ' CreateScreen returns the screen for the named menu item. Using disposes both the screen
        ' and the main form.
        Using main As New TiConfig.FrmMain, screen As Form = main.CreateScreen("mnuSecurityAccess")
            ' The focused row is the part the component-right action works on.
            QueryParts(screen, "CAR039", "支架").Focused = True
            ' 部件访问权限：按钮须在窗口内；给 sa 授“查看、检出”，再取消授权，退出
            Answering("FrmComponentAccessRight", Sub(f)
                                                     ' The callback can run again while the dialog stays
                                                     ' open during the nested clicks, so only the first
                                                     ' visit does the work.
                                                     If dialog IsNot Nothing Then Return
                                                     dialog = f
                                                     ' Every button that falls outside the dialog is
                                                     ' recorded, and the list must end up empty.
                                                     For Each name As String In New String() {"cmdPerson", "cmdCancelRight", "cmdApply", "cmdCancel"}
                                                         If Not AdminTests.LiesInside(Member(Of Control)(f, name)) Then outside.Add(name)
                                                     Next
                                                     Member(Of TextBox)(f, "txtPerson").Text = "sa"
                                                     ' Checks the first person-tree node and the first
                                                     ' two rights in lvPart before applying.
                                                     Member(Of TreeView)(f, "TvPs").Nodes(0).Checked = True
                                                     Member(Of ListView)(f, "lvPart").Items(0).Checked = True
                                                     Member(Of ListView)(f, "lvPart").Items(1).Checked = True
                                                     AdminTests.Answering(Sub() Member(Of Button)(f, "cmdApply").PerformClick())
                                                     ' Read between Apply and the revoke, so it captures
                                                     ' the granted value before it is removed.
                                                     granted = AccessDatabase.ExecuteScalar("select access from manageableaccess where manageable='partmaster' and manageableobj='CAR039' and actor='psn' and actorobj='sa'")
                                                     AdminTests.Answering(Sub() Member(Of Button)(f, "cmdCancelRight").PerformClick())
                                                     ' Cancel closes the dialog and ends the modal loop,
                                                     ' so act can return.
                                                     Member(Of Button)(f, "cmdCancel").PerformClick()
                                                 End Sub,
                      Sub() Handler(screen, "ToolStripMenuItemComponentAccessRight_Click"))
        End Using
        Assert.Empty(outside)
        Assert.Equal(6, CInt(granted))
        ' After the revoke, no access row is left for the part.
        Assert.Equal(0L, AccessDatabase.ExecuteScalar("select count(*) from manageableaccess where manageableobj='CAR039'"))
    End Sub

    ' Object rights of the listed parts, asked for after another tree node was selected, go to the parts' class.
    <Fact>
    Public Sub ObjectRightsOfListedPartsKeepThePartClassAfterAnotherNodeIsSelected()
        Define.InitFunctionConfig(265)
        Define.InitClientConfig(0)
        Dim clsid As String = Nothing
        Using main As New TiConfig.FrmMain, screen As Form = main.CreateScreen("mnuSecurityAccess")
            ' This test relies on Selected, not Focused, to pick the listed part.
            QueryParts(screen, "OAR064", "轴").Selected = True
            Dim tree As TreeView = Member(Of TreeView)(screen, "TvClass")
            ' A different class node is selected after the query, so the dialog must keep the
            ' class of the listed parts.
            tree.SelectedNode = tree.Nodes(0).Nodes("pdmdocmaster").Nodes("drawing")
            Answering("FrmObjectAccessRight", Sub(f)
                                                  ' accessRightObjects is keyed by part id. Each entry
                                                  ' is itself a Collection holding the class under
                                                  ' "clsid".
                                                  clsid = CStr(CType(Member(Of Collection)(f, "accessRightObjects")("OAR064"), Collection)("clsid"))
                                                  f.DialogResult = DialogResult.Cancel
                                              End Sub,
                      Sub() Handler(screen, "ToolStripMenuItemObjectAccessRight_Click"))
        End Using
        Assert.Equal("partmaster", clsid)
    End Sub

    ' Stores part id, shows the object rights screen, queries the parts (all on one page) and gives the part's row.
    Private Shared Function QueryParts(screen As Form, id As String, name As String) As ListViewItem
        ' The pmaster and partrevision rows share the id, which also serves as the object id.
        AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{id}','{name}',0,0,0,'','{id}')")
        AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('{id}',1,'{id}','{name}',1,'通用零件','sa','2026-01-01 08:00:00')")
        screen.Show()
        Dim tree As TreeView = Member(Of TreeView)(screen, "TvClass")
        tree.SelectedNode = tree.Nodes(0).Nodes("partrevision")
        ' The query passes only if DocumentJobTests.Answer returns an empty collection for it.
        Assert.Empty(DocumentJobTests.Answer(Sub() Handler(screen, "ToolStripButtonQuery_Click")))
        Handler(screen, "Toolbar2_Whole_Click")   ' 全部显示，不分页
        ' FindItemWithText returns Nothing when the id is not listed, and the caller then fails on
        ' that row.
        Return Member(Of ListView)(screen, "LvObject").FindItemWithText(id)
    End Function

    ' A repowered administrator whose two delegations both hold direct check-in: download saved alone on a form class shows under download.
    <Fact>
    Public Sub AFormClassRightSavedByARepoweredUserShowsUnderItsOwnColumn()
        ' Three repower rows for formdoc: one keyed by user sa and two with an empty user.
        AccessDatabase.ExecuteNonQuery("insert into tipdmrepower (pdmuserid,pdmroleid,pdmclsid,pdmrights) values ('sa','sa','formdoc',0),('','sa','formdoc',2048),('','sa','formdoc',2304)")
        ' CreateDocType reports success with an empty string.
        Assert.Equal("", BRL.Config.ConfigCommFunc.CreateDocType("f066", "F066", 64, "", False))
        Try
            ' Doc types are reloaded so the new form type appears in lvDocForm.
            Define.InitDocType()
            Using screen As New UIL.UserRight.FrmSetRight With {.m_roleId = "sa", .m_roleName = "sa"}
                screen.Show()
                screen.lvDocForm.Items(0).Focused = True
                ' Only the right whose Tag is "256" stays checked.
                For Each right As ListViewItem In screen.lvDocFormRight.Items
                    right.Checked = CStr(right.Tag) = "256"
                Next
                ' The private save method takes no arguments. Its prompts are answered by
                ' AdminTests.Answering.
                AdminTests.Answering(Sub() screen.GetType.GetMethod("SaveDocFormPower", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, Nothing))
                ' Columns are named with the right's value followed by a comma, so "256," finds
                ' the download column.
                Dim download As Integer = screen.lvDocForm.Columns.Cast(Of ColumnHeader).First(Function(c) c.Name.StartsWith("256,")).Index
                Assert.Equal(Common.Resource.ResourceComm.GetResourceInfo("M_yes"), screen.lvDocForm.Items(0).SubItems(download).Text)
            End Using
        Finally
            ' Removes the repower rows and the type, then reloads the globals, even if an
            ' assertion failed.
            AccessDatabase.ExecuteNonQuery("delete from tipdmrepower where pdmclsid='formdoc'")
            BRL.Config.ConfigCommFunc.DeleteDocType("f066", "F066")
            Define.InitDocType()
        End Try
    End Sub

    <Fact>
    Public Sub ADocumentTypeMadeInClassDefinitionIsListedByTheClientsDocumentManager()
        ' The class definition screen opens on "doc" in Modify mode.
        Using screen As New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
            Handler(screen, "ToolStripButtonNewDoc_Click")
            Member(Of TextBox)(screen, "txtId").Text = "t079"
            Member(Of TextBox)(screen, "txtName").Text = "T079"
            ' 生成软件：绑定 AutoCAD
            Dim soft As ComboBox = Member(Of ComboBox)(screen, "CboCreateSoft")
            ' If the entry is missing, IndexOf gives -1, which leaves the combo with no selection.
            soft.SelectedIndex = soft.Items.IndexOf("AUTOCAD")
            Answering("", Nothing, Sub() Handler(screen, "cmdApply_Click"))
        End Using
        Try
            Assert.Equal("AUTOCAD", AccessDatabase.ExecuteScalar("select createsoft from pdmdoctype where oid='t079'"))
            ' The table info lists one row per column, so a count of 1 means the new type's table
            ' has the EvvovoObjectId column.
            Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from pragma_table_info('t079') where name='EvvovoObjectId'")))
            ' The role's rights on the new type, as the detailed-rights screen (FrmSetRight) grants them.
            AccessDatabase.ExecuteNonQuery("insert into funrolepower (funroleid,objtype,power) values ('sa','t079',8191)")
            ' Both globals are reloaded after the grant so the document manager sees the new type
            ' and the role's right.
            Define.InitDocType()
            Define.InitRightClass()
            Using manager As New UIL.Document.FrmDocManage
                manager.Show()
                ' The manager's tree node is keyed by the type id and shows its name.
                Assert.Equal("T079", manager.tvObj.Nodes("t079").Text)
            End Using
        Finally
            BRL.Config.ConfigCommFunc.DeleteDocType("t079", "T079")
        End Try
    End Sub

    ' A document type's name with an apostrophe is stored as typed, when made and when renamed.
    <Fact>
    Public Sub ADocumentTypeNameWithAnApostropheIsMadeAndRenamed()
        Try
            Assert.Equal("", BRL.Config.ConfigCommFunc.CreateDocType("t081", "O'Neil", 2, "", False))
            ' UpdateDocType takes the id, the new name, then the old name.
            Assert.Equal("", BRL.Config.ConfigCommFunc.UpdateDocType("t081", "O'Brien", "O'Neil"))
            Assert.Equal("O'Brien", AccessDatabase.ExecuteScalar("select name from pdmdoctype where oid='t081'"))
            ' The rename must reach both pdmdoctype and classes.
            Assert.Equal("O'Brien", AccessDatabase.ExecuteScalar("select name from classes where id='t081'"))
        Finally
            ' The delete uses the name after the rename.
            BRL.Config.ConfigCommFunc.DeleteDocType("t081", "O'Brien")
        End Try
    End Sub

    ' The view page of class definition saves an edited remark through UpdateViewInfo with the view's name as shown.
    <Fact>
    Public Sub AViewsEditedRemarkIsSaved()
        ' Seeds a view with remark "old" for the update to replace.
        AccessDatabase.ExecuteNonQuery("insert into tipdmviewtype (viewtypename,viewtypevalue,viewtypedefault,viewtyperemark) values ('vw79',1024,'n','old')")
        Try
            BRL.Viewtype.ViewtypeCommFunc.UpdateViewInfo("vw79", "new")
            Assert.Equal("new", AccessDatabase.ExecuteScalar("select viewtyperemark from tipdmviewtype where viewtypename='vw79'"))
        Finally
            ' Removes the seeded view whether or not the assertion held.
            AccessDatabase.ExecuteNonQuery("delete from tipdmviewtype where viewtypename='vw79'")
        End Try
    End Sub

    <Fact>
    Public Sub AConditionsFirstRowDecidesWhetherTheOrderMeetsIt()
        ' Gives spec COLOR079 the code R for status s079 and inner code i079.
        AccessDatabase.ExecuteNonQuery("insert into usercfgcode (statusid,specificationid,specificationcode,innercode) values ('s079','COLOR079','R','i079')")
        Dim order As New BRL.Configuration.ConfigurationUserCode
        ' The order spec loads the codes for this status and inner code.
        order.Init("s079", "i079")
        Dim rule As New BRL.Configuration.ConfigurationChildCondition With {.OrderSpec = order}
        ' The same rule object is re-initialised for each condition text, which is written as
        ' "spec = value".
        rule.Init("COLOR079 = B")
        Assert.False(rule.Succeed())
        rule.Init("COLOR079 = R")
        Assert.True(rule.Succeed())
    End Sub

    <Fact>
    Public Sub AnAttributesNewLengthIsSaved()
        ' Creates the attribute with length 20. The success result is an empty string.
        Assert.Equal("", BRL.Config.ConfigCommFunc.CreateAttr("doc", "document", "len079", "长", 1, "varchar", 20, "", 1, 13, 0))
        Try
            ' Jet's "alter table ... alter column" runs on the stand-in; the length lives in classprops.
            Assert.Equal("", BRL.Config.ConfigCommFunc.UpdateAttr("doc", "document", "len079", "长", 1, "varchar", 40, "", 1, 13, 0))
            Assert.Equal(40, CInt(AccessDatabase.ExecuteScalar("select length from classprops where class='document' and prop='len079'")))
        Finally
            ' Removes the attribute even if the length check failed.
            BRL.Config.ConfigCommFunc.DeleteAttr("doc", "document", "len079")
        End Try
    End Sub

    ' Taking back a role's plain edit right on a part property, as FrmSetRight does, deletes its row.
    <Fact>
    Public Sub ARolesPartPropertyEditRightIsTakenBack()
        ' Seeds one right row for role sa on property p45 with isalledit 2.
        AccessDatabase.ExecuteNonQuery("insert into partproright (roleid,partproid,partproname,isalledit,pdmobjpropid,pdmobjpropvalue,pdmobjpropoperate,pdmtype) values ('sa','p45','P45',2,'','','','part')")
        Try
            ' The arguments mirror the seeded row, including the 2 in isalledit, and the call
            ' returns True on success.
            Assert.True(New DEL.RightClass.RightGet().DeletePropEdit("part", "sa", "p45", "", "", "", 2))
            Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from partproright where partproid='p45'")))
        Finally
            ' Removes any row left behind if the delete did not happen.
            AccessDatabase.ExecuteNonQuery("delete from partproright where partproid='p45'")
        End Try
    End Sub
End Class
