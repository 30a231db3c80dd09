' Static helpers over the PropertyPage data object that list pages, clear them, insert one page
' and compute the next page id. Each method works on its own new PropertyPage, so calls share no
' state.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Document

Public Class BrlPropertyPage

    Public Shared Function GetAllPage() As Collection
        Dim clc As New Collection
        Dim pp As New PropertyPage
        pp.DbSelect("order by dispindex", BaseDataSet.SelectType.Normal)
        Do While Not pp.EOF
            ' Each row becomes a three-slot array of Id, Name and Team, read by position.
            Dim arrTemp(2) As String
            arrTemp(0) = pp.Id
            arrTemp(1) = pp.Name
            arrTemp(2) = pp.Team
            clc.Add(arrTemp)
            pp.MoveNext()
        Loop
        Return clc
    End Function

    Public Shared Sub DeleteAllPage()
        Dim pp As New PropertyPage
        pp.DbDelete("")
    End Sub

    Public Shared Sub CreatePage(ByVal id As String, ByVal name As String, _
        ByVal dispIndex As Integer, ByVal team As String)
        Dim pp As New PropertyPage
        ' The 1=2 condition matches no rows, so this only opens an empty set for AddNew to insert
        ' into.
        pp.DbSelect("WHERE 1=2", BaseDataSet.SelectType.Normal)
        pp.AddNew()
        pp.Id = id
        pp.Name = name
        pp.DisplayIndex = dispIndex
        pp.Team = team
        pp.Update()
    End Sub

    Public Shared Function GetPageId() As Long
        Dim pp As New PropertyPage
        pp.DbSelectFullSql("select isnull(max(id),0) id from FenmeNoPropertyPage", BaseDataSet.SelectType.Normal)
        ' isnull turns an empty table's null maximum into 0, giving 1000000001; otherwise a
        ' maximum of 1000000005 yields 1000000006.
        If pp.Id = "0" Then
            Return 1000000001
        Else
            Return CType(pp.Id, Long) + 1
        End If
    End Function
End Class
