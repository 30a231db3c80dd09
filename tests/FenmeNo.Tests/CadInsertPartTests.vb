' Checks in a drawing under the part-attachment type into a new personal folder, together with its
' title-block (.tle) and BOM (.bom) files. The check-in goes through FrmPutIn. The local drawing
' is then deleted and CallFrmInstpart is called, while a timer drives the modal part picker to
' that folder and the checked-in part. The test expects the drawing's path with "insp" appended as
' the answer, and the file back on disk with its original contents. The type name and id are
' static and shared, so they are saved at construction and restored in Dispose.
Imports System.IO
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.APP.FenmeNoIntegration
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.UIL.Integration

''' <summary>
''' Insert part as examples/CadHost runs it after a check-in: the drawing, checked in under the part-attachment
''' type 零件图 into a folder, is its title-block part's file; picking that part hands the file to the CAD program.
''' </summary>
<Collection("PDM.mdb")>
Public Class CadInsertPartTests
    Implements IDisposable

    ''' <summary>
    ''' Read when the test class is built, before the test overwrites these static fields, so
    ''' Dispose can put back whatever the previous test left there.
    ''' </summary>
    Private ReadOnly typeName As String = IntegrationCommFunc.DocTypeFileName, typeId As String = IntegrationCommFunc.DocTypeId

    ''' <summary>
    ''' Restores the document type first, then runs the shared database and login cleanup.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        IntegrationCommFunc.DocTypeFileName = typeName
        IntegrationCommFunc.DocTypeId = typeId
        Call New IntegrationJobTests().Dispose()
    End Sub

    <Fact>
    Public Sub InsertPartHandsOverTheFileCheckedInForThePart()
        Dim api As FenmeNoIface = IntegrationJobTests.LogIn()
        ' The type the user picks at login among those bound to Pro/ENGINEER.
        IntegrationCommFunc.DocTypeFileName = "零件图"
        IntegrationCommFunc.DocTypeId = "partdrawing"
        ' A random six-hex-digit suffix keeps the code, folder name and file name distinct across
        ' runs on the same database, since the checks below look the part up by this code.
        Dim code As String = "I-" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim dwg As String = IntegrationJobTests.Work() & "\" & code & ".dwg"
        File.WriteAllText(dwg, "insert me")
        ' The title file has a count of 3, then three label/value pairs, so the part's drawing
        ' number is the code itself.
        File.WriteAllLines(Path.ChangeExtension(dwg, "tle"), {"title", "", "3", "图号", code, "名称", "座", "零件类型", "通用零件"})
        ' BOM with four column labels and one child row whose code is the drawing's code with "-1"
        ' appended.
        File.WriteAllLines(Path.ChangeExtension(dwg, "bom"), {"4", "图号", "名称", "数量", "零件类型", "", "1", "---->1", code & "-1", "钉", "2", "通用零件"})
        ' The new folder's id is what the picker's tree names its node by ("folder_" & id) below.
        Dim folderId As Integer = New PDMFolder With {.FolderType = PDMFolderType.PersonFolder}.CreateFolder(code, 1, 0, "")
        Dim form As New FrmPutIn With {.docTypeSelName = "零件图", .strDocfilename = dwg,
            .strBomFileName = Path.ChangeExtension(dwg, "bom"), .strItemFilename = Path.ChangeExtension(dwg, "tle")}
        Dim boxes As Integer
        ' The check-in runs inside Answering so message boxes raised during it are dismissed; this
        ' test doesn't assert their count.
        IntegrationJobTests.Answering(Function()
                                          form.Show()
                                          Dim folder As Object = IntegrationJobTests.Ctl(Of Object)(form, "FolderTree1")
                                          ' Setting Tag and Text picks the target folder without
                                          ' opening the folder dialog; Tag carries the id as a
                                          ' string.
                                          folder.Tag = CStr(folderId)
                                          folder.Text = code
                                          IntegrationJobTests.Ctl(Of Button)(form, "cmdCatch").PerformClick()
                                          Return True
                                      End Function, boxes)
        Assert.True(form.CheckInSuccess)
        ' The part's row id is what the picker's list is matched on below.
        Dim partId As String = IntegrationJobTests.Scalar("select id from partrevision where EvvovoObjectId='" & code & "'")
        ' With the local copy gone, a file at this path after CallFrmInstpart can only have come
        ' from the stored check-in.
        File.Delete(dwg)
        ' The user opens the folder in the part picker and takes the part.
        Dim timer As New Timer With {.Interval = 300}
        ' CallFrmInstpart shows the picker modally and only returns once it closes, so this
        ' handler acts from the timer, polling every 300 ms.
        AddHandler timer.Tick, Sub()
                                   Dim frm As FrmFolderManage = Application.OpenForms.OfType(Of FrmFolderManage).FirstOrDefault
                                   ' Returns while the picker or the folder's node isn't there
                                   ' yet, so a later tick retries.
                                   If frm Is Nothing OrElse CType(frm.Controls.Find("tvFolder", True)(0), TreeView).Nodes.Find("folder_" & folderId, True).Length = 0 Then Return
                                   ' Stopped before acting so no later tick repeats the selection
                                   ' while the menu click runs.
                                   timer.Stop()
                                   Dim tree As TreeView = CType(frm.Controls.Find("tvFolder", True)(0), TreeView)
                                   tree.SelectedNode = tree.Nodes.Find("folder_" & folderId, True)(0)
                                   Dim list = CType(frm.Controls.Find("tvlFolder", True)(0), DevExpress.XtraTreeList.TreeList)
                                   ' First throws if no row's id column equals partId, i.e. if the
                                   ' part isn't listed in the folder.
                                   list.Selection.Add(list.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) CStr(n("id")) = partId))
                                   ' Points the private currentTreeList field at the list whose
                                   ' selection was just made, before the relate item is clicked.
                                   frm.GetType().GetField("currentTreeList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, list)
                                   IntegrationJobTests.Ctl(Of ToolStripMenuItem)(frm, "ToolStripMenuItemRelate").PerformClick()
                               End Sub
        timer.Start()
        Dim answer As String
        Try
            ' The Finally disposes the timer even if the call throws, so it cannot tick into later
            ' tests.
            answer = api.CallFrmInstpart("PartMaster", True)
        Finally
            timer.Dispose()
        End Try
        Assert.Equal(dwg & "insp", answer)
        Assert.Equal("insert me", File.ReadAllText(dwg))
    End Sub
End Class
