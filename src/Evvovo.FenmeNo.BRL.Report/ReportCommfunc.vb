' Shared helpers for reports. They list the quick-report definitions, clear a user's report rows
' for this host, and read a row number from a cell address. CheckPartHasDoc first expands a part
' structure into pdm_bom_report through BRLReport. It then queries those rows for parts that match
' a condition but have no linked document of the requested view type.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

'报表公共函数
Public Class ReportCommfunc

    ''' <summary>
    ''' 快速报表菜单中的报表：报表定义时勾选“快速报表”的（记在 reportdotinfo.version）
    ''' </summary>
    ''' <returns>每项为集合：(1)报表编号，(2)报表名称</returns>
    Public Shared Function GetReportUser() As Collection
        Dim col As New Collection
        ' Only definitions with version=1 are returned, ordered by oid.
        Dim data As New BaseDataReader("select oid,dotname from reportdotinfo where version=1 order by oid")
        While data.Read
            Dim cls As New Collection
            cls.Add(Trim(data("oid").ToString))
            cls.Add(Trim(data("dotname").ToString))
            ' Each inner Collection is 1-based: item 1 is the trimmed oid and item 2 is the
            ' trimmed dotname.
            col.Add(cls)
        End While
        data.Close()
        Return col
    End Function

    ''' <summary>
    ''' 删除某报表用户在本机的报表数据
    ''' </summary>
    ''' <param name="user">报表用户(pdm_report_user)</param>
    Public Shared Sub DeleteReportData(ByVal user As String)
        ' Rows are scoped to both the user and this machine's host, so the same user's report data
        ' on other hosts is kept.
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetDbCommand("delete from pdm_bom_report where pdm_report_user=@user and pdm_report_host=@host")
        AccessDatabase.AddInParameter(cmd, "@user", DbType.String, CObj(user))
        AccessDatabase.AddInParameter(cmd, "@host", DbType.String, CObj(g_PdmSystem.Host))
        AccessDatabase.ExecuteNonQuery(cmd)
    End Sub

    ''' <summary>
    ''' 单元格地址(如$A$12)中的行号
    ''' </summary>
    Public Shared Function FindRowNO(ByVal address As String) As Integer
        ' The loop scans back over trailing digits. For "$A$12" (length 5), i drops from 5 to 3 at
        ' the '$', and Substring(3) gives "12", so the result is 12. An address with no trailing
        ' digits gives "", and CInt throws.
        Dim i As Integer = address.Length
        While i > 0 AndAlso Char.IsDigit(address(i - 1))
            i -= 1
        End While
        Return CInt(address.Substring(i))
    End Function

    ''' <summary>
    ''' 展开部件结构，找出满足检查规则却没有关联图文档的零部件
    ''' </summary>
    ''' <param name="strWhere">检查规则(零部件属性条件)</param>
    ''' <returns>每行一个"编号 名称"；都有图文档时返回空字符串</returns>
    Public Shared Function CheckPartHasDoc(ByVal user As String, ByVal host As String, ByVal partId As String, ByVal partVer As Integer, ByVal strWhere As String, ByVal viewType As Integer) As String
        ' The report run fills pdm_bom_report for this user and host. A non-empty message from it
        ' is returned unchanged, and no check is done.
        Dim msg As String = New BRLReport().ExecPartReport(partId, partVer, user, "", "", True, viewType, 99, False, False, True, "", False, host)
        If msg <> "" Then
            Return msg
        End If
        ' strWhere is placed into the SQL text as it is, so it must be a valid condition on the
        ' preport, pmaster or partrevision columns. The band test requires every bit of viewType
        ' to be set: with viewType 3, a document flagged 1 alone does not count.
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetDbCommand("select distinct preport.pdm_report_subid,preport.pdm_report_subname from pdm_bom_report preport,pmaster,partrevision" & _
            " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id and preport.pdm_report_subver=partrevision.version" & _
            " and preport.pdm_report_user=@user and preport.pdm_report_host=@host and (" & strWhere & ")" & _
            " and not exists (select partid from parttodoc where parttodoc.partid=preport.pdm_report_subid and parttodoc.partversion=preport.pdm_report_subver" & _
            " and (parttodoc.viewtype band @viewtype)=@viewtype)")
        AccessDatabase.AddInParameter(cmd, "@user", DbType.String, CObj(user))
        AccessDatabase.AddInParameter(cmd, "@host", DbType.String, CObj(host))
        AccessDatabase.AddInParameter(cmd, "@viewtype", DbType.Int32, viewType)
        For Each row As DataRow In AccessDatabase.ExecuteDataSet(cmd).Tables(0).Rows
            ' The function name is the accumulator. With no rows it stays Nothing, which VB's =
            ' treats as equal to "".
            CheckPartHasDoc &= row(0).ToString & " " & row(1).ToString & vbCrLf
        Next
    End Function

End Class
