' Reads configuration tables through BaseDataReader and BaseDataSet, building the SQL text by
' concatenation. GetCfgListNo picks one of three condition tables by iType and returns the number
' after the highest stored listno. QueryCfgValue runs a select on any table and copies every row
' into nested lists of strings. Its Boolean result is True when nothing matched. The two methods
' share no state.
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>
''' 配置管理UI公共处理
''' </summary>
Public Class ConfigurationCommFunc

#Region "列表显示的菜单"

    ''' <summary>
    ''' 取得配置条件表中下一个可用的列表序号
    ''' </summary>
    Public Shared Function GetCfgListNo(ByVal superId As String, ByVal superVer As Integer, ByVal subID As String, ByVal viewType As Integer, Optional ByVal iType As Integer = 0, _
    Optional ByVal Name As String = "") As Integer
        Dim sqlStr As String = ""
        If iType = 0 Then
            ' Doubling single quotes keeps key text inside its SQL literal, and top 1 with
            ' descending order fetches the current highest listno for this key.
            sqlStr = "select top 1 listno from cfgcondition where superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid='" & Replace(subID, "'", "''") & "' and viewtype=" & CStr(viewType) & " order by listno desc"
        ElseIf iType = 1 Then
            ' iType 1 matches products by prdid and partid, so superVer is not used here.
            sqlStr = "select top 1 listno from cfgprdcondition where prdid='" & Replace(superId, "'", "''") & "' and partid='" & Replace(subID, "'", "''") & "' and viewtype=" & CStr(viewType) & " order by listno desc"
        ElseIf iType = 2 Then
            ' Name is only used in this branch, as an extra filter for group conditions.
            sqlStr = "select top 1 listno from cfggroupcondition where superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and name='" & Replace(Name, "'", "''") & "' and subid='" & Replace(subID, "'", "''") & "' and viewtype=" & CStr(viewType) & " order by listno desc"
        End If
        Dim br As New BaseDataReader(sqlStr)
        Try
            If Not br.Read Then
                GetCfgListNo = 0
            Else
                ' Example: a highest stored listno of 4 returns 5, and no matching row returns 0.
                GetCfgListNo = CShort(br("listNo")) + 1
            End If
        Finally
            ' The reader is closed even when reading or conversion throws.
            br.Close()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' 检查table表是否存在满足条件condition的记录，如果存在则通过arr返回所有记录并返回False，否则返回True
    ''' </summary>
    Public Shared Function QueryCfgValue(ByVal table As String, ByRef arr As ArrayList, Optional ByVal field As String = "", Optional ByVal condition As String = "") As Boolean
        Dim sqlStr As String
        Dim bs As BaseDataSet
        Dim i As Integer, j As Integer

        Try

            ' condition is appended verbatim, so the caller supplies the whole clause, including
            ' WHERE.
            If condition = "" Then
                sqlStr = "select " & IIf(field = "", "*", field).ToString & " from " & table & " "
            Else
                sqlStr = "select " & IIf(field = "", "*", field).ToString & " from " & table & " " & condition
            End If
            bs = New BaseDataSet(table)
            bs.DbSelectFullSql(sqlStr, CType(0, BaseDataSet.SelectType))
            If bs.EOF Then
                arr = Nothing
                Return True
            End If

            arr = New ArrayList
            Dim ar As ArrayList
            ' Each row becomes an inner ArrayList holding its column values as strings in column
            ' order, so two rows of three columns give two lists of three strings.
            For i = 0 To bs.ds.Tables(table).Rows.Count - 1
                ar = New ArrayList
                For j = 0 To bs.ds.Tables(table).Columns.Count - 1
                    ar.Add(bs.ds.Tables(table).Rows(i).Item(j).ToString())
                Next
                arr.Add(ar)
            Next
            bs = Nothing
            Return False
        Catch ex As Exception
            If Not bs Is Nothing Then
                bs = Nothing
            End If
            ' A bare Throw rethrows the caught exception with its original stack trace.
            Throw
        End Try

    End Function


End Class
