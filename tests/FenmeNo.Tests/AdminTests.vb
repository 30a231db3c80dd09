' Tests the TiConfig administration tool as users reach it: logging in, opening screens from the
' main window, reading the system log, and saving from the edit dialogs. Most dialogs are never
' shown. The tests call their private OnLoad and cmdOK_Click methods through reflection, fill
' private controls through Field, and read the resulting DialogResult. Message boxes raised along
' the way are closed by the timer in Answering. All tests share the PDM.mdb xUnit collection, so
' they run one after another against the same database and the same global Define state. Some
' tests restore what they change and others leave their rows behind.
Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.PDMLogin

''' <summary>
''' The administration tool TiConfig as its program joins it: admin-only login, the main window's entries,
''' the system log and the edit dialogs of UIL.Config (class attribute, part class, part-drawing relation rule).
''' </summary>
<Collection("PDM.mdb")>
Public Class AdminTests

    ''' <summary>
    ''' Runs an action while a timer answers every MsgBox (Yes where offered), and counts them.
    ''' </summary>
    Friend Shared Function Answering(ByVal action As Action) As Integer
        ' The count grows by one for each box closed, so the caller can assert how many messages
        ' the action raised.
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        ' A Forms Timer ticks only while a message loop runs, so the handler fires inside the
        ' modal loop of an open box. It closes at most one box per tick, and Exit For stops the
        ' enumeration of OpenForms once Close changes it.
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           count += 1
                                           f.DialogResult = DialogResult.Yes
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Stopping the timer in Finally keeps it from closing later tests' boxes when the
            ' action throws.
            timer.Stop()
            timer.Dispose()
        End Try
        Return count
    End Function

''' <summary>Whether a button lies wholly inside its container, and inside each container up to its window.</summary>
    Friend Shared Function LiesInside(ByVal button As Control) As Boolean
        ' The button's client rectangle is mapped to screen coordinates and then into each
        ' ancestor's client coordinates. The walk ends at the window, whose Parent is Nothing. For
        ' example, a button at x=90 with width 20 inside a panel whose client width is 100 covers
        ' 90 to 110 and returns False.
        Dim p As Control = button.Parent
        While p IsNot Nothing
            If Not p.ClientRectangle.Contains(p.RectangleToClient(button.RectangleToScreen(button.ClientRectangle))) Then Return False
            p = p.Parent
        End While
        Return True
    End Function

    ''' <summary>
    ''' boxes returns the number of message boxes answered during the login attempt. The password is
    ''' always empty.
    ''' </summary>
    Private Shared Function TiConfigLogin(ByVal user As String, ByRef boxes As Integer) As FrmLogin
        Dim form As New FrmLogin
        form.LoginType = PDMGlobal.LoginType.TiConfig
        form.userId = user
        form.userPassword = ""
        ' ValidateLogin rewrites the running program's .config (here the tests'): put it back afterwards.
        Dim config As String = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Dim saved As Byte() = IO.File.ReadAllBytes(config)
        Try
            ' CmdOkClick runs under Answering, so a refusal message is closed with Yes instead of
            ' blocking the test.
            boxes = Answering(AddressOf form.CmdOkClick)
        Finally
            ' The config file is restored even when the login throws, so later tests read the
            ' original settings.
            IO.File.WriteAllBytes(config, saved)
        End Try
        Return form
    End Function

    ''' <summary>
    ''' Presses a dialog's OK button the way a click does, without showing the dialog.
    ''' </summary>
    Private Shared Sub PressOK(ByVal form As Form)
        ' GetMethod returns Nothing when the handler is missing, so a renamed handler fails here
        ' with a NullReferenceException. The sender is passed as Nothing.
        form.GetType.GetMethod("cmdOK_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function Field(Of T)(ByVal form As Form, ByVal name As String) As T
        ' The cast throws if the private field is not of type T.
        Return CType(form.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function

    <Fact>
    Public Sub OnlyAnAdministratorLogsIntoTiConfig()
        ' adm9 has status 0 and an empty password, so the login can reach the administrator check.
        AccessDatabase.ExecuteNonQuery("insert into persons (id,name,password,status) values ('adm9','adm9','',0)")
        Dim boxes As Integer
        Dim refused As FrmLogin = TiConfigLogin("adm9", boxes)
        ' Exactly one box is expected: the refusal message.
        Assert.Equal(1, boxes)
        Assert.NotEqual(DialogResult.Yes, refused.DialogResult)
        refused.Dispose()
        Dim admitted As FrmLogin = TiConfigLogin("sa", boxes)
        Assert.Equal(DialogResult.Yes, admitted.DialogResult)
        ' A successful login also sets the global current user.
        Assert.Equal("sa", Define.g_PdmSystem.CurUser)
        admitted.Dispose()
    End Sub

    <Fact>
    Public Sub TheMainWindowOffersEachAdministrationScreen()
        Define.g_PdmSystem.CurUser = "sa"
        ' StartUp runs before FrmMain is built so that the main window can be constructed.
        TiConfig.Program.StartUp()
        Using main As New TiConfig.FrmMain
            Dim security As ToolStripMenuItem = CType(main.MainMenuStrip.Items("mnuSecurity"), ToolStripMenuItem)
            Dim config As ToolStripMenuItem = CType(main.MainMenuStrip.Items("mnuConfig"), ToolStripMenuItem)
            Assert.True(security.DropDownItems.ContainsKey("mnuSecurityLog"))
            Assert.True(config.DropDownItems.ContainsKey("mnuClassDefine"))
            Assert.IsType(Of UIL.SystemLog.FrmSystemLog)(main.CreateScreen("mnuSecurityLog"))
            Assert.IsType(Of UIL.Config.FrmClassDefine)(main.CreateScreen("mnuClassDefine"))
            ' The id "tsk" is passed through as the class type of the project configuration
            ' screen.
            Assert.Equal("tsk", CType(main.CreateScreen("tsk"), UIL.Config.FrmProjectConfig).classType)
            For Each id As String In New String() {"mnuSecuritySet", "mnuPartConfig", "mnuFolderConfig", "mnuPartDocRelation", "mnuPolicySet", "mnuToolsSet", "cfgDefine", "cfgCollection"}
                ' These ids are checked only for a non-null screen, not for its type.
                Assert.NotNull(main.CreateScreen(id))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SaveToLogWritesTheRowsTheSystemLogShows()
        ' Emptying syslog first makes the count of exactly one row below hold.
        AccessDatabase.ExecuteNonQuery("delete from syslog")
        BrlCommFunc.SaveToLog("o048", "n048", "文档", "sa", "删除文档", True, "")
        ' FrmSystemLog reads the log through the syslog class, as its Load does.
        Dim view As New DEL.ClassProp.ColProperties
        view.ClsId = "syslog"
        view.ClassprosInitialize()
        Dim rows As Collection = view.GetObjColWhere("")
        Assert.Equal(1, rows.Count)
        Dim row As DEL.ClassProp.ColProperties = CType(rows(1), DEL.ClassProp.ColProperties)
        Assert.Equal("sa", row("who").Value.ToString)
        Assert.Equal("删除文档", row("opname").Value.ToString)
        Assert.Equal("o048", row("opobjid").Value.ToString)
        ' The screen pages by the rows the list shows; two full pages make two pages, the last one full.
        Using log As Form = New UIL.SystemLog.FrmSystemLog
            log.Show()
            Dim lv As ListView = CType(log.Controls.Find("LvLog", True)(0), ListView)
            ' The loop starts at 2 because one row already exists. With 10 display lines it adds
            ' 19 rows for 20 in total, which is two full pages.
            For i As Integer = 2 To 2 * UIL.Common.UilCommFunc.GetDisplayLineNum(lv)
                BrlCommFunc.SaveToLog("o048", "n048", "文档", "sa", "删除文档", True, "")
            Next
            Dim pager As ToolStrip = CType(log.Controls.Find("ToolStrip2", True)(0), ToolStrip)
            Assert.Empty(DocumentJobTests.Answer(Sub()
                                                     CType(log.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("TsbQuery").PerformClick()
                                                     ' TsbQuery loads the rows before ToolStrip_End jumps
                                                     ' to the last page.
                                                     pager.Items("ToolStrip_End").PerformClick()
                                                 End Sub))
            Assert.NotEmpty(lv.Items)
            ' The label ends with "2页", the page count.
            Assert.EndsWith("2页", pager.Items("labelCount").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheAttributeDialogAddsAColumnAndAClasspropsRow()
        Using dialog As New UIL.Config.FrmClassAttributeEdit
            dialog.Operate = PDMGlobal.OpType.isAdd
            dialog.ClassId = "document"
            dialog.ClassType = "doc"
            dialog.DisplayIndex = 12
            ' CreateControl creates the control handles before OnLoad is invoked directly, since
            ' the dialog is never shown.
            dialog.CreateControl()
            dialog.GetType.GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {EventArgs.Empty})
            Field(Of TextBox)(dialog, "txtId").Text = "weight079"
            Field(Of TextBox)(dialog, "txtName").Text = "重量"
            PressOK(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        ' The row must carry the DisplayIndex set above, 12.
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='document' and prop='weight079' and dispindex=12")))
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from pragma_table_info('document') where name='weight079'")))
        ' Deleting the attribute cleans up, and the test expects Nothing back from the call.
        Assert.Null(BRL.Config.ConfigCommFunc.DeleteAttr("doc", "document", "weight079"))
    End Sub

    <Fact>
    Public Sub ThePartClassDialogCreatesAPartClass()
        ' Part types are loaded before the dialog opens and reloaded after saving, so the new one
        ' appears in ColPartType.
        Define.InitPartType()
        Using dialog As New UIL.Config.FrmPartTypeEdit
            dialog.Operate = PDMGlobal.OpType.isAdd
            dialog.PartTypeName = ""
            dialog.GetType.GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {EventArgs.Empty})
            Field(Of TextBox)(dialog, "txtName").Text = "pt079"
            PressOK(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        Define.InitPartType()
        Dim names As New List(Of String)
        Dim col(,) As String = Define.g_PartTypeProcess.ColPartType
        ' Entries run along the second dimension, and row 1 holds each name.
        For i As Integer = 0 To UBound(col, 2)
            names.Add(col(1, i))
        Next
        Assert.Contains("pt079", names)
    End Sub

    <Fact>
    Public Sub TheRelationDialogAddsARule()
        Define.InitDictionary()
        Using dialog As New UIL.Config.FrmPartDocRelationEdit
            dialog.Operate = PDMGlobal.OpType.add
            dialog.PartProp = ""
            dialog.DocProp = ""
            dialog.GetType.GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, New Object() {EventArgs.Empty})
            ' 零件名称与图档名称后 3 位相同即相关
            Dim partProp As ComboBox = Field(Of ComboBox)(dialog, "cboPartProp")
            Dim docProp As ComboBox = Field(Of ComboBox)(dialog, "cboDocProp")
            partProp.SelectedIndex = partProp.FindStringExact("零件名称(name)")
            docProp.SelectedIndex = docProp.FindStringExact("名称(name)")
            Field(Of ComboBox)(dialog, "cboRelation").SelectedIndex = 2
            Field(Of TextBox)(dialog, "txtDigit").Text = "3"
            PressOK(dialog)
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        ' 系统选项 Userinput=1：只关联当前用户检出的图档
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('RUL1','框架XYZ','图纸',1,1,'{Define.g_PdmSystem.CurUser}',0,'a.dwg','sa')")
        ' Under the rule just saved, the part name 支座XYZ and this drawing's name 框架XYZ share their
        ' last 3 characters, "XYZ", so the drawing should be found as related.
        AccessDatabase.ExecuteNonQuery("insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('RUL1',1,'框架XYZ','2024-01-01','sa','a.dwg',0,'8','RUL1')")
        Define.InitDocType()
        ' Document types and the dictionary are reloaded so the lookup sees the new rows and the
        ' new rule.
        Define.InitDictionary()
        Dim related() As PDMGlobal.ObjAssociated = Nothing
        Try
            Assert.True(BrlCommFunc.GetAssociatedObj(New Collection From {"name"}, New Collection From {"支座XYZ"}, "partrevision", related))
            ' The result array is read from index 1.
            Assert.Equal("RUL1", related(1).objAssociatedId)
        Finally
            ' The rule is removed and the dictionary reloaded even if the lookup fails, so other
            ' tests do not match on it.
            Define.g_Dictionary.DeletePdmDictionaryRule("name", "name")
            Define.InitDictionary()
        End Try
    End Sub

    ' Picking a form without properties after one with some leaves neither property list holding the first form's items.
    <Fact>
    Public Sub TheFormPropertyListsEmptyForAFormWithoutProperties()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitRightClass()
        Using screen As New UIL.UserRight.FrmSetRight With {.m_roleId = "sa", .m_roleName = "sa"}
            ' FillDocFormPropRightlv is private, so it is reached through reflection with the
            ' class id as its only argument.
            Dim fill As MethodInfo = screen.GetType.GetMethod("FillDocFormPropRightlv", BindingFlags.NonPublic Or BindingFlags.Instance)
            fill.Invoke(screen, New Object() {"document"})
            ' The first call must fill the list, or the emptiness check afterwards would prove
            ' nothing.
            Assert.NotEmpty(screen.lvFormAttr.Items)
            fill.Invoke(screen, New Object() {"noform019"})
            Assert.Empty(screen.lvFormAttr.Items)
            Assert.Empty(screen.lvFormFlow.Items)
        End Using
    End Sub

    ' OK with an empty day count: the settings are not saved, so the window stays open for the user to correct it.
    <Fact>
    Public Sub EnvironmentSettingsStayOpenWhenOKFindsAnEmptyDayCount()
        Define.g_PdmSystem.CurUser = "sa"
        ' The system must initialise before the settings form loads.
        Assert.True(BRL.Integration.IntegrationCommFunc.PDMSystemInit())
        Using form As New UIL.SystemLog.FrmEnvironmentSet
            ' Show runs the form's Load and makes Visible meaningful. Controls.Find searches
            ' nested containers.
            form.Show()
            form.Controls.Find("TxtDate", True)(0).Text = ""
            CType(form.Controls.Find("CmdOk", True)(0), Button).PerformClick()
            ' The form is neither disposed nor hidden, which shows that OK did not close it.
            Assert.False(form.IsDisposed)
            Assert.True(form.Visible)
        End Using
    End Sub
End Class
