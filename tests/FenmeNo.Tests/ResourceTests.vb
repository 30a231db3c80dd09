Imports Evvovo.FenmeNo.Common.Resource

Public Class ResourceTests

    <Fact>
    Public Sub StringIdGivesItsText()
        Assert.Equal("完成", ResourceComm.GetResourceInfo("C_complete"))
    End Sub

    <Fact>
    Public Sub TermMarkerIsReplacedByTheTerm()
        ' Stored as "l$$$$分类定义"; "l" is the part term.
        Assert.Equal(ResourceComm.GetResourceInfo("l") & "分类定义", ResourceComm.GetResourceInfoReplace("T_partcladefine"))
    End Sub

    <Fact>
    Public Sub ImageIdGivesABitmap()
        Dim image As System.Drawing.Bitmap = ResourceComm.GetResourceImage("IMA_About")
        Assert.NotNull(image)
        Assert.Equal(16, image.Width)
    End Sub
End Class
