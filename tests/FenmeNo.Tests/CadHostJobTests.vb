Imports System.IO
Imports Evvovo.FenmeNo.APP.FenmeNoIntegration
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.UIL.Integration

''' <summary>
''' CAD jobs that IntegrationJobTests leaves out, as examples/CadHost drives them on the seeded PDM.mdb:
''' batch upload, and the document-only check-in window remembering its folder.
''' </summary>
<Collection("PDM.mdb")>
Public Class CadHostJobTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Call New IntegrationJobTests().Dispose()
    End Sub

    <Fact>
    Public Sub BatchUploadCreatesEachDocumentWithItsCodeAndFile()
        Dim api As FenmeNoIface = IntegrationJobTests.LogIn()
        ' The document type CallPDMLogin takes when one type is bound to the CAD program.
        IntegrationCommFunc.DocTypeFileName = "图纸"
        IntegrationCommFunc.DocTypeId = "drawing"
        Dim dwg As String = IntegrationJobTests.Work() & "\B-1.dwg", asm As String = IntegrationJobTests.Work() & "\B-2.iam"
        File.WriteAllText(dwg, "drawing")
        File.WriteAllText(asm, "assembly")
        ' The drawing is uploaded as it is read; the assembly waits for the end of the list and gives the answer.
        Dim boxes As Integer
        Assert.True(IntegrationJobTests.Answering(Function() api.DealWithDocFiles("B-1@->" & dwg & "<&&>B-2@->" & asm), boxes))
        Assert.Equal(1, boxes)
        For Each id As String In {"B-1", "B-2"}
            Assert.Equal(id, IntegrationJobTests.Scalar("select EvvovoObjectId from drawing where oid='" & id & "' and version=1"))
            Assert.Equal("1", IntegrationJobTests.Scalar("select count(*) from binaryfiles where filename='" & id & "' and length(content)>0"))
        Next
    End Sub

    <Fact>
    Public Sub DocumentCheckInWindowRemembersAChineseFolderWhenClosed()
        IntegrationJobTests.LogIn()
        Dim form As New FrmDocPutIn With {.fileName = IntegrationJobTests.Work() & "\N-1.txt"}
        form.Show()
        Dim folder As Object = IntegrationJobTests.Ctl(Of Object)(form, "FolderTree1")
        folder.Tag = "1"
        folder.Text = "目录"
        form.Close()
        Dim ini As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FenmeNoConfig.ini"))
        Assert.Contains("[FrmDocPutIn__folder]" & vbLf & "name=目录" & vbLf & "id=1", ini)
    End Sub
End Class
