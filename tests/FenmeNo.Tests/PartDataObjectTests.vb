' Creates and edits parts, and creates a drawing, through FrmCreateData opened by
' UilDataObjectCommFunc for folder 2, on the shared PDM.mdb as sa. Property boxes are found by the
' Tag naming their property on the DataObjectControl panel, filled, and confirmed through ClickOk.
' ClickOk counts and closes the message boxes that validation raises. Each test then reads
' pmaster, partrevision, pdmfolder or the drawing table to check what was saved.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.DataObject

''' <summary>
''' UIL.DataObject 的数据对象窗口 FrmCreateData（经 UilDataObjectCommFunc 打开），在种子 PDM.mdb 上新建和修改零件。
''' </summary>
<Collection("PDM.mdb")>
Public Class PartDataObjectTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.g_PdmSystem.AppServer = "127.0.0.1"
    End Sub

    ''' <summary>
    ''' Returns the first TextBox on the panel whose Tag equals the property name, or Nothing when
    ''' there is none; PartJobTests uses it too.
    ''' </summary>
    Friend Shared Function Box(ByVal frm As Form, ByVal prop As String) As TextBox
        Dim ctl As DataObjectControl = CType(frm.Controls.Find("DataObjectControl1", True)(0), DataObjectControl)
        For Each c As Control In ctl.picPanel.Controls
            If prop.Equals(TryCast(c.Tag, String)) Then Return CType(c, TextBox)
        Next
        Return Nothing
    End Function

    ''' <summary>确定；消息框由定时器关闭并记下，测试不会挂起</summary>
    Private Shared Sub ClickOk(ByVal frm As Form, Optional ByVal expectedBoxes As Integer = 0)
        ' The click runs synchronously, and each message box it raises runs its own modal loop in
        ' which the timer ticks, counts the box and closes it. When PerformClick returns, boxes
        ' holds how many appeared.
        Dim boxes As Integer = 0
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           boxes += 1
                                           f.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        CType(frm.Controls.Find("cmdOK", True)(0), Button).PerformClick()
        ' The timer is disposed right after the click, so it cannot close a box from a later step.
        timer.Dispose()
        Assert.Equal(expectedBoxes, boxes)
    End Sub

    <Fact>
    Public Sub NewPartFromTheFolderMenuIsSavedFiledAndReported()
        Dim frm As FrmCreateData = CType(UilDataObjectCommFunc.CreateDataObject("通用零件", 2, Nothing, True), FrmCreateData)
        Dim got As Collection = Nothing
        ' RelateDoc hands over a collection whose first item is a string array starting with the
        ' new part's id.
        AddHandler frm.RelateDoc, Sub(c) got = c
        ' 状态框显示“检出”，值仍是 2
        Assert.Equal("检出", Box(frm, "status").Text)
        Assert.Equal(2, CInt(frm.curObj("status").Value))
        ' 代号为空(类定义中不允许为空)：提示，不保存
        ClickOk(frm, 1)
        ' Nothing was written: the count comes back as a Long, hence 0L.
        Assert.Equal(0L, AccessDatabase.ExecuteScalar($"select count(*) from pmaster where id='{frm.curObj("id").Value}'"))
        Box(frm, "EvvovoObjectId").Text = "DO-1"
        ' 名称为空(类定义中同样不允许为空)：提示，不保存
        ClickOk(frm, 1)
        Assert.Equal(0L, AccessDatabase.ExecuteScalar($"select count(*) from partrevision where id='{frm.curObj("id").Value}'"))
        Box(frm, "name").Text = "支架"
        ClickOk(frm)
        ' A successful save closes and disposes the form.
        Assert.True(frm.IsDisposed)
        Dim id As String = CType(got(1), String())(0)
        ' 供应商取类定义的缺省值 0(目录列表按它给零件图标)
        Assert.Equal("DO-1|支架|通用零件|2|0", AccessDatabase.ExecuteScalar($"select EvvovoObjectId||'|'||name||'|'||type||'|'||status||'|'||supplier from partrevision where id='{id}' and version=1"))
        Assert.Equal("支架|sa", AccessDatabase.ExecuteScalar($"select name||'|'||holder from pmaster where id='{id}'"))
        ' The new part is filed in folder 2 as a PartMaster item.
        Assert.Equal(1L, CLng(AccessDatabase.ExecuteScalar($"select count(*) from pdmfolder where goodsoid='{id}' and containerid=2 and goodsclsid='PartMaster'")))
    End Sub

    <Fact>
    Public Sub NewDocumentFromTheFolderMenuStoresItsFileForDownload()
        Define.InitDocType()
        ' A unique folder per run becomes the program's temp folder; the source file goes into its
        ' src subfolder and the download into down.
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmtmp" & Guid.NewGuid().ToString("N"))).FullName
        Dim src As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(Define.g_PdmSystem.TempFolder, "src")).FullName, "图.dwg")
        IO.File.WriteAllText(src, "图纸")
        Dim frm As FrmCreateData = CType(UilDataObjectCommFunc.CreateDataObject("drawing", 2, Nothing, False), FrmCreateData)
        Box(frm, "EvvovoObjectId").Text = "DO-D1"
        Box(frm, "filename").Text = src
        ClickOk(frm)
        ' The drawing table keeps only the file name, not the source path.
        Dim oid As String = frm.curObj("oid").Value.ToString()
        Assert.Equal("图.dwg", AccessDatabase.ExecuteScalar($"select filename from drawing where oid='{oid}'"))
        ' 目录的“下载文件”取回该文件
        Dim got As String = ""
        ' DownLoadDoc returns True and writes the local path of the fetched file into got, whose
        ' content must equal what was written.
        Assert.True(Evvovo.FenmeNo.BRL.Document.DocCommFunc.DownLoadDoc(oid, "", "1", "drawing", got, IO.Directory.CreateDirectory(IO.Path.Combine(Define.g_PdmSystem.TempFolder, "down")).FullName))
        Assert.Equal("图纸", IO.File.ReadAllText(got))
    End Sub

    <Fact>
    Public Sub EditingAPartUpdatesRevisionAndMaster()
        Dim frm As FrmCreateData = CType(UilDataObjectCommFunc.CreateDataObject("通用零件", 2, Nothing, True), FrmCreateData)
        Box(frm, "EvvovoObjectId").Text = "DO-2"
        Box(frm, "name").Text = "旧名"
        ClickOk(frm)
        Dim id As String = frm.curObj("id").Value.ToString()
        ' Opening for edit shows a new FrmCreateData; Single requires it to be the only one open,
        ' since the create form was disposed on save.
        UilDataObjectCommFunc.OpenDataObject("通用零件", id, 1, OpType.Edit, Nothing, True)
        Dim edit As FrmCreateData = Application.OpenForms.OfType(Of FrmCreateData)().Single()
        ' Status cannot be typed into once the part exists.
        Assert.True(Box(edit, "status").ReadOnly)
        Box(edit, "name").Text = "新名"
        ClickOk(edit)
        ' A rename reaches both the revision row and the master row.
        Assert.Equal("新名|新名", AccessDatabase.ExecuteScalar($"select r.name||'|'||m.name from partrevision r join pmaster m on m.id=r.id where r.id='{id}'"))
    End Sub

    <Fact>
    Public Sub LaidOutAgainTheControlKeepsItsBoxesInPlace()
        Define.InitDocType()
        Dim frm As FrmCreateData = CType(UilDataObjectCommFunc.CreateDataObject("通用零件", 2, Nothing, True), FrmCreateData)
        Dim ctl As DataObjectControl = CType(frm.Controls.Find("DataObjectControl1", True)(0), DataObjectControl)
        Dim left As Integer = Box(frm, "name").Left
        ' Rebuilding the inputs adds another set of boxes to the panel; Last picks the new name
        ' box, whose Left must match the first.
        ctl.InitInputControls()
        ' 第二次建出的名称框与第一次的在同一处
        Assert.Equal(left, ctl.picPanel.Controls.OfType(Of TextBox)().Last(Function(t) "name".Equals(t.Tag)).Left)
        frm.Close()
    End Sub
End Class
