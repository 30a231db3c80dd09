Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' 结构编辑器的快速报表（054 → 085）、组织选择（059）、甘特图表头（010），在种子 PDM.mdb 上；消息框答“否”。
''' </summary>
<Collection("PDM.mdb")>
Public Class QuickReportOrgTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitFunctionConfig(265)
        Define.InitClientConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    Private Shared Function Member(ByVal obj As Object, ByVal name As String) As Object
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = obj.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(obj, Nothing)
        Return obj.GetType.GetField(name, flags).GetValue(obj)
    End Function

    Private Shared Sub Click(ByVal item As Object)
        item.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs act; each message box is answered “No” where it has that button, else with its first button.</summary>
    Private Shared Sub AnsweringNo(ByVal act As Action)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           Dim buttons = f.Controls.OfType(Of Button)()
                                           If buttons.Any(Function(b) b.DialogResult = DialogResult.No) Then
                                               buttons.First(Function(b) b.DialogResult = DialogResult.No).PerformClick()
                                           Else
                                               buttons.First().PerformClick()
                                           End If
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub QuickReportMenuOffersTheQuickReportsAndItsWizardListsEveryPart()
        For Each p As String In {"QA", "QB"}
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{p}','N{p}',0,0,4,'','{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('{p}',1,'{p}','N{p}',1,'通用零件','sa','2026-01-01 08:00:00')")
        Next
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('QA',1,'QB',0,3,1,1)")
        Assert.True(Evvovo.FenmeNo.UIL.Part.UilPartCommFunc.ViewPS(0, "QA", 1, True, Nothing, False))
        Using psm As Form = Application.OpenForms.OfType(Of Evvovo.FenmeNo.UIL.Part.FrmPSM)().Last()
            ' 菜单只列“快速报表”的报表：种子的零件明细表，不列图纸目录
            Dim menu As ToolStripMenuItem = CType(Member(psm, "mnuPartReport"), ToolStripMenuItem)
            Dim items = menu.DropDownItems.Cast(Of ToolStripItem)().ToList()
            Assert.Contains(items, Function(i) i.Text = "零件明细表")
            Assert.DoesNotContain(items, Function(i) i.Text = "图纸目录")
            AnsweringNo(Sub() Click(items.First(Function(i) i.Text = "零件明细表")))
        End Using
        Using wizard As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmReportOutPut")
            CType(Member(wizard, "CmbReportID"), ComboBox).SelectedItem = "零件明细表"
            AnsweringNo(Sub()
                            Click(Member(wizard, "CmdNext"))
                            Click(Member(wizard, "CmdNext"))
                        End Sub)
            Dim rows = CType(Member(wizard, "LvData"), ListView).Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToList()
            Assert.Equal({"QA", "QB"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub OrganisationPickerShowsTheOrganisationTab()
        Using frm As New Evvovo.FenmeNo.UIL.Common.FrmSelRole With {.IsSelOrg = True}
            frm.Show()
            Dim tab As TabControl = CType(Member(frm, "Tab"), TabControl)
            Assert.Same(Member(frm, "TabPage2"), tab.SelectedTab)
            Assert.True(tab.SelectedTab.Visible)
            Assert.NotEmpty(CType(Member(frm, "TvOrg"), TreeView).Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub GanttHeaderShowsTheWeekStartDates()
        AccessDatabase.ExecuteNonQuery("insert into Projects (id,name,manager,creator,createtime,prestarttime,preendtime,state,status,securitylevel,proorg) values ('GP1','PJ','sa','sa','2026-01-05','2026-01-05','2026-01-20','就绪',0,4,'admin')")
        AccessDatabase.ExecuteNonQuery("insert into Tasks (id,project,name,actor,creator,createtime,pristarttime,priendtime,state,status,securitylevel,completepercent) values ('GT1','GP1','TK','sa','sa','2026-01-05','2026-01-06','2026-01-16','就绪',0,4,0)")
        AccessDatabase.ExecuteNonQuery("insert into TaskBreakdown (task,taskchild) values ('GP1','GT1')")
        Using gantt As New Evvovo.FenmeNo.UIL.Project.FrmViewGunter With {.ProjectId = "GP1"}
            gantt.Show()
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = CType(Member(Member(gantt, "GtProject"), "GridGunter"), AxMSFlexGridLib.AxMSFlexGrid)
            Assert.Equal({"2026-01-05", "2026-01-12"}, {grid.get_TextMatrix(0, 1), grid.get_TextMatrix(0, 8)})
        End Using
    End Sub

End Class
