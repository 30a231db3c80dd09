' Looks up parts for the part module. GenerateTempTable walks the super/sub structure upward from
' one part revision, and the smaller functions each run one query: released revisions, a part's
' type, its workspace documents and its sub parts. GenerateTempTable is the only one that holds
' its own connection and transaction. It builds two scratch tables, fills U layer by layer,
' flattens the chains that survive into O, returns O joined with partrevision, and hands product
' links back through colProduct. AccessDatabase.DatabaseType picks the SQL dialect, with "sql"
' taking the # temp-table and + concatenation branch.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Common.Global
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.ClassProp

Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class PartCommFunc
    '描述：从试图物料练习生存查询临时表，配置单查询时使用
    Public Shared Function GenerateTempTable(ByVal bHigh As Boolean, ByVal bSingle As Boolean, _
        ByVal partId As String, ByVal ver As Integer, _
        ByVal viewType As Integer, ByRef colProduct As Collection) As BaseDataSet
        '上下结构
        ' superId,superVer,subId,subVer,partNum,level
        Dim colResult As New Collection
        Dim arrTemp(1) As String
        Dim sqlstr As String
        Dim Dc_BaseDc As DbConnection
        Dim dr As BaseDataReader
        Dim ds As BaseDataSet
        Dim i, level As Integer
        Dim rel As String
        Dim arr() As String
        Dim arr2() As String
        Dim tableNameO, tableNameU As String
        ' Every statement below runs on the one transaction started here, so the temp tables, the
        ' layer inserts and the final select all see each other's rows. The Finally block closes
        ' this connection on every path.
        Dc_BaseDc = AccessDatabase.CreateConnection
        Dc_BaseDc.Open()
        Dim transaction As DbTransaction = Dc_BaseDc.BeginTransaction
        ' partId is placed inside SQL literals below, so its single quotes are doubled once here.
        ' ver and viewType are integers and go in unquoted.
        partId = Replace(partId, "'", "''")
        Try

            '建立临时结构表
            If AccessDatabase.DatabaseType = "sql" Then
                ' O holds the flattened result: one row per part in a chain, with its level in
                ' that chain and the id and version of the entry above it. The "sql" branch uses #
                ' temp tables. The other branch creates ordinary tables suffixed with the current
                ' user, which is why those tables are dropped explicitly later.
                sqlstr = "create table #tempO(o_id varchar(64),o_version int,o_level int,o_number float null, o_remark varchar(256) null,o_superid varchar(64) null, o_superver int null)"
                tableNameO = "#tempO"
            Else
                sqlstr = "create table tempO" & g_PdmSystem.CurUser & "(o_id varchar(64),o_version int,o_level int,o_number float null, o_remark varchar(256) null,o_superid varchar(64) null, o_superver int null)"
                tableNameO = "tempO" & g_PdmSystem.CurUser
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
            If AccessDatabase.DatabaseType = "sql" Then
                ' U holds super/sub links. delFlag marks the layer state (0 = just added, 1 =
                ' being expanded, 2 = done), and u_rel holds the path from the link's super part
                ' down to partId as id@@ver pairs joined by &&.
                sqlstr = "create table #tempU(u_superid varchar(64),u_superver int,u_subid varchar(64),u_subver int,u_number float,u_remark varchar(256),u_level int,delFlag int,u_rel varchar(1000))"
                tableNameU = "#tempU"
            Else
                sqlstr = "create table tempU" & g_PdmSystem.CurUser & "(u_superid varchar(64),u_superver int,u_subid varchar(64),u_subver int,u_number float,u_remark varchar(256),u_level int,delFlag int,u_rel varchar(1000))"
                tableNameU = "tempU" & g_PdmSystem.CurUser
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
            '生成u表
            '加一层
            level = 1
            ' Layer 1 takes every link whose sub is exactly partId/ver. With bHigh the super
            ' revision must also appear in v_TempV (pid/ver); without it, any super in the view
            ' qualifies. u_rel starts as two pairs: for example, super A ver 1 over partId P ver 3
            ' gives A@@1&&P@@3.
            If bHigh Then
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, Rtrim(v.superId) +'@@' + cast(v.superVer as varchar(2)) + '&&' + Rtrim(v.subID) + '@@' + cast(v.SubVer as varchar(2)) " & _
                        " from v_TempP v,v_TempV t where v.subid='" & partId & "' and v.subver=" & ver & " and t.pid=v.superid and t.ver=v.superver and v.viewtype=" & viewType
                Else
                    sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || Rtrim(v.subID) || '@@' || cast(v.SubVer as varchar(2)) " & _
                        " from v_TempP v,v_TempV t where v.subid='" & partId & "' and v.subver=" & ver & " and t.pid=v.superid and t.ver=v.superver and v.viewtype=" & viewType
                End If
            Else
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, Rtrim(v.superId) +'@@' + cast(v.superVer as varchar(2)) + '&&' + Rtrim(v.subID) + '@@' + cast(v.SubVer as varchar(2)) " & _
                        " from v_TempP v where v.subid='" & partId & "' and v.subver=" & ver & " and v.viewtype=" & viewType
                Else
                    sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || Rtrim(v.subID) || '@@' || cast(v.SubVer as varchar(2)) " & _
                        " from v_TempP v where v.subid='" & partId & "' and v.subver=" & ver & " and v.viewtype=" & viewType
                End If
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
            ' The same layer-1 search is repeated against v_TempG, which filters on tviewtype
            ' instead of viewtype. Rows from both sources land in U with delFlag 0.
            If bHigh Then
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, Rtrim(v.superId) +'@@' + cast(v.superVer as varchar(2)) + '&&' + Rtrim(v.subID) + '@@' + cast(v.SubVer as varchar(2)) " & _
                        " from v_TempG v,v_TempV t where v.subid='" & partId & "' and v.subver=" & ver & " and t.pid=v.superid and t.ver=v.superver and v.tviewtype=" & viewType
                Else
                    sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || Rtrim(v.subID) || '@@' || cast(v.SubVer as varchar(2)) " & _
                        " from v_TempG v,v_TempV t where v.subid='" & partId & "' and v.subver=" & ver & " and t.pid=v.superid and t.ver=v.superver and v.tviewtype=" & viewType
                End If
            Else
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, Rtrim(v.superId) +'@@' + cast(v.superVer as varchar(2)) + '&&' + Rtrim(v.subID) + '@@' + cast(v.SubVer as varchar(2)) " & _
                        " from v_TempG v where v.subid='" & partId & "' and v.subver=" & ver & " and v.tviewtype=" & viewType
                Else
                    sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number ,u_remark ,u_level ,delFlag,u_rel )" & _
                        " select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || Rtrim(v.subID) || '@@' || cast(v.SubVer as varchar(2)) " & _
                        " from v_TempG v where v.subid='" & partId & "' and v.subver=" & ver & " and v.tviewtype=" & viewType
                End If
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)

            ' With bSingle only the direct supers are kept. Otherwise the loop climbs one layer
            ' per pass until a pass finds nothing new or the level cap is reached.
            If bSingle = False Then
                Do
                    '递归
                    dr = New BaseDataReader("select * from " & tableNameU & " where delFlag=0", transaction)
                    If Not dr.HasRows Then
                        dr.Close()
                        Exit Do
                    End If
                    dr.Close()
                    ' Depth cap: level is tested before it is incremented, so the last pass
                    ' inserts level 11 and the next pass exits, giving at most 11 layers of
                    ' supers.
                    If level > 10 Then Exit Do
                    '上一层已完成,下面加入该层的零件
                    level = level + 1
                    '标示上一层已经查询
                    AccessDatabase.ExecuteNonQuery("update " & tableNameU & " set delflag=1 where delflag=0", transaction)
                    ' Next layer from v_TempP: each link whose sub id equals the super id of a
                    ' delFlag 1 row, matched by id alone. Its u_rel is the new super's pair
                    ' prepended to that row's path, e.g. Z@@2 over A@@1&&P@@3 gives
                    ' Z@@2&&A@@1&&P@@3. With bHigh, the v_TempV filter applies as in layer 1.
                    If bHigh Then
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                                "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, " & _
                                "Rtrim(v.superId) + '@@' +cast(v.superVer as varchar(2)) + '&&' + u.u_rel" & _
                                " from v_TempP v,#tempU u,v_TempV t where v.subid=u.u_superid  and u.delflag=1 and t.pid=v.superid and t.ver=v.superver" & _
                                " and v.viewtype=" & viewType
                        Else
                            sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                                "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, " & _
                                "Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || u.u_rel" & _
                                " from v_TempP v," & tableNameU & " u,v_TempV t where v.subid=u.u_superid  and u.delflag=1 and t.pid=v.superid and t.ver=v.superver" & _
                                " and v.viewtype=" & viewType
                        End If
                    Else
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                             "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, " & _
                             "Rtrim(v.superId) + '@@' +cast(v.superVer as varchar(2)) + '&&' + u.u_rel" & _
                                " from v_TempP v,#tempU u where v.subid=u.u_superid  and u.delflag=1 and v.viewtype=" & viewType
                        Else
                            sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                              "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, " & _
                              "Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || u.u_rel" & _
                              " from v_TempP v," & tableNameU & " u where v.subid=u.u_superid  and u.delflag=1 and v.viewtype=" & viewType
                        End If
                    End If
                    AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
                    ' The same step runs against v_TempG with tviewtype, so both sources
                    ' contribute to each layer.
                    If bHigh Then
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                                "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, " & _
                                "Rtrim(v.superId) + '@@' +cast(v.superVer as varchar(2)) + '&&' + u.u_rel" & _
                                " from v_TempG v,#tempU u,v_TempV t where v.subid=u.u_superid  and u.delflag=1 and t.pid=v.superid and t.ver=v.superver" & _
                                " and v.tviewtype=" & viewType
                        Else
                            sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                                "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, " & _
                                "Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || u.u_rel" & _
                                " from v_TempG v," & tableNameU & " u,v_TempV t where v.subid=u.u_superid  and u.delflag=1 and t.pid=v.superid and t.ver=v.superver" & _
                                " and v.tviewtype=" & viewType
                        End If
                    Else
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlstr = "insert into #tempU(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                              "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.number,v.remark," & level & ",0, " & _
                              "Rtrim(v.superId) + '@@' +cast(v.superVer as varchar(2)) + '&&' + u.u_rel" & _
                              " from v_TempG v,#tempU u where v.subid=u.u_superid  and u.delflag=1 and v.tviewtype=" & viewType
                        Else
                            sqlstr = "insert into " & tableNameU & "(u_superid ,u_superver ,u_subid ,u_subver ,u_number,u_remark ,u_level, " & _
                            "delFlag,u_rel) select v.superid,v.superver,v.subid,v.subver,v.pdmnumber,v.remark," & level & ",0, " & _
                            "Rtrim(v.superId) || '@@' || cast(v.superVer as varchar(2)) || '&&' || u.u_rel" & _
                            " from v_TempG v," & tableNameU & " u where v.subid=u.u_superid  and u.delflag=1 and v.tviewtype=" & viewType
                        End If
                    End If
                    AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
                    '上一层已经查询完成,设置flag=2
                    '设置rel为空
                    AccessDatabase.ExecuteNonQuery("update " & tableNameU & " set u_rel='' where delflag=1 and " & _
                        "(u_superid in (select u_subid from " & tableNameU & " where delflag=0))", transaction)
                    ' The update just above blanks u_rel on expanded rows that now have a super
                    ' above them, because their path lives on inside the longer path of the new
                    ' row; rows that found no super keep theirs. This update then retires the
                    ' expanded layer, so the next pass joins only the rows just added.
                    AccessDatabase.ExecuteNonQuery("update " & tableNameU & " set delflag=2 where delflag=1", transaction)
                Loop
            End If
            ' Only rows that still carry a path are read, i.e. the complete chains from a topmost
            ' super down to partId. The other dialect compares against a single space instead of
            ' an empty string.
            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "select * from " & tableNameU & " where u_rel<>''"
            Else
                sqlstr = "select * from " & tableNameU & " where u_rel<>' '"
            End If
            dr = New BaseDataReader(sqlstr, transaction)
            While dr.Read
                ' Flattening example: A@@1&&B@@2&&P@@3 yields the entries (A,1,0,-,-), (B,2,1,A,1)
                ' and (P,3,2,B,2). Each entry holds id, version, position from the top of the
                ' chain, then the id and version of the entry added just before it.
                rel = Trim(dr("u_rel").ToString)
                '解析rel插入o表
                arr = Split(rel, "&&")
                For i = 0 To UBound(arr)
                    arr2 = Split(arr(i), "@@")
                    ' ReDim Preserve widens the two-item id/version split to five slots. Slots 3
                    ' and 4 stay empty unless an earlier entry exists.
                    ReDim Preserve arr2(4)
                    arr2(2) = i
                    If colResult.Count > 0 Then
                        arr2(3) = CType(colResult(colResult.Count), String())(0)
                        arr2(4) = CType(colResult(colResult.Count), String())(1)
                    End If
                    colResult.Add(arr2)
                Next
                '在u里面，i和superid关联
                arr2 = New String(4) {}
                ' An empty five-slot entry closes each chain, so the first entry of the next chain
                ' takes empty values as its super id and version instead of the previous chain's
                ' last part. This separator is itself written to O by the next loop.
                colResult.Add(arr2)
            End While
            dr.Close()
            ' Each collected entry becomes one O row, with every value quoted as a string literal
            ' after its single quotes are doubled. VB Collection indexes start at 1.
            For i = 1 To colResult.Count
                '元素个数=当前层的大小
                '将其写到o表中
                sqlstr = "insert into " & tableNameO & " (o_id,o_version,o_level,o_superid,o_superver) " & _
                    "values( '" & Replace(CType(colResult(i), String())(0), "'", "''") & "','" & Replace(CType(colResult(i), String())(1), "'", "''") & "','" & Replace(CType(colResult(i), String())(2), "'", "''") & "','" & _
                    Replace(CType(colResult(i), String())(3), "'", "''") & "','" & Replace(CType(colResult(i), String())(4), "'", "''") & "') "
                AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
            Next
            ' Quantity and remark are copied from the U link that matches the O row's id, super id
            ' and super version.
            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "update " & tableNameO & " set o_number=u_number,o_remark=u_remark from " & _
                   tableNameO & " o," & tableNameU & " u where o.o_id=u.u_subid " & _
                   " and o.o_superid=u.u_superid and o.o_superver=u.u_superver"
            Else
                ' This branch has no UPDATE ... FROM, so each column takes a correlated subquery,
                ' and rownum=1 takes the first match when several U links share the same key.
                sqlstr = "update " & tableNameO & " o set o_number=(select u_number from " & _
                     tableNameU & " u where o.o_id=u.u_subid " & _
                     " and o.o_superid=u.u_superid and o.o_superver=u.u_superver and rownum=1)," & _
                     "o_remark=(select u_remark from " & tableNameU & " u where o.o_id=u.u_subid " & _
                     " and o.o_superid=u.u_superid and o.o_superver=u.u_superver and rownum=1)"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr, 0, transaction)
            '查找所有产品表的零件
            If AccessDatabase.DatabaseType = "sql" Then
                ' Supers on the kept chains that appear in producttopart for this view are
                ' reported as products. Because only rows with a non-empty path are read, each is
                ' the topmost super of its chain.
                sqlstr = "select u.*,p.* from " & tableNameU & " u,producttopart p where u.u_rel<>'' and p.partid=u.u_superid" & " and p.viewtype=" & viewType
            Else
                sqlstr = "select u.*,p.* from " & tableNameU & " u,producttopart p where u.u_rel<>' ' and p.partid=u.u_superid" & " and p.viewtype=" & viewType
            End If
            dr = New BaseDataReader(sqlstr, transaction)
            While dr.Read
                ' ReDim gives a fresh two-item array for each row; reusing one array would make
                ' every entry in colProduct refer to the same, last-written pair. colProduct must
                ' already be a Collection from the caller, since only Add is called on it.
                ReDim arrTemp(1)
                arrTemp(0) = Trim(dr("prdid").ToString)
                arrTemp(1) = Trim(dr("u_superid").ToString)
                colProduct.Add(arrTemp)
            End While
            dr.Close()

            ' The result is the O rows joined to partrevision on id and version. It is loaded into
            ' a dataset before the scratch tables are dropped and the transaction is committed.
            sqlstr = "select * from " & tableNameO & " o,partrevision p where o.o_id=p.id and o.o_version=p.version"
            ds = New BaseDataSet("temp")
            ds.DbSelectFullSql(sqlstr, transaction)
            AccessDatabase.ExecuteNonQuery("drop table " & tableNameU & "", transaction)
            AccessDatabase.ExecuteNonQuery("drop table " & tableNameO & "", transaction)
            transaction.Commit()
        Catch ex As Exception
            ' On failure, only the per-user tables of the other dialect are dropped, each inside
            ' its own Try so that a missing table does not block the other drop or the rollback.
            ' The # tables belong to the session.
            If AccessDatabase.DatabaseType <> "sql" Then
                Try
                    AccessDatabase.ExecuteNonQuery("drop table " & tableNameU & "", transaction)
                Catch
                End Try
                Try
                    AccessDatabase.ExecuteNonQuery("drop table " & tableNameO & "", transaction)
                Catch
                End Try
            End If
            ' Rollback undoes the inserts, and then the original exception is rethrown, so the
            ' caller never receives a partly built ds.
            transaction.Rollback()
            Throw (ex)
        Finally
            Dc_BaseDc.Close()
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' 查询零件
    ''' </summary>
    ''' <param name="sqlSelect">前置Select语句</param>
    ''' <param name="sqlWhere">后置Where条件</param>
    ''' <returns>零件DataTable(PartRevision表，英文字段)</returns>
    ''' <remarks>根据传入的SQL字符串查询零件，Where语句由两部分组成，第一部分查询附加的视图信息，第二部分由传入的Where条件组成</remarks>
    Public Shared Function PartQuery(ByVal sqlSelect As String, ByVal sqlWhere As String) As DataTable
        Dim sqlstr As String
        Dim dt As DataTable
        ' The fixed filter keeps a revision when attr bit 1 is clear and status is 1, or when the
        ' bit is set and status is 2. AND binds tighter than OR, and the outer parentheses make
        ' the appended " and " & sqlWhere apply to both cases. Ids are compared in upper case on
        ' both sides.
        sqlstr = sqlSelect & " FROM PartRevision INNER JOIN PMaster ON upper(PartRevision.id) = upper(PMaster.id) " & _
          " WHERE (((PMaster.attr band 1) = 0) AND (PartRevision.status = 1) OR " & _
          "((PMaster.attr band 1) = 1) AND (PartRevision.status = 2)) and " & sqlWhere
        ' With no caller condition the string ends in "and ", so the last four characters are cut,
        ' leaving the fixed filter and a trailing space. sqlSelect must supply the select keyword
        ' and column list, because it is joined directly before FROM.
        If sqlWhere = "" Then
            sqlstr = Left(sqlstr, Len(sqlstr) - 4)
        End If
        Dim dataSet As New BaseDataSet("part")
        dataSet.DbSelectFullSql(sqlstr)
        ' Only the first table of the dataset is returned.
        dt = dataSet.Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取零件类型
    ''' </summary>
    ''' <param name="partId">零件系统编号</param>
    ''' <returns>零件类型名称</returns>
    ''' <remarks>获取零件类型，该函数不是获取类型的编码，而是取得类型的中文显示名称，下同</remarks>
    Public Shared Function GetPartClass(ByVal partId As String) As String
        Dim sqlstr As String
        ' No version filter is applied, so when an id has several revisions, the type of whichever
        ' row the reader returns first is used. An unknown id gives an empty string.
        sqlstr = "select type from partrevision where id = '" & Replace(partId, "'", "''") & "'"
        Dim dr As New BaseDataReader(sqlstr)
        If dr.HasRows Then
            dr.Read()
            GetPartClass = dr("type")
        Else
            GetPartClass = ""
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' 获取零件的工作区文档信息
    ''' </summary>
    ''' <param name="partId">零件系统编号</param>
    ''' <param name="partVer">零件版本，和界面显示相反，版本号越够意味着越新</param>
    ''' <returns>文档系统编号、文档名称和文档版本</returns>
    ''' <remarks>获取工作区文档信息集合，返回的是一个集合</remarks>
    Public Shared Function GetPartWorkspaceDoc(ByVal partId As String, ByVal partVer As String) As Collection
        Dim sqlstr As String
        Dim dr As BaseDataReader
        Dim colPartDoc As New Collection
        ' Documents linked to this part revision in the current view are kept only when the
        ' current user owns the matching workspace entry; owner is compared in upper case. partVer
        ' goes through CInt, so a non-numeric version throws before any query runs.
        sqlstr = "select p.docid,p.typename,w.rev as docversion from parttodoc as p join pdmworkspace as w on " & _
            "(p.docid=w.oid and p.typename=w.type) where partid='" & Replace(partId, "'", "''") & "' and partversion=" & CInt(partVer) & " and upper(w.owner)='" & Replace(UCase(g_PdmSystem.CurUser), "'", "''") & "'" & _
            " and p.viewtype = " & g_View.CurViewValue

        dr = New BaseDataReader(sqlstr)
        While dr.Read
            ' Each row becomes its own Collection holding document id, type name and workspace
            ' revision at indexes 1 to 3. No matching rows gives an empty outer Collection.
            Dim colSingleFile As New Collection
            colSingleFile.Add(dr(0))
            colSingleFile.Add(dr(1))
            colSingleFile.Add(dr(2))
            colPartDoc.Add(colSingleFile)
        End While
        dr.Close()
        Return colPartDoc
    End Function
    ''' <summary>
    ''' 获取某一零件的副本列表
    ''' </summary>
    ''' <param name="superId">副本对应的零件系统编号</param>
    ''' <param name="superVer">副本对应的零件版次序号</param>
    ''' <param name="viewType">所在视图</param>
    ''' <returns>副本系统编号集合</returns>
    ''' <remarks>获取零件的所有副本信息集合，返回的是一个集合</remarks>
    Public Shared Function GetPartSub(ByVal superId As String, ByVal superVer As Integer, ByVal viewType As Integer) As Collection
        Dim sqlstr As String
        Dim dr As BaseDataReader
        Dim colSubId As Collection
        ' The "sql" branch compares superid as stored. The other branch upper-cases both the
        ' column and the value, so its match ignores case.
        If AccessDatabase.DatabaseType = "sql" Then
            sqlstr = "select subid from parttopart where superid='" & Replace(superId, "'", "''") & "'" & " and superver=" & superVer & " and (viewtype=" & viewType & ")"
        Else
            sqlstr = "select subid from parttopart where upper(superid)='" & Replace(UCase(superId), "'", "''") & "'" & " and superver=" & superVer & " and (viewtype=" & viewType & ")"
        End If
        colSubId = New Collection
        dr = New BaseDataReader(sqlstr)
        While dr.Read
            ' Sub ids are trimmed and added in reader order. Duplicates in parttopart are kept,
            ' and an empty Collection means no subs were found.
            colSubId.Add(Trim(dr("subid").ToString))
        End While
        dr.Close()
        Return colSubId
    End Function
    ''' <summary>
    '''  判断某一零件是否存在副本
    ''' </summary>
    ''' <param name="superId">副本对应的零件系统编号</param>
    ''' <param name="superVer">副本对应的零件版次序号</param>
    ''' <param name="viewType">所在视图</param>
    ''' <returns>存在副本返回True，不存在副本返回False</returns>
    ''' <remarks>存在副本返回True，不存在副本返回False</remarks>
    Public Shared Function IsExistSubPart(ByVal superId As String, ByVal superVer As Integer, ByVal viewType As Integer) As Boolean
        Dim sqlstr As String
        Dim dr As BaseDataReader
        ' Uses the same query as GetPartSub but only asks whether any row exists, without reading
        ' one.
        If AccessDatabase.DatabaseType = "sql" Then
            sqlstr = "select subid from parttopart where superid='" & Replace(superId, "'", "''") & "'" & " and superver=" & superVer & " and (viewtype=" & viewType & ")"
        Else
            sqlstr = "select subid from parttopart where upper(superid)='" & Replace(UCase(superId), "'", "''") & "'" & " and superver=" & superVer & " and (viewtype=" & viewType & ")"
        End If
        dr = New BaseDataReader(sqlstr)
        If dr.HasRows Then
            IsExistSubPart = True
        Else
            IsExistSubPart = False
        End If
        dr.close()
    End Function

End Class
