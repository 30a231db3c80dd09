Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.DataImportExport

<Collection("PDM.mdb")>
Public Class DeclarationTests

    <Fact>
    Public Sub SetOrderSortsRowsByTheColumnText()
        Using lv As New CustomListView
            lv.CreateControl()
            For Each pair As String() In {New String() {"a", "zeta"}, New String() {"b", "alpha"}, New String() {"c", "Mid"}}
                lv.Items.Add(New ListViewItem(pair))
            Next
            lv.SetOrder(SortOrder.Ascending, 1)
            Assert.Equal({"b", "c", "a"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ConversionSQLTurnsWildcardsIntoLikeWildcards()
        Assert.Equal("a%b_", CommFunc.ConversionSQL("a*b?"))
    End Sub

    <Fact>
    Public Sub ReplaceAppTurnsCadCodesIntoSigns()
        Assert.Equal("φ10±0.1°", CommFunc.ReplaceApp(" %%c10%%P0.1%%d" & vbCrLf))
    End Sub

    <Fact>
    Public Sub FilterStrTrimsBeforeDroppingLineBreaks()
        Assert.Equal("a ", CommFunc.FilterStr(" a " & vbCrLf))
    End Sub

    <Fact>
    Public Sub YesToOpenTheLocalImportLogLeavesTheImportWindowOpen()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(265)
        Evvovo.FenmeNo.Program.StartUp()
        Dim work As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "sh" & Guid.NewGuid().ToString("N"))).FullName
        Define.g_PdmSystem.WorkFolder = work & "/"
        Define.g_PdmSystem.TempFolder = work
        IO.File.WriteAllText(work & "/x.dxf", "x")
        Using frm As New FrmImport With {.ImportFile = {work & "/x.dxf"}, .ImportType = 0, .ClsId = "drawing", .ClsName = "图纸", .ClsType = "doc", .FolderId = 1, .IDCreateMode = "2", .IsCreateDoc = True}
            frm.Show()
            frm.cmdImport.PerformClick()
            ' 导出提醒: the log is written, then Yes opens it through ShellExecute (shell32)
            Assert.Equal(1, AdminTests.Answering(Sub() frm.cmdExport.PerformClick()))
            Assert.True(frm.Visible)
        End Using
    End Sub

End Class
