' Static helpers over the PropertyTeam data object. They list, clear and insert teams, compute the
' next id from the current maximum, and map a team id to its name or a name to its id. They also
' read a team's Remark as an integer count. Each method builds its own PropertyTeam, so nothing is
' shared between calls.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Document

Public Class BrlPropertyTeam

    Public Shared Function GetAllTeam() As Collection
        Dim clc As New Collection
        Dim pt As New PropertyTeam
        pt.DbSelect("order by dispindex", BaseDataSet.SelectType.Normal)
        Do While Not pt.EOF
            ' Each row becomes a three-slot array of Id, Name and Remark, read by position.
            Dim arrTemp(2) As String
            arrTemp(0) = pt.Id
            arrTemp(1) = pt.Name
            arrTemp(2) = pt.Remark
            clc.Add(arrTemp)
            pt.MoveNext()
        Loop
        Return clc
    End Function

    Public Shared Sub DeleteAllTeam()
        Dim pt As New PropertyTeam
        pt.DbDelete("")
    End Sub

    Public Shared Sub CreateTeam(ByVal id As String, ByVal name As String, _
        ByVal dispIndex As Integer, ByVal remark As String)
        Dim pt As New PropertyTeam
        ' The 1=2 condition selects no rows, giving an empty set that AddNew can append to before
        ' Update saves it.
        pt.DbSelect("WHERE 1=2", BaseDataSet.SelectType.Normal)
        pt.AddNew()
        pt.Id = id
        pt.Name = name
        pt.DisplayIndex = dispIndex
        pt.Remark = remark
        pt.Update()
    End Sub

    Public Shared Function GetTeamId() As Long
        Dim pt As New PropertyTeam
        pt.DbSelectFullSql("select isnull(max(id),0) id from FenmeNoPropertyTeam", BaseDataSet.SelectType.Normal)
        ' An empty table makes the maximum 0, so the first team id is 1000000001; otherwise it is
        ' the maximum plus one.
        If pt.Id = "0" Then
            Return 1000000001
        Else
            Return CType(pt.Id, Long) + 1
        End If
    End Function

    Public Shared Function GetNameFromId(ByVal teamId As String) As String
        Dim pt As New PropertyTeam
        ' Single quotes are doubled so the id stays inside the SQL string literal; only the first
        ' matching row is read.
        pt.DbSelect("where id='" & Replace(teamId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        If pt.EOF Then
            Return ""
        End If
        Return pt.Name
    End Function

    Public Shared Function GetIdFromName(ByVal teamName As String) As String
        Dim pt As New PropertyTeam
        pt.DbSelect("where name='" & Replace(teamName, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        If pt.EOF Then
            Return ""
        End If
        Return pt.Id
    End Function

    Public Shared Function GetCtlNumFromId(ByVal teamId As String) As Integer
        Dim pt As New PropertyTeam
        pt.DbSelect("where id='" & Replace(teamId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
        ' An unknown id yields 1, while a found Remark that is not numeric makes CType throw
        ' InvalidCastException.
        If pt.EOF Then
            Return 1
        End If
        Return CType(pt.Remark, Integer)
    End Function
End Class
