Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Part

''' <summary>
''' 产品结构视图的“结构检查”（054 FrmPSM）：检查报告写进工作目录；消息框关掉，不打开报告。
''' </summary>
<Collection("PDM.mdb")>
Public Class StructureCheckTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
        Define.InitFunctionConfig(265)
        Define.InitClientConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
    End Sub

    <Fact>
    Public Sub TheStructureCheckWritesItsReportIntoTheWorkFolder()
        Dim root As String = PartJobTests.NewStructure()
        ' 登录给的工作目录，不带末尾的分隔符
        Define.g_PdmSystem.WorkFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmwork" & Guid.NewGuid().ToString("N"))).FullName
        Using frm As FrmPSM = PartJobTests.OpenPsm(root)
            Dim tv As TreeView = PartJobTests.Find(Of TreeView)(frm, "tvPS")
            tv.SelectedNode = tv.Nodes(0)
            ViewConfigReportTests.Answering(New Dictionary(Of String, Action(Of Form)), Sub() PartJobTests.Find(Of ToolStrip)(frm, "Toolbar1").Items("Toolbar1cfgcheck").PerformClick())
        End Using
        Dim report As String = IO.File.ReadAllText(IO.Directory.GetFiles(Define.g_PdmSystem.WorkFolder, "*.txt").Single())
        ' 子件由 sa 检出
        Assert.Contains($"零件 [ {root}A ]   按  [ sa ]  已检出", report)
    End Sub

End Class
