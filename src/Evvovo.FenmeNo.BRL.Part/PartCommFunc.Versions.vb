' Copies and reads part version data held in a relational database, using the shared
' AccessDatabase helper and BaseDataReader/BaseDataSet readers. CloneGrpOrFunPSM copies one named
' group's rows from one superior part version to another: its member rows, optionally its
' group-condition rows, and its condition rows. Before each insert it checks whether the target
' row already exists, so the target is filled in without duplicates. PartIncreateVer copies all
' part, group, group-member and document links of a version onto a new version number with
' INSERT…SELECT statements. The remaining functions read partrevision and pMaster for status,
' versions, holder and effect time, and look up which table a part property belongs to. Many
' queries branch on AccessDatabase.DatabaseType: for "sql" ids are compared as given, and
' otherwise both sides are upper-cased so matching ignores case.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class PartCommFunc

#Region "零件部分需要用到的函数"

    '功能：将某个零件包含的零件、组以及组包含的实例克隆到另一个零件中。
    '参数：iType 0 表示按不关心选项克隆实例，1 和组条件一起克隆
    '      oldSuperId 旧的零件BomCode
    '      oldSuperVer 旧版本
    '      newSuperId 复制后的新的零件BomCode
    '      newSuperVer 复制后的新的零件的版本
    '      strName  组名,如果为""克隆所有的组实例
    Public Shared Function CloneGrpOrFunPSM(ByVal iType As Integer, ByVal oldSuperId As String, ByVal oldSuperVer As Integer, ByVal newSuperId As String, ByVal newSuperVer As Integer, ByVal strName As String, ByVal viewtype As Integer) As Boolean
        Dim bSuccess As Boolean = False
        Dim sSql As String

        ' Any failure in a reader, a type conversion or an insert jumps to CloneError, which
        ' closes the open readers and returns False. Rows inserted before the failure are not
        ' undone by this method.
        On Error GoTo CloneError
        ' Selects the source member rows of the group named strName under the old part version and
        ' the given view type. Quotes inside values are doubled so they stay inside the SQL string
        ' literal.
        If AccessDatabase.DatabaseType = "sql" Then
            sSql = "select * from grouptopart" & " where superid='" & Replace(oldSuperId, "'", "''") & "'" _
                   & " and superver=" & oldSuperVer _
                   & " and name='" & Replace(strName, "'", "''") & "'" _
                   & " and (viewtype =" & viewtype & ")"
        Else
            sSql = "select * from grouptopart" & " where upper(superid)='" & Replace(UCase(oldSuperId), "'", "''") & "'" _
                   & " and superver=" & oldSuperVer _
                   & " and upper(name)='" & Replace(UCase(strName), "'", "''") & "'" _
                   & " and (viewtype=" & viewtype & ")"
        End If
        Dim drSub As BaseDataReader = New BaseDataReader(sSql)
        Dim drHadExisted As BaseDataReader
        ' For each source member, the code first looks for the same group and member under the new
        ' version and inserts only when none exists. Example: if the source group holds members A
        ' and B and the target already has A, only B is inserted, so running the clone again adds
        ' nothing.
        Do While drSub.Read
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = "select * from grouptopart" & " where superid='" & Replace(newSuperId, "'", "''") & "'" _
                       & " and superver=" & newSuperVer _
                       & " and name='" & Replace(strName, "'", "''") & "'" _
                       & " and subid='" & Replace(Trim(drSub("subId").ToString), "'", "''") & "'" _
                       & " and (viewtype =" & viewtype & ")"
            Else
                sSql = "select * from grouptopart" & " where upper(superid)='" & Replace(UCase(newSuperId), "'", "''") & "'" _
                       & " and superver=" & newSuperVer _
                       & " and upper(name)='" & Replace(UCase(strName), "'", "''") & "'" _
                       & " and upper(subid)='" & Replace(UCase(Trim(drSub("subId").ToString)), "'", "''") & "'" _
                       & " and (viewtype =" & viewtype & ")"
            End If

            drHadExisted = New BaseDataReader(sSql)
            If Not drHadExisted.HasRows Then
                ' The new row takes the target superid and superver and the strName text as given.
                ' It copies subver, funnum (as a Double, so fractional quantities survive), remark
                ' and viewtype from the source row. A null serial becomes 1, but a null SubVer or
                ' FunNum makes CInt/CDbl raise, which goes to CloneError.
                sSql = "insert into grouptopart (superid,superver,name,subid,subver,funnum,remark,serial,viewtype ) " _
                                    & " values('" & Replace(newSuperId, "'", "''") & "'," _
                                    & newSuperVer & ",'" _
                                    & Replace(strName, "'", "''") & "','" _
                                    & Replace(Trim(drSub("subId").ToString), "'", "''") & "'," _
                                    & CInt(drSub("SubVer")) & "," _
                                    & CDbl(drSub("FunNum")) & ",'" _
                                    & Replace(drSub("remark").ToString, "'", "''") & "'," _
                                    & CInt(IIf(IsDBNull(drSub("serial")), 1, drSub("serial"))) & "," _
                                    & CInt(drSub("Viewtype")) & ")"
                AccessDatabase.ExecuteNonQuery(sSql)
            End If
            ' Each existence reader is closed before the next source row is read, so only the
            ' outer reader stays open across iterations.
            drHadExisted.Close()
        Loop
        drSub.Close()

        ' The group-condition rows are copied only when iType is 1; with iType 0 the code goes
        ' straight to the cfgcondition copy below.
        If iType = 1 Then
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = "select * from cfggroupcondition" & " where superid='" & Replace(oldSuperId, "'", "''") & "'" _
                       & " and superver=" & oldSuperVer _
                       & " and name='" & Replace(strName, "'", "''") & "'" _
                       & " and (viewtype=" & viewtype & ")"
            Else
                sSql = "select * from cfggroupcondition" & " where upper(superid)='" & Replace(UCase(oldSuperId), "'", "''") & "'" _
                       & " and superver=" & oldSuperVer _
                       & " and upper(name)='" & Replace(UCase(strName), "'", "''") & "'" _
                       & " and (viewtype=" & viewtype & ")"
            End If
            '要考虑到实例对组的条件配置
            drSub = New BaseDataReader(sSql)
            Do While drSub.Read
                ' This existence check upper-cases ids on every database type and also matches the
                ' trimmed Condition text exactly. A member with several condition rows therefore
                ' gets each distinct condition copied once.
                sSql = "select * from cfggroupcondition" & " where upper(superid)='" & Replace(UCase(newSuperId), "'", "''") & "'" _
                             & " and superver=" & newSuperVer _
                             & " and upper(name)='" & Replace(UCase(strName), "'", "''") & "'" _
                             & " and upper(subid)='" & Replace(UCase(Trim(drSub("subId").ToString)), "'", "''") & "'" _
                             & " and condition='" & Replace(Trim(drSub("Condition").ToString), "'", "''") & "'" _
                             & " and (viewtype =" & viewtype & ")"
                drHadExisted = New BaseDataReader(sSql)
                If Not drHadExisted.HasRows Then
                    ' listNo and the trimmed Condition are carried over unchanged, so the order of
                    ' conditions within a member is kept at the target.
                    sSql = "insert into cfggroupcondition (superid,superver,name,subid,listno,condition,viewtype ) " _
                                            & " values('" & Replace(newSuperId, "'", "''") & "'," _
                                            & newSuperVer & ",'" _
                                            & Replace(strName, "'", "''") & "','" _
                                            & Replace(Trim(drSub("subId").ToString), "'", "''") & "'," _
                                            & CInt(drSub("listNo")) & ",'" _
                                            & Replace(Trim(drSub("Condition").ToString), "'", "''") & "'," _
                                            & CInt(drSub("Viewtype")) & ")"
                    AccessDatabase.ExecuteNonQuery(sSql)
                End If
                drHadExisted.Close()
            Loop
            drSub.Close()
        End If

        ' Condition rows for the group itself are stored with the group name in subid, and they
        ' are copied whatever iType is.
        If AccessDatabase.DatabaseType = "sql" Then
            sSql = "select * from cfgcondition" & " where superid='" & Replace(oldSuperId, "'", "''") & "'" _
                   & " and superver=" & oldSuperVer _
                   & " and subid='" & Replace(strName, "'", "''") & "'" _
                   & " and (viewtype=" & viewtype & ")"
        Else
            sSql = "select * from cfgcondition" & " where upper(superid)='" & Replace(UCase(oldSuperId), "'", "''") & "'" _
                   & " and superver=" & oldSuperVer _
                   & " and upper(subid)='" & Replace(UCase(strName), "'", "''") & "'" _
                   & " and (viewtype=" & viewtype & ")"
        End If
        drSub = New BaseDataReader(sSql)
        Do While drSub.Read
            ' A target row counts as present when its upper-cased condition text equals the
            ' trimmed, upper-cased source condition.
            sSql = "select * from cfgcondition" & " where upper(superid)='" & Replace(UCase(newSuperId), "'", "''") & "'" _
                         & " and superver=" & newSuperVer _
                         & " and upper(subid)='" & Replace(UCase(strName), "'", "''") & "'" _
                         & " and upper(condition)='" & Replace(UCase(Trim(drSub("Condition").ToString)), "'", "''") & "'" _
                         & " and viewtype=" & viewtype
            drHadExisted = New BaseDataReader(sSql)
            If Not drHadExisted.HasRows Then
                ' The Value column is copied only on the "sql" database type; on any other type a
                ' single space is written instead. Condition is inserted untrimmed, as read.
                sSql = "insert into cfgcondition (superid,superver,subid,listno,logicoperation,value,condition,viewtype ) " _
                                        & " values('" & Replace(newSuperId, "'", "''") & "'," _
                                        & newSuperVer & ",'" _
                                        & Replace(strName, "'", "''") & "'," _
                                        & CInt(drSub("listNo")) & ",'" _
                                        & Replace(Trim(drSub("LogicOperation").ToString), "'", "''") & "','" _
                                        & Replace(IIf(AccessDatabase.DatabaseType = "sql", drSub("Value"), " ").ToString, "'", "''") & "','" _
                                        & Replace(drSub("Condition").ToString, "'", "''") & "'," _
                                        & CInt(drSub("Viewtype")) & ")"
                AccessDatabase.ExecuteNonQuery(sSql)
            End If
            drHadExisted.Close()
        Loop
        drSub.Close()

        ' Returning here keeps the success path from falling through into the error handler below.
        Return True
