' Drives document jobs end to end on the shared seeded PDM.mdb: a new drawing with its file,
' upload and download through binaryfiles, viewing, searching, check-out and check-in, comparing,
' the bulletin board, scrapping, related previews, seals, part links and loading class properties.
' Forms are driven in code. Raise calls a control's protected On... method by reflection, Click
' presses a named ToolStrip item, and Answer runs an action while a timer closes query, seal and
' message boxes and collects their texts. The helpers chain: CreateDrawing makes a drawing,
' FindInManager focuses it in FrmDocManage, a toolbar job runs, and Master reads
' currevision|status|holder to show the effect. The constructor also gives each test its own temp
' folder as TempFolder.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.UIL.Document

''' <summary>
''' 文档作业 C7-C10、C17，在种子 PDM.mdb 上；消息框由定时器按第一个按钮回答。
''' </summary>
<Collection("PDM.mdb")>
Public Class DocumentJobTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(0)
        Evvovo.FenmeNo.Program.StartUp()
        ' Each test instance gets a new GUID-named folder as TempFolder, so downloads and compare
        ' copies from different tests do not mix.
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmtmp" & Guid.NewGuid().ToString("N"))).FullName
    End Sub

    ''' <summary>回答查询框、印章框和消息框（第一个按钮），返回消息</summary>
    Friend Shared Function Answer(ByVal act As Action) As List(Of String)
        ' Texts are kept in the order the boxes appear. A Forms Timer ticks on the UI thread, so
        ' it still fires while a modal dialog opened by act runs its message loop.
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Name = "FrmQuery" Or f.Name = "FrmSignImg" Then
                                           ' FrmQuery is answered with CmdQuery and FrmSignImg
                                           ' with cmdQuit. Only one form is handled per tick, then
                                           ' the loop stops.
                                           Raise(f.Controls.Find(If(f.Name = "FrmQuery", "CmdQuery", "cmdQuit"), True)(0), "OnClick")
                                           Exit For
                                       ElseIf f.GetType.Name = "MessageBoxForm" Then
                                           ' The private field msgbox_text is read by reflection
                                           ' before the click closes the box.
                                           texts.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                           f.Controls.OfType(Of Button)().First().PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' Disposing in Finally stops the timer even when act throws, so it cannot answer dialogs
        ' of a later test.
        Try
            act()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    Private Shared Sub Click(ByVal frm As Form, ByVal strip As String, ByVal button As String)
        CType(frm.Controls.Find(strip, True)(0), ToolStrip).Items(button).PerformClick()
    End Sub

    ''' <summary>文档管理“新建”的图纸：填名称，选源文件，确定；返回 oid</summary>
    Private Shared Function CreateDrawing(ByVal name As String, ByVal file As String) As String
        ' The form's curOBJ already holds the oid that the save will use, so it is read before
        ' anything is filled in.
        Dim frm As FrmDocCreateNormal = CType(UilDocCommFunc.CreateNewDoc("drawing", "图纸"), FrmDocCreateNormal)
        Dim oid As String = frm.curOBJ("oid").Value.ToString
        Dim panel As Control = frm.Controls.Find("picPanel", True)(0)
        ' 进入代号框取下一个编号
        Raise(panel.Controls.OfType(Of TextBox).Single(Function(t) "EvvovoObjectId".Equals(t.Tag)), "OnEnter")
        ' Fields are found by Tag, not by control name. Single fails the test if a tag is missing
        ' or repeated.
        panel.Controls.OfType(Of TextBox).Single(Function(t) "name".Equals(t.Tag)).Text = name
        ' strFileName is set directly instead of going through a file dialog. The upload button
        ' then attaches that file.
        frm.strFileName = file
        Click(frm, "ToolStrip1", "ToolStripButtonUpload")
        ' 不在目录里新建（目录号 -1）：归档答“目录无效”
        Assert.Equal("目录无效", String.Join(";", Answer(Sub() Click(frm, "ToolStrip1", "ToolStripButtonOk"))))
        ' successSave must be True even though the save reported the folder message.
        Assert.True(frm.successSave)
        Return oid
    End Function

    Private Shared Function TempFile(ByVal text As String) As String
        ' The .png extension later shows up as filetype 'png'. The content is plain ASCII text, so
        ' "v1" is 2 bytes, which the viewer test expects.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
        IO.File.WriteAllText(path, text)
        Return path
    End Function

    <Fact>
    Public Sub ANewDrawingWithItsFileIsNumberedAndStoredInBinaryFiles()
        ' The code is taken before CreateDrawing runs, and the test expects the new drawing's
        ' EvvovoObjectId to equal it.
        Dim code As String = Evvovo.FenmeNo.BRL.Counter.CounterCommFunc.NewGetDocCode("drawing", True)
        Dim oid As String = CreateDrawing("支架", TempFile("v1"))
        ' The || operator joins the master's columns into one string, for example code|支架|1|1|sa:
        ' right after creation the master is at revision 1, status 1, held by sa.
        Assert.Equal(code & "|支架|1|1|sa", AccessDatabase.ExecuteScalar($"select EvvovoObjectId||'|'||name||'|'||currevision||'|'||status||'|'||holder from pdmdocmaster where oid='{oid}'"))
        ' The expected 1L is a Long, so the count has to come back as a 64-bit integer for the
        ' objects to compare equal.
        Assert.Equal(1L, AccessDatabase.ExecuteScalar($"select count(*) from drawing where oid='{oid}' and version=1 and filetype='png'"))
        Assert.Equal(1L, AccessDatabase.ExecuteScalar($"select count(*) from binaryfiles where filename='{oid}' and docrevision=1"))
    End Sub
    <Fact>
    Public Sub AFileGoesIntoBinaryFilesZippedAndComesBackUnderItsName()
        Dim oid As String = "B" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Assert.True(Evvovo.FenmeNo.Brl.FileService.FileLoadFromDB.File_UpLoadtoDB(TempFile("round trip"), oid, "3", True))
        Dim content As Byte() = CType(AccessDatabase.ExecuteScalar($"select content from binaryfiles where filename='{oid}' and docrevision='3'"), Byte())
        ' Stored content beginning with "PK", the ZIP signature, shows the file was kept zipped.
        Assert.Equal("PK", Text.Encoding.ASCII.GetString(content, 0, 2))
        Dim name As String = ""
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), oid)).FullName
        ' name starts empty and comes back ByRef as the path of the downloaded file under dir,
        ' which must hold the original text.
        Assert.True(Evvovo.FenmeNo.Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(oid, name, dir, "3"))
        Assert.Equal("round trip", IO.File.ReadAllText(name))
    End Sub
    <Fact>
    Public Sub ARefusedRepeatUploadLeavesLaterUploadsCommitted()
        Dim oid As String = "B" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Assert.True(Evvovo.FenmeNo.Brl.FileService.FileLoadFromDB.File_UpLoadtoDB(TempFile("first"), oid, "1"))
        ' The same name and revision again, not as a replacement: refused.
        Assert.False(Evvovo.FenmeNo.Brl.FileService.FileLoadFromDB.File_UpLoadtoDB(TempFile("again"), oid, "1"))
        ' After the refused repeat, an upload for revision 2 still succeeds on the same shared
        ' connection.
        Assert.True(Evvovo.FenmeNo.Brl.FileService.FileLoadFromDB.File_UpLoadtoDB(TempFile("next"), oid, "2"))
        ' A second connection to the same file sees only what was committed.
        Dim file As String = CStr(AccessDatabase.ExecuteScalar("select file from pragma_database_list where name='main'"))
        Dim other As System.Data.Common.DbConnection = System.Data.Common.DbProviderFactories.GetFactory("Microsoft.Jet.OLEDB.4.0").CreateConnection()
        other.ConnectionString = "Data Source=" & IO.Path.GetDirectoryName(file) & "/./" & IO.Path.GetFileName(file)
        other.Open()
        Using cmd As System.Data.Common.DbCommand = other.CreateCommand()
            cmd.CommandText = "select count(*) from binaryfiles where filename='" & oid & "'"
            ' Two rows, revisions 1 and 2, mean both accepted uploads were committed and the
            ' refused one added nothing.
            Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
        End Using
        other.Close()
    End Sub
    Friend Shared Sub Raise(ByVal ctl As Control, ByVal onEvent As String)
        ' Looks up a non-public instance method of Control by name, such as OnClick or OnEnter,
        ' and calls it with EventArgs.Empty. The event fires as if the user had acted, and an
        ' unknown name leaves Nothing, so Invoke throws.
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    ''' <summary>文档管理：双击类型“图纸”，查询框按“选择”，列出全部，聚焦该图档</summary>
    Private Shared Function FindInManager(ByVal frm As FrmDocManage, ByVal oid As String) As ListView
        Dim tv As TreeView = CType(frm.Controls.Find("tvObj", True)(0), TreeView)
        ' The node keyed "drawing" is selected before the double-click, which opens the query box
        ' that Answer accepts. No message may appear.
        tv.SelectedNode = tv.Nodes("drawing")
        Assert.Empty(Answer(Sub() Raise(tv, "OnDoubleClick")))
        ' Toolbar2_Whole lists every drawing, so the new one is there. Single then fails if it is
        ' missing or listed twice.
        Click(frm, "Toolbar2", "Toolbar2_Whole")
        Dim lv As ListView = CType(frm.Controls.Find("lvSmartView", True)(0), ListView)
        Dim item As ListViewItem = lv.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = oid)
        item.Selected = True
        lv.FocusedItem = item
        Return lv
    End Function

    <Fact>
    Public Sub AFoundDrawingOpensInTheViewer()
        Dim file As String = TempFile("v1")
        Dim oid As String = CreateDrawing("视图", file)
        Using frm As New FrmDocManage
            frm.Show()
            FindInManager(frm, oid)
            ' Viewing must show no message box.
            Assert.Empty(Answer(Sub() Click(frm, "toolbar1", "Toolbar1_View")))
        End Using
        ' 看图替身显示下载的源文件
        Using view As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Name = "FrmViewDoc")
            ' In FrmViewDoc, the AxViewGwd control inside CtrlView has a first child holding one
            ' Label. Its text ends with the file name and size, "(2 bytes)" for "v1".
            Dim info As Control = view.Controls.Find("CtrlView", True)(0).Controls.OfType(Of AxVIEWGWDLib.AxViewGwd).Single().Controls(0).Controls.OfType(Of Label).Single()
            Assert.EndsWith(IO.Path.GetFileName(file) & " (2 bytes)", info.Text)
        End Using
    End Sub

    ''' <summary>工作区的“检入”（不建审批流程）</summary>
    Private Shared Sub CheckIn(ByVal oid As String, ByVal ver As String)
        ' Each pair is added to a VB Collection as item and key, so ObjCheckIn can read id, name,
        ' ver, objType, objTypeName and objectId by key.
        Dim obj As New Collection From {{oid, "id"}, {"n", "name"}, {ver, "ver"}, {"drawing", "objType"}, {"图纸", "objTypeName"}, {"", "objectId"}}
        ' The check-in runs inside a global transaction, which the helper commits only after
        ' ObjCheckIn returns 1.
        AccessDatabase.StartGlobalTransaction()
        Assert.Equal(1, Evvovo.FenmeNo.UIL.WorkFlow.WorkFlowEditor.ObjCheckIn(True, New Collection From {obj}, ""))
        AccessDatabase.CommitGlobalTransaction()
    End Sub

    Private Shared Function Master(ByVal oid As String) As String
        ' Gives currevision|status|holder, for example "2|1|sa" while sa holds it and "1|8|" when
        ' no one does.
        Return CStr(AccessDatabase.ExecuteScalar($"select currevision||'|'||status||'|'||holder from pdmdocmaster where oid='{oid}'"))
    End Function

    <Fact>
    Public Sub TheFirstSearchOfAFreshManagerListsTheDocumentsInTheirColumns()
        CreateDrawing("查询", TempFile("v1"))
        Using frm As New FrmDocManage
            frm.Show()
            ' 未选类型就按“查询”：查全部图档，按图档主表列出
            Assert.Empty(Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Search")))
            ' Column 0 must be named oid, and at least the drawing just created must be listed.
            Dim lv As ListView = CType(frm.Controls.Find("lvSmartView", True)(0), ListView)
            Assert.Equal("oid", lv.Columns(0).Name)
            Assert.NotEmpty(lv.Items)
        End Using
    End Sub

    <Fact>
    Public Sub CheckedOutAndInAgainTheDrawingComparesVersionTwoWithOne()
        Dim oid As String = CreateDrawing("比较", TempFile("v1"))
        CheckIn(oid, "1")
        ' After check-in the master is at revision 1, status 8, with no holder.
        Assert.Equal("1|8|", Master(oid))
        Using frm As New FrmDocManage
            frm.Show()
            FindInManager(frm, oid)
            ' The exact success text, trailing line feeds included, must be the only message.
            Assert.Equal({"检出图档成功 1 个；" & vbLf & vbLf}, Answer(Sub() Click(frm, "toolbar1", "Toolbar1_CheckOut")))
        End Using
        ' Check-out moves the master to revision 2, held by sa, and stores a binaryfiles copy for
        ' revision 2.
        Assert.Equal("2|1|sa", Master(oid))
        Assert.Equal(1L, AccessDatabase.ExecuteScalar($"select count(*) from binaryfiles where filename='{oid}' and docrevision='2'"))
        CheckIn(oid, "2")
        ' Checking in revision 2 clears the holder and sets status 8 again.
        Assert.Equal("2|8|", Master(oid))
        Using frm As New FrmDocManage
            frm.Show()
            FindInManager(frm, oid)
            Assert.Empty(Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Compare")))
        End Using
        ' 左边是上一版本（compare 子目录），右边是当前版本
        Using cmp As Form = Application.OpenForms.Cast(Of Form).Single(Function(f) f.GetType.Name = "FrmDocCompare")
            ' strFile1 and strFile2 are public fields read by reflection, since the form is only
            ' found by type name here. Backslashes become slashes, so the "/compare/" check works
            ' with either separator.
            Dim file1 As String = CStr(cmp.GetType.GetField("strFile1").GetValue(cmp)).Replace("\", "/")
            Dim file2 As String = CStr(cmp.GetType.GetField("strFile2").GetValue(cmp)).Replace("\", "/")
            Assert.Contains("/compare/", file1)
            ' Both files hold "v1": check-out copied version 1's file into version 2 and nothing
            ' changed it.
            Assert.Equal("v1", IO.File.ReadAllText(file1))
            Assert.Equal("v1", IO.File.ReadAllText(file2))
        End Using
    End Sub

    <Fact>
    Public Sub AnEffectiveDrawingGoesOnTheBoardAndFromThereIntoTheFavourites()
        Dim oid As String = CreateDrawing("公告", TempFile("v1"))
        CheckIn(oid, "1")
        Using frm As New FrmDocManage
            frm.Show()
            FindInManager(frm, oid)
            ' The broadcast job's only message names the oid in brackets.
            Assert.Equal({"文档 [ " & oid & " ] 添加到电子公告板成功"}, Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Broadcast")))
        End Using
        Using board As New FrmDocBroadcast
            board.Show()
            Dim lv As ListView = CType(board.Controls.Find("LvBroadcast", True)(0), ListView)
            lv.FocusedItem = lv.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = oid)
            ' Adding to favourites from the board shows one message and writes one
            ' pdmprivatefolder row.
            Assert.Single(Answer(Sub() Click(board, "ToolStrip1", "ToolStripButtonFavorite")))
            Assert.Equal(1L, AccessDatabase.ExecuteScalar($"select count(*) from pdmprivatefolder where oid='{oid}'"))
            ' Deleting from the board removes the item from the list and its row from
            ' pdmbroadcast.
            Answer(Sub() Click(board, "ToolStrip1", "ToolStripButtonDelete"))
            Assert.DoesNotContain(lv.Items.Cast(Of ListViewItem), Function(i) i.Text = oid)
        End Using
        Assert.Equal(0L, AccessDatabase.ExecuteScalar($"select count(*) from pdmbroadcast where oid='{oid}'"))
    End Sub

    <Fact>
    Public Sub ScrappingTogglesBetweenScrappedAndEffective()
        Dim oid As String = CreateDrawing("作废", TempFile("v1"))
        Using frm As New FrmDocManage
            frm.Show()
            Dim lv As ListView = FindInManager(frm, oid)
            ' 检出中的图档不能作废
            Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Disbuse"))
            ' The master is unchanged after the refused scrap.
            Assert.Equal("1|1|sa", Master(oid))
            CheckIn(oid, "1")
            ' After CheckIn the list is reloaded through FindInManager, so the focused item shows
            ' the checked-in master.
            lv = FindInManager(frm, oid)
            Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Disbuse"))
            ' The first scrap click sets status 16, and the status column shows 作废. A second click
            ' sets it back to 8.
            Assert.Equal("1|16|", Master(oid))
            Assert.Equal("作废", lv.FocusedItem.SubItems(lv.Columns("status").Index).Text)
            Answer(Sub() Click(frm, "toolbar1", "Toolbar1_Disbuse"))
            Assert.Equal("1|8|", Master(oid))
        End Using
    End Sub

    <Fact>
    Public Sub ARelatedDrawingIsPreviewedByItsObjectIdNotItsCode()
        Dim file As String = TempFile("v1")
        Dim oid As String = CreateDrawing("被关联", file)
        ' The code read here is what the list row will display, while the row's Name carries the
        ' oid.
        Dim code As String = CStr(AccessDatabase.ExecuteScalar($"select EvvovoObjectId from pdmdocmaster where oid='{oid}'"))
        Dim frm As FrmDocCreateNormal = CType(UilDocCommFunc.CreateNewDoc("drawing", "图纸"), FrmDocCreateNormal)
        Try
            ' 关联图档的行如“关联图档”菜单所加：显示代号，Name 存对象内码
            Dim lv As ListView = CType(frm.Controls.Find("LvDoc", True)(0), ListView)
            ' The list sits three parents below its tab page. That page is selected first, so the
            ' list is on the visible page when double-clicked.
            Dim page As TabPage = CType(lv.Parent.Parent.Parent, TabPage)
            CType(page.Parent, TabControl).SelectedTab = page
            Dim item As ListViewItem = lv.Items.Add(code)
            item.SubItems.AddRange({"1", "被关联", "图纸", "sa"})
            item.Tag = "drawing"
            item.Name = oid
            lv.FocusedItem = item
            Assert.Empty(Answer(Sub() Raise(lv, "OnDoubleClick")))
            Dim browser As Evvovo.FenmeNo.UIL.Browser.PDMBrowser = CType(frm.Controls.Find("SplitContainer3", True)(0), SplitContainer).Panel2.Controls.OfType(Of Evvovo.FenmeNo.UIL.Browser.PDMBrowser).Single()
            ' The preview browser in SplitContainer3's second panel must have loaded the drawing's
            ' own file, found through the oid in Name.
            Assert.EndsWith(IO.Path.GetFileName(file), browser.BrowserFileName)
        Finally
            ' The form is not in a Using block, so Finally closes it even when an assertion fails.
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TheCodeButtonHidesWhenAnotherFieldIsEntered()
        Dim frm As FrmDocCreateNormal = CType(UilDocCommFunc.CreateNewDoc("drawing", "图纸"), FrmDocCreateNormal)
        Try
            Dim panel As Control = frm.Controls.Find("picPanel", True)(0)
            Dim cmd As Control = frm.Controls.Find("cmdCode", True)(0)
            Raise(panel.Controls.OfType(Of TextBox).Single(Function(t) "EvvovoObjectId".Equals(t.Tag)), "OnEnter")
            ' After the code box is entered, the code button must be visible.
            Assert.True(cmd.Visible)
            ' 进入文件类型框：代号按钮不再留着，免得新编号写进文件类型
            Raise(panel.Controls.OfType(Of TextBox).Single(Function(t) "filetype".Equals(t.Tag)), "OnEnter")
            ' Entering the file-type box must hide the code button.
            Assert.False(cmd.Visible)
        Finally
            frm.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ThePropertyDialogOfANewUserComesBackFromTheSealDialog()
        Using frm As New Evvovo.FenmeNo.UIL.ClassProp.FrmProperty
            frm.InObj.ClsId = "psn"
            frm.InObj.ClassprosInitialize()
            ' The property form is set up for adding a psn object before Show.
            frm.Operation = Evvovo.FenmeNo.Common.Declare.PDMGlobal.OpType.OpAdd
            frm.Show()
            ' 进入签名框出现印章按钮；印章窗口按“退出”
            Raise(frm.Controls.Find("sign", True)(0), "OnEnter")
            ' Entering the sign box is what makes CmdSign visible.
            Dim cmd As Control = frm.Controls.Find("CmdSign", True)(0)
            Assert.True(cmd.Visible)
            Answer(Sub() Raise(cmd, "OnClick"))
            ' After cmdQuit is pressed on the seal window, the property form must be enabled again
            ' and no FrmSignImg left open.
            Assert.True(frm.Enabled)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) f.Name = "FrmSignImg")
        End Using
    End Sub

    ' 印章窗口“新增”一张印章并“应用”，再删除它：库里存的印章也删掉
    <Fact>
    Public Sub ASealAppliedAndThenDeletedIsGoneFromTheStore()
        ' A 4×4 bitmap saved under TempFolder/seal serves as the seal image to add.
        Dim bmp As String = IO.Path.Combine(IO.Directory.CreateDirectory(Define.g_PdmSystem.TempFolder & "/seal").FullName, "seal063.bmp")
        Using img As New Drawing.Bitmap(4, 4)
            img.Save(bmp)
        End Using
        ' Counts the binaryfiles rows under the filename the test expects for the seal of PsnId
        ' s063.
        Dim stored As String = "select count(*) from binaryfiles where filename='p^d^m^^^s063'"
        ' FrmSignImg is created by reflection from FrmProperty's assembly, with nonPublic True so
        ' a non-public constructor is allowed. frm is typed Object, so its members are reached
        ' late-bound.
        Dim frm As Object = Activator.CreateInstance(GetType(Evvovo.FenmeNo.UIL.ClassProp.FrmProperty).Assembly.GetType("Evvovo.FenmeNo.UIL.ClassProp.FrmSignImg"), True)
        Try
            frm.PsnId = "s063"
            frm.Show()
            Dim timer As New Timer With {.Interval = 200}
            ' The timer keeps trying to pick bmp in the open-file dialog and stops once
            ' ConfigAdminTests.ChooseFile reports success.
            AddHandler timer.Tick, Sub() If ConfigAdminTests.ChooseFile(frm.cdgImgOpen, bmp) Then timer.Stop()
            timer.Start()
            Raise(frm.cmdOpen, "OnClick")
            timer.Dispose()
            ' cmdUpdate applies the added seal, which must leave exactly one stored row.
            Raise(frm.cmdUpdate, "OnClick")
            Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar(stored)))
            ' Deleting the focused seal, with its confirmation answered, must remove the stored
            ' row as well.
            frm.lvSign.FocusedItem = frm.lvSign.Items(0)
            AdminTests.Answering(Sub() Raise(frm.cmdDel, "OnClick"))
            Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar(stored)))
        Finally
            frm.Close()
        End Try
    End Sub

    ' A document whose name has an apostrophe is linked to its part under that name.
    <Fact>
    Public Sub APartIsLinkedToADocumentWhoseNameHasAnApostrophe()
        Try
            ' The name is passed with its apostrophe as typed, and the stored docName must equal
            ' it exactly.
            Assert.True(DocCommFunc.PartRelatedDoc("P081", "1", "D081", "1", "图纸", "sa", "O'Neil plan", 1))
            Assert.Equal("O'Neil plan", AccessDatabase.ExecuteScalar("select docName from parttodoc where partid='P081' and docid='D081'"))
        Finally
            ' The link uses fixed ids instead of a GUID, so Finally deletes it and later tests on
            ' the shared copy see no leftover row.
            AccessDatabase.ExecuteNonQuery("delete from parttodoc where partid='P081'")
        End Try
    End Sub

    ' 属性行缺 attr：载入类属性报错，不交出读到一半的属性
    <Fact>
    Public Sub APropertyRowWithoutAttrFailsTheLoadOfItsClass()
        ' One insert adds a valid oid row and a name row whose attr is null. Loading t42 must then
        ' throw, not return the properties read before the bad row.
        AccessDatabase.ExecuteNonQuery("insert into classprops (class,prop,name,datatype,length,attr,dispindex) values ('t42','oid','o','varchar',64,1,1),('t42','name','n','varchar',64,null,2)")
        Try
            Assert.ThrowsAny(Of Exception)(Sub() Call New PdmDocFactories().ClassprosInitialize("t42"))
        Finally
            ' The t42 rows are removed even when the assertion fails, so the shared copy keeps no
            ' broken class.
            AccessDatabase.ExecuteNonQuery("delete from classprops where class='t42'")
        End Try
    End Sub
End Class
