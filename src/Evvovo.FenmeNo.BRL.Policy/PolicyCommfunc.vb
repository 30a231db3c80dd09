' Reads, matches and rewrites policy templates stored as rows of name and contents, and checks
' whether any org still lists a template. Each template's contents hold a process part and a
' postfix part split by a pipe. GetPolicyContents joins these parts across a semicolon-separated
' list of names. GetPolicyTemplate and SavePolicy share one shape: a Collection of two-item
' Collections holding name, then contents.
Imports Evvovo.FenmeNo.DEL.Policy
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
''' <summary>
''' 存储过程通用方法
''' </summary>
''' <remarks></remarks>
Public Class PolicyCommfunc
    ''' <summary>
    ''' 获取所有模板
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPolicyTemplate() As Collection
        Dim templateCollection As New Collection
        Try
            Dim templateInfo As New PolicyTemplate
            templateInfo.DbSelect()
            ' Walks the selected rows; each row becomes a 1-based two-item Collection, with the
            ' name at index 1 and the contents at index 2.
            While Not templateInfo.EOF
                Dim templateItemValue As New Collection
                templateItemValue.Add(templateInfo.Name)
                templateItemValue.Add(templateInfo.Contents)
                templateCollection.Add(templateItemValue)
                templateInfo.MoveNext()
            End While
        Catch exp As System.Exception
            Throw exp
        End Try
        Return templateCollection
    End Function

    ''' <summary>
    ''' 获得模板内容
    ''' </summary>
    ''' <param name="templateName">模板名称，通过分号隔开</param>
    ''' <param name="process"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPolicyContents(ByVal templateName As String, ByRef process As String, ByRef postfix As String) As Boolean
        Dim ret As Boolean = False
        Try
            ' For example, "A;B;" yields "A", "B" and an empty entry, and the empty entry is
            ' skipped.
            Dim templates() As String = Split(templateName, ";")
            Dim contentsSeparate() As String
            Dim contents As String = ""
            Dim template As PolicyTemplate
            Dim singleTemplate As String
            For Each singleTemplate In templates
                If singleTemplate = "" Then
                    Continue For
                End If
                template = New PolicyTemplate
                ' Single quotes are doubled so that a name containing a quote stays inside the SQL
                ' literal.
                template.DbSelect("where name='" & Replace(singleTemplate, "'", "''") & "'")
                contents = template.Contents
                If contents = "" Then
                    ' Empty contents add nothing; the ByRef arguments are only appended to, never
                    ' reset, so any value they held beforehand stays at the front.
                    process &= ""
                    postfix &= ""
                Else
                    ' Contents "a.exe|.doc" append "a.exe" to process and ".doc" to postfix; with
                    ' no pipe, index 1 throws, and the method returns False with the earlier
                    ' appends already made.
                    contentsSeparate = Split(contents, "|")
                    process &= contentsSeparate(0)
                    postfix &= contentsSeparate(1)
                End If
            Next
            ret = True
        Catch exp As Exception
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' 删除所有模板
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub DeleteAllPolicy()
        ' Removes every template row; it runs outside the global transaction that SavePolicy
        ' opens.
        Dim strSql As String = "delete from TiFP_Template"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    ''' <summary>
    ''' 保存所有的策略
    ''' </summary>
    ''' <param name="policyCollection"></param>
    ''' <remarks></remarks>
    Public Shared Sub SavePolicy(ByVal policyCollection As Collection)
        ' All inserts share one global transaction: any failure rolls back every row of this batch
        ' and rethrows.
        AccessDatabase.StartGlobalTransaction()
        Try
            Dim policyObj As PolicyTemplate
            Dim policyItem As Collection
            For Each policyItem In policyCollection
                policyObj = New PolicyTemplate
                policyObj.DbSelect("DbSelectNone")
                policyObj.Name = policyItem.Item(1)
                policyObj.Contents = policyItem.Item(2)
                policyObj.Update()
            Next
            AccessDatabase.CommitGlobalTransaction()
        Catch exp As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' 是否有机构正在使用模板
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function TemplateIsUsing(ByVal templateName As String) As String
        Dim ret As String = ""
        ' The trailing semicolon in the pattern matches the name as it appears inside an org's
        ' semicolon-terminated template list.
        Dim sql As String = "select id ,name from orgs where templatename like '%" & Replace(templateName, "'", "''") & ";%'"
        Dim reader As New BaseDataReader(sql)
        If reader.Read() Then
            ' Only the first matching org is reported, as name(id); an empty string means no org
            ' uses the template.
            ret = reader.Item("name") & "(" & reader.Item("id") & ")"
        End If
        reader.Close()
        Return ret
    End Function
End Class