CloneError:
        ' drHadExisted is still Nothing if the failure happened before the first existence query,
        ' so both readers are checked before closing.
        If drSub IsNot Nothing Then drSub.Close()
        If drHadExisted IsNot Nothing Then drHadExisted.Close()
        Return False
    End Function

    '功能：查找零件是否作废
    '参数：partId 零件标识
    Public Shared Function IsDisused(ByVal partId As String) As Boolean

        Dim bSuccess As Boolean = False
        Dim sSql As String

        ' Reads id and status pairs across all revisions of the part, and only the first row
        ' returned is examined. If revisions carry different statuses, the answer depends on which
        ' row the database returns first.
        If AccessDatabase.DatabaseType = "sql" Then
            sSql = "select distinct(id),status" _
                & " from partrevision where id='" & Replace(partId, "'", "''") & "'"
        Else
            sSql = "select distinct(id),status" _
                & " from partrevision where upper(id)='" & Replace(UCase(partId), "'", "''") & "'"
        End If
        Dim dr As BaseDataReader = New BaseDataReader(sSql)
        If dr.Read Then
            '如果是作废
            If CShort(dr("Status")) = 16 Then
                dr.Close()
                bSuccess = True
            Else
                dr.Close()
                bSuccess = False
            End If
        Else
            ' A part with no revision rows is reported as not disused.
            dr.Close()
            bSuccess = False
        End If

        Return bSuccess
    End Function
    ''' <summary>
    ''' 零件升版
    ''' </summary>
    ''' <param name="partId">零件标识</param>
    ''' <param name="partVer">零件原始版本</param>
    ''' <param name="newVer">升版对象的版本</param>
    ''' <returns></returns>
    Public Shared Function PartIncreateVer(ByVal partId As String, ByVal partVer As Integer, ByVal newVer As Integer) As Boolean
        ''获取零件属性
        Dim strPropertyName As String = ""
        ' g_GetPartProp is read as a 1-based collection. The loop builds a comma-terminated column
        ' list that is spliced in before viewtype; for example, parttopart properties qty and pos
        ' give "qty,pos,". The number property is left out because each INSERT below already names
        ' that column explicitly.
        For i As Integer = 1 To Define.g_GetPartProp.Count
            Dim classPrt As ClassProperty = CType(Define.g_GetPartProp.Item(i), ClassProperty)
            '只复制零件间关联的属性值（number 除外）
            If classPrt.Name <> "number" And classPrt.ClsId = "parttopart" Then
                strPropertyName = strPropertyName & classPrt.Name & ","
            End If
        Next

        Dim sSql As String
        Try
            ' Each of the four statements copies every row of partVer, keeping all columns except
            ' the version column, which becomes newVer. They run one by one, so if a later
            ' statement fails the earlier copies remain and the function returns False.
            If AccessDatabase.DatabaseType = "sql" Then

                ' On "sql" the quantity column is named number and is bracketed; in the "ora"
                ' branch the same data sits in pdmnumber.
                sSql = "insert into parttopart(superid,superver,subid,subver,[number],serial," & strPropertyName & "viewtype) " _
                           & " select superid," & newVer & ",subid,subver,number,serial," & strPropertyName & " viewtype " _
                           & " from parttopart where superid='" & Replace(partId, "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into parttogroup(superid,superver,name,[number],grouptype,Remark,serial,viewtype)" _
                       & " select superid," & newVer & ",name,number,grouptype,remark,serial,viewtype" _
                       & " from parttogroup where upper(superid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into grouptopart(superid,superver,name,subid,subver,funnum,Remark,serial,viewtype)" _
                       & " select superid," & newVer & ",name,subid,subver,funnum,remark,serial,viewtype" _
                       & " from grouptopart where upper(superid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into parttodoc (PartId,PartVersion,DocId,DocVersion,TypeName,DocCreater,DocName,viewtype) " _
                         & "select partid," & newVer & ",docid,docversion,typename,doccreater," _
                         & "docname,viewtype from parttodoc " _
                         & "where partid='" & Replace(partId, "'", "''") & "'"
                sSql += " and partversion=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)
            ElseIf AccessDatabase.DatabaseType = "ora" Then

                sSql = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial," & strPropertyName & "viewtype) " _
                           & " select superid," & newVer & ",subid,subver,pdmnumber,serial," & strPropertyName & " viewtype " _
                           & " from parttopart where upper(superid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into parttogroup (superid,superver,name,pdmnumber,grouptype,Remark,serial,viewtype)" _
                            & " select superid," & newVer & ",name,pdmnumber,grouptype,remark,serial,viewtype" _
                            & " from parttogroup where upper(superid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into grouptopart (superid,superver,name,subid,subver,funnum,Remark,serial,viewtype)" _
                            & " select superid," & newVer & ",name,subid,subver,funnum,remark,serial,viewtype" _
                            & " from grouptopart where upper(superid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and superver=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)

                sSql = "insert into parttodoc (PartId,PartVersion,DocId,DocVersion,TypeName,DocCreater,DocName,viewtype) " _
                         & " select partid," & newVer & ",docid,docversion,typename,doccreater," _
                         & "docname,viewtype from parttodoc where upper(partid)='" & Replace(UCase(partId), "'", "''") & "'"
                sSql += " and partversion=" & partVer
                AccessDatabase.ExecuteNonQuery(sSql)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '功能：根据创建时间获取零件有效版本
    '参数：partId 零件Id
    '      createTime 创建时间
    Public Shared Function GetPartEffVer(ByVal partId As String, ByVal createTime As String) As String

        Dim sSql As String
        ' Returns the highest version whose createtime is not later than createTime, with
        ' createTime formatted to minutes. Example: with revision 1 created at 10:00 and revision
        ' 2 at 12:00, a createTime of 11:30 gives "1".
        sSql = "select max(version) from partrevision" _
               & " where id='" & Replace(partId, "'", "''") & "'" _
               & " and createtime <=cdate('" & Replace(VB6.Format(createTime, "yyyy-MM-dd HH:mm"), "'", "''") & "')"
        Dim obj As Object = AccessDatabase.ExecuteScalar(CommandType.Text, sSql)
        ' MAX over no qualifying rows yields a single null, which becomes "0".
        If IsDBNull(obj) Then
            GetPartEffVer = "0"
        Else
            'cdate函数最大比较到分钟，所以将秒抹掉了
            GetPartEffVer = CStr(obj)
        End If
    End Function

    '可以直接参照CliProc中的GetPartHolder方法，不传入版本号就对了
    '为了照顾到配置的现在的一些查询，所有还是保留这个方法
    '功能：获取零件流到的目前人
    '参数：partId 零件唯一标识
    Public Shared Function GetPartNowHolder(ByVal partId As String) As String

        ' The id is compared exactly, with no database-type branch. An unknown part gives an empty
        ' string, and the holder text is trimmed.
        Dim sSql As String = "select Holder from pMaster where id='" & Replace(partId, "'", "''") & "'"
        Dim dr As New BaseDataReader(sSql)
        If dr.Read Then
            GetPartNowHolder = dr.Item(0).ToString.Trim
        Else
            GetPartNowHolder = ""
        End If
        dr.Close()
    End Function

    '功能：根据生效时间获取零件版本
    '参数：partId 零件唯一标识
    Public Shared Function GetPartEffectiveVer(ByVal partId As String, ByVal setTime As String) As String

        ' Works like GetPartEffVer but filters on effecttime, so a revision counts only once it is
        ' in effect at setTime. Returns "0" when none qualifies.
        Dim sSql As String = "select max(version) from partrevision" _
                             & " where id='" & Replace(partId, "'", "''") & "'" _
                             & " and effecttime <=cdate('" & Replace(VB6.Format(setTime, "yyyy-MM-dd HH:mm"), "'", "''") & "')"
        Dim obj As Object = AccessDatabase.ExecuteScalar(CommandType.Text, sSql)
        If IsDBNull(obj) Then
            GetPartEffectiveVer = "0"
        Else
            'cdate函数最大比较到分钟，所以将秒抹掉了
            GetPartEffectiveVer = CStr(obj)
        End If
    End Function


    '功能：获取零件最大版本
    '参数：partId 零件唯一标识
    Public Shared Function GetPartMaxVer(ByVal partId As String) As Integer
        Dim sSql As String = "select max(version) from partrevision" _
                             & " where id ='" & Replace(partId, "'", "''") & "'"
        Dim dr As New BaseDataReader(sSql)
        ' An aggregate always returns one row. When the part has no revisions, that row holds a
        ' null, and the result is then 0.
        If dr.Read() AndAlso Not IsDBNull(dr(0)) Then
            ' Left unassigned, the Integer function result stays 0. IsPartMaxVer relies on this
            ' value.
            GetPartMaxVer = CInt(dr(0))
        End If
        dr.Close()
    End Function
    ''' <summary>
    ''' 获取生效时间
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="partVer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPartCreateTime(ByVal partId As String, ByVal partVer As Integer) As String
        ' Reads effecttime, not a creation time, for the exact id and version given.
        Dim sSql As String = "select effecttime from partrevision where id='" & Replace(partId, "'", "''") & _
                             "' and version=" & partVer
        Dim dr As New BaseDataReader(sSql)
        If dr.Read Then
            '将该部件的版本生效时间转到前台
            If IsDBNull(dr("effecttime")) Then
                ' A missing row, a null value or an empty string all fall back to
                ' DelCommFunc.DatNow(), so callers always receive a time string.
                GetPartCreateTime = DelCommFunc.DatNow()
            Else
                ' IIf evaluates both branches, so DatNow is called even when effecttime is
                ' present; the chosen value is converted to String implicitly under Option Strict
                ' Off.
                GetPartCreateTime = IIf(CStr(dr("effecttime")) = "", DelCommFunc.DatNow(), dr("effecttime"))
            End If
        Else
            GetPartCreateTime = DelCommFunc.DatNow()
        End If
        dr.Close()
    End Function

    '功能：获得零件所有版本信息
    Public Shared Function GetPartAllVer(ByVal partId As String) As BaseDataSet
        Dim sSql As String
        Dim ds As BaseDataSet
        If AccessDatabase.DatabaseType = "sql" Then
            ' Joins each revision with its pmaster row to add name, attr and holder. Rows are
            ' ordered newest version first, so row 0 of the result is the latest revision.
            sSql = "select a.* ,b.name as name ,b.attr as attr,b.holder as holder from partrevision a ,pmaster b " & _
            "where a.id = '" & Replace(partId, "'", "''") & "'"
            sSql += " and a.id=b.id order by a.id,a.version desc"
        Else
            sSql = "select a.* ,b.name as name ,b.attr as attr,b.holder as holder from partrevision a ,pmaster b" & _
            " where upper(a.id) = '" & Replace(UCase(partId), "'", "''") & "'"
            sSql += " and a.id=b.id order by a.id,a.version desc"
        End If
        ' The data set is named "part", and that name is what callers see as the table name.
        ds = New BaseDataSet("part")
        ds.DbSelectFullSql(sSql, BaseDataSet.SelectType.Normal)
        GetPartAllVer = ds
    End Function

    '功能：获取零件的所有版本
    Public Shared Function GetPartVerCollection(ByVal partId As String) As Collection
        '获取所有版本
        Dim sSql As String = "select version from partrevision where id='" & Replace(partId, "'", "''") & _
                "' order by version"
        Dim dr As New BaseDataReader(sSql)
        Dim col As New Collection
        Do While dr.Read
            col.Add(dr("version"))
        Loop
        dr.Close()
        Return col
    End Function

    '功能：判断零件的版本是否为零件的最新版本
    Public Shared Function IsPartMaxVer(ByVal partId As String, ByVal ver As String) As Boolean
        '获取零件的最大版本
        Dim strMaxVer As String = GetPartMaxVer(partId).ToString
        ' The comparison is between strings. A ver of "3" matches a maximum of 3, but "03" or " 3"
        ' do not. A part with no revisions has maximum 0, so a ver of "0" returns True.
        If strMaxVer = ver Then
            IsPartMaxVer = True
        Else
            IsPartMaxVer = False
        End If
    End Function
    ''' <summary>
    ''' 判断属性归属于零件还是关联关系
    ''' </summary>
    ''' <param name="propName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CheckPropType(ByVal propName As String) As String
        Dim propType As String = ""
        ' Scans every property entry, and the last entry with this exact name and a recognised
        ' ClsId decides the result. ClsId is compared lower-cased, and "" is returned when the
        ' name is absent or its ClsId is neither table.
        For j As Integer = 1 To Define.g_GetPartProp.Count
            If CType(Define.g_GetPartProp.Item(j), ClassProperty).Name = propName Then
                If LCase(CType(Define.g_GetPartProp.Item(j), ClassProperty).ClsId) = "parttopart" Then
                    propType = "parttopart"
                ElseIf LCase(CType(Define.g_GetPartProp.Item(j), ClassProperty).ClsId) = "partrevision" Then
                    propType = "partrevision"
                End If
            End If
        Next

        Return propType
    End Function
#End Region

End Class
