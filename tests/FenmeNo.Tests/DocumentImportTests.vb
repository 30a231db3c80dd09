' Opens document forms from UIL.Document and the part-structure form from UIL.DataImportExport on
' the shared seeded PDM.mdb, and checks what they show. Tests build forms in code and drive them
' by finding controls by name and pressing ToolStrip items. A WinForms Timer answers modal message
' boxes by pressing their first button. NewDrawing inserts a drawing master and its version 1,
' both at status 8, under a fresh oid for tests that need a document to exist.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Document

''' <summary>
''' UIL.Document 的文档管理、收藏夹、关联系统和批阅窗体，UIL.DataImportExport 的零件结构检查，在种子 PDM.mdb 上；确认框由定时器回答“是”。
''' </summary>
<Collection("PDM.mdb")>
Public Class DocumentImportTests

    ''' <summary>
    ''' The constructor runs before each test: sa as current user, function config 0, then the
    ''' application's StartUp.
    ''' </summary>
    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    Private Shared Function NewDrawing() As String
        Dim oid As String = "D" & Guid.NewGuid().ToString("N").Substring(0, 10)
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('{oid}','支架图','图纸',1,8,'',0,'a.dwg','sa')")
        AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('{oid}',1,'支架图','2024-01-01','sa','a.dwg',0,'8','{oid}')")
        Return oid
    End Function

    Private Shared Sub Click(ByVal frm As Form, ByVal strip As String, ByVal button As String)
        ' Find searches nested controls and takes the first match, then the item is looked up by
        ' name inside that ToolStrip. A wrong strip or item name throws instead of silently doing
        ' nothing.
        CType(frm.Controls.Find(strip, True)(0), ToolStrip).Items(button).PerformClick()
    End Sub

    <Fact>
    Public Sub DocumentManagerShowsTheDocumentTypeTree()
        Using frm As New FrmDocManage
            frm.Show()
            Dim tv As TreeView = CType(frm.Controls.Find("tvObj", True)(0), TreeView)
            ' Tree nodes are keyed by table name, drawing and document, and show the type names.
            Assert.Equal("图纸", tv.Nodes("drawing").Text)
            Assert.Equal("文档", tv.Nodes("document").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AFavouriteIsListedAndRemovedAfterTheConfirmation()
        Dim oid As String = NewDrawing()
        ' 加入收藏的提示与删除的确认框：按第一个按钮（确定/是）
        Dim timer As New Timer With {.Interval = 200}
        ' A Forms Timer ticks on the UI thread, so it still fires while a modal box runs its own
        ' message loop. Each tick presses the first button of the first form whose type is named
        ' MessageBoxForm.
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           f.Controls.OfType(Of Button)().First().PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' AddToMyfolder shows a prompt that the timer answers. It must return True.
        Assert.True(DocCommFunc.AddToMyfolder(oid, "1", "图纸"))
        Using frm As New FrmDocFavorite
            frm.Show()
            ' Single fails if the oid is listed zero times or more than once. Sub-item 3 holds the
            ' document name.
            Dim item As ListViewItem = frm.LvFavorite.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = oid)
            Assert.Equal("支架图", item.SubItems(3).Text)
            ' The delete button acts on the focused item, so focus is set before the click.
            frm.LvFavorite.FocusedItem = item
            Click(frm, "ToolStrip1", "ToolStripButtonDelete")
            Assert.DoesNotContain(frm.LvFavorite.Items.Cast(Of ListViewItem), Function(i) i.Text = oid)
        End Using
        ' The timer is disposed only after the delete, so its confirmation is answered. The count
        ' then shows the row left pdmprivatefolder, not just the list.
        timer.Dispose()
        Assert.Equal(0L, CLng(AccessDatabase.ExecuteScalar($"select count(*) from pdmprivatefolder where oid='{oid}'")))
    End Sub

    <Fact>
    Public Sub MarkupAndRelatedSystemFormsOpenForADrawing()
        Dim oid As String = NewDrawing()
        Dim sysDoc As String = NewDrawing()
        ' sysDoc is the source and oid the target, so the related-system view for oid must list
        ' sysDoc.
        AccessDatabase.ExecuteNonQuery($"insert into pdmrelationship (source,souver,soutypename,target,tarver,tartypename) values ('{sysDoc}',1,'图纸','{oid}',1,'图纸')")
        ' 登录后有工作流（265）：关联包也查发放记录 putoutinfo
        Define.InitFunctionConfig(265)
        UilDocCommFunc.ViewObjSysDoc(oid, 1, "drawing", "图纸")
        ' ViewObjSysDoc shows its form without returning it, so the test finds it among the open
        ' forms. Single requires exactly one.
        Using sys As FrmDocRelatedSystem = Application.OpenForms.OfType(Of FrmDocRelatedSystem).Single()
            Dim lv As ListView = CType(sys.Controls.Find("lvSystem", True)(0), ListView)
            Assert.Equal(sysDoc, lv.Items.Cast(Of ListViewItem).Single().Text)
        End Using
        Using markup As Form = UilDocCommFunc.MarkDoc("drawing", oid, "1", "", "")
            Assert.IsType(Of FrmDocMarkup)(markup)
            ' The postil button must be disabled, and the caption is the oid and version joined by
            ' a comma.
            Assert.False(CType(markup.Controls.Find("ToolStrip1", True)(0), ToolStrip).Items("ToolStripButtonPostil").Enabled)
            Assert.Equal(oid & ",1", markup.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CapturedPartsAreCheckedAsAStructure()
        Dim grid As New DataGridView
        grid.Columns.Add("EvvovoObjectId", "")
        grid.Columns.Add("superid", "")
        grid.Columns.Add("name", "")
        ' The columns hold id, parent id and name. C's parent X is not among the rows.
        grid.Rows.Add("A", "", "部件")
        grid.Rows.Add("B", "A", "零件")
        grid.Rows.Add("C", "X", "外购件")
        Using frm As New Evvovo.FenmeNo.UIL.DataImportExport.FrmPartStructure With {.PartRows = grid.Rows}
            frm.Show()
            Dim tv As TreeView = CType(frm.Controls.Find("TvPart", True)(0), TreeView)
            ' A has no parent and C's parent is unknown, so both become top-level nodes, while B
            ' sits under A. Node text joins id and name with a comma.
            Assert.Equal({"A,部件", "C,外购件"}, tv.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.Equal("B,零件", tv.Nodes(0).Nodes(0).Text)
        End Using
    End Sub
End Class
