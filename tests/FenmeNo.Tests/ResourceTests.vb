Imports Evvovo.FenmeNo.Common.Resource

Public Class ResourceTests

    <Fact>
    Public Sub TermMarkerIsReplacedByTheTerm()
        ' Stored as "l$$$$分类定义"; "l" is the part term.
        Assert.Equal(ResourceComm.GetResourceInfo("l") & "分类定义", ResourceComm.GetResourceInfoReplace("T_partcladefine"))
    End Sub
End Class
