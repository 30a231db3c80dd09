' Keeps a per-owner workspace table, pdmworkspace, whose rows are keyed by oid, numeric rev and
' type, and adds three data-set classes that expose columns of state tables. PdmWorkSpace builds
' SQL text by hand. Values pass through SqlValue and a table name through SqlName. Writes go
' through AccessDatabase, and reads go through BaseDataReader or BaseDataSet. Most writes first
' test for a matching row with a reader and close that reader before running the write.
' StateableState, StateDef and StateTransform each bind the base set to one table and read or
' write the row at the base set's CurrentRow.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
''' <summary>
''' 工作空间-控制集
''' </summary>
Public Class PdmWorkSpace
    Private Const moduleName As String = "Class.pdmWorkspace" '---local Constant for MessageBox
    Private Const meclsid As String = "pdmWorkspace"

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, so a'b becomes
    ''' a''b.
    ''' </summary>
    Private Shared Function SqlValue(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Brackets each dot-separated part and doubles any closing bracket inside it, so dbo.x]y
    ''' becomes [dbo].[x]]y]. A value with no dot gives one bracketed name.
    ''' </summary>
    Private Shared Function SqlName(ByVal value As String) As String
        Dim parts As String() = value.Split("."c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = "[" & Replace(parts(i), "]", "]]") & "]"
        Next
        Return String.Join(".", parts)
    End Function

    ''' <summary>
    ''' 增加一个对象到工作空间
    ''' </summary>
    ''' <param name="oid">对象标识</param>
    ''' <param name="rev">版本</param>
    ''' <param name="objType">对象类型：如"l"(零件)，"doc"(文档)</param>
    ''' <param name="name">对象名称</param>
    ''' <param name="owner">所属用户</param>
    ''' <returns>操作是否成功</returns>
    Public Function AddNew(ByVal oid As String, ByVal rev As String, ByVal objType As String, Optional ByVal name As String = "", Optional ByVal owner As String = "", Optional ByVal remark As String = "", Optional ByVal relatedWkf As Boolean = False) As Boolean
        ' An empty name is replaced by a resource text before delegating. Passing an empty
        ' createTime makes the full overload stamp the current time.
        If name = "" Then
            name = ResourceComm.GetResourceInfo("C_ObjectNameUnDetermined")
        End If
        AddNew = AddNew(oid, rev, objType, name, owner, remark, relatedWkf, "")
    End Function

    Public Function AddNew(ByVal oid As String, ByVal rev As String, ByVal objType As String, ByVal name As String, ByVal owner As String, ByVal remark As String, ByVal relatedWkf As Boolean, ByVal createTime As String) As Boolean
        ' Inserts only when no row with the same oid, numeric rev and type exists. An existing row
        ' is left untouched and the call still returns True. Any exception, from either the lookup
        ' or the insert, gives False.
        Try
            ' Val turns rev into a number, so "2" and "2.0" both become 2 and match the same row,
            ' while non-numeric text such as "A" becomes 0.
            Dim sSql As String = "select * from pdmworkspace where oid='" & SqlValue(oid) & "' and " & _
            "rev=" & Val(rev) & " and type='" & SqlValue(objType) & "'"

            Dim dbReadr As New BaseDataReader(sSql)

            If createTime = "" Then
                createTime = DatNow()
            End If
            ' The reader is closed in both branches, and before the insert runs.
            If Not dbReadr.HasRows Then
                dbReadr.Close()
                sSql = "insert into pdmworkspace(oid,rev,type,name,owner,createtime,status,remark) values('" & _
                SqlValue(oid) & "'," & Val(rev) & ",'" & SqlValue(objType) & "','" & SqlValue(name) & "','" & _
                SqlValue(owner) & "','" & SqlValue(createTime) & "'," & CInt(IIf(relatedWkf, 3, PDMGlobal.pdmWkfMetaStatus.InWorkspace)) & ", '" & _
                SqlValue(IIf(IsDBNull(remark) Or IsNothing(remark), "", remark).ToString()) & "')"
                AccessDatabase.ExecuteNonQuery(sSql)
            Else
                dbReadr.Close()
            End If
            AddNew = True
        Catch ex As Exception
            AddNew = False
        End Try

    End Function
    ''' <summary>
    ''' Deletes by oid, numeric version and type whether or not a row exists. There is no Try, so a
    ''' database error reaches the caller instead of producing False.
    ''' </summary>
    Public Function Delete(ByVal oid As String, ByVal version As String, ByVal objTypeName As String, Optional ByVal holder As String = "") As Boolean
        Dim sSql As String
        sSql = "delete  from pdmworkspace where oid='" & SqlValue(oid) & _
        "' and rev=" & Val(version) & " and type='" & SqlValue(objTypeName) & "'"


        AccessDatabase.ExecuteNonQuery(sSql)
        Delete = True

    End Function
    ''' <summary>
    ''' Sets status on every row of the oid/type pair, whatever its rev. With isSysObj it also sets
    ''' sysObjStatus on rows whose oid is a target of a pdmrelationship row whose source is this
    ''' oid.
    ''' </summary>
    Public Function UpdateStatus(ByVal oid As String, ByVal objTypeName As String, ByVal status As Integer, Optional ByVal isSysObj As Boolean = False, Optional ByVal sysObjStatus As Integer = 3) As Boolean
        Try
            Dim sSql As String = "select *  from pdmworkspace where oid='" & SqlValue(oid) & _
        "'  and type='" & SqlValue(objTypeName) & "'"
            Dim myReadr As New Data.BaseDataReader(sSql)

            If myReadr.HasRows Then
                myReadr.Close()
                ' Here status is written inside quotes, so status 2 becomes status='2'.
                sSql = "UPDATE pdmworkspace set status='" & status & "' where (oid='" & SqlValue(oid) & _
                "')  and (type='" & SqlValue(objTypeName) & "')"
                AccessDatabase.ExecuteNonQuery(sSql)
            Else
                myReadr.Close()
            End If

            ' The related updates run even when the first lookup found no row.
            If isSysObj Then
                ' Part-type targets are matched only to part-type workspace rows, and the next
                ' statement matches all other targets only to non-part rows.
                sSql = "UPDATE pdmworkspace Set status = " & sysObjStatus & " WHERE oid in (select target" & _
                " from pdmrelationship where source='" & SqlValue(oid) & "' and tartypename='" & _
                ResourceComm.GetResourceInfo("l") & "' ) and type='" & ResourceComm.GetResourceInfo("l") & "'"
                AccessDatabase.ExecuteNonQuery(sSql)
                sSql = "UPDATE pdmworkspace Set status = " & sysObjStatus & " WHERE oid " & " in (select target" & _
                " from pdmrelationship where source='" & SqlValue(oid) & "' and " & _
                "tartypename<>'" & ResourceComm.GetResourceInfo("l") & "' ) and type<>'" & ResourceComm.GetResourceInfo("l") & "'"
                AccessDatabase.ExecuteNonQuery(sSql)
            End If
            UpdateStatus = True
        Catch ex As Exception
            UpdateStatus = False
        End Try

    End Function

    ''' <summary>
    ''' Renames only the exact oid/rev/type row. It returns True whether or not that row existed,
    ''' and exceptions propagate to the caller.
    ''' </summary>
    Public Function UpdateName(ByVal oid As String, ByVal version As String, ByVal objTypeName As String, ByVal name As String) As Boolean
        Dim sSql As String = "select *  from pdmworkspace where oid='" & SqlValue(oid) & "' and rev=" & Val(version) & " and type='" & SqlValue(objTypeName) & "'"
        Dim myReadr As New Data.BaseDataReader(sSql)
        If myReadr.HasRows Then
            myReadr.Close()
            sSql = "UPDATE pdmworkspace set name='" & SqlValue(name) & "' where (oid='" & SqlValue(oid) & "') and (rev=" & Val(version) & ") and (type='" & SqlValue(objTypeName) & "')"
            AccessDatabase.ExecuteNonQuery(sSql)
        Else
            myReadr.Close()
        End If
        UpdateName = True
        Exit Function

    End Function

    ''' <summary>
    ''' A status of 0 means no status filter. For owner u1, status 0 gives where owner='u1' and
    ''' status 2 gives where owner='u1' and status=2. The clause is applied through DbSelect on a
    ''' set bound to pdmworkspace.
    ''' </summary>
    Public Function GetObjects(ByVal owner As String, Optional ByVal status As Integer = 0) As Data.BaseDataSet
        Dim strstatus As String
        If status = 0 Then
            strstatus = "where owner='" & SqlValue(owner) & "'"
        Else
            strstatus = "where owner='" & SqlValue(owner) & "' and status=" & status
        End If
        GetObjects = New BaseDataSet("pdmworkspace")
        GetObjects.DbSelect(strstatus, BaseDataSet.SelectType.Normal)
    End Function

    Public Function GetFullObjects(ByVal owner As String, ByVal clsId As String, ByVal clsName As String) As Data.BaseDataSet

        Dim sSql As String
        ' The query shape is chosen by clsId, compared case-insensitively.
        If LCase(clsId) = "workspace" Then
            ' Unions document rows, joined to pdmdocmaster on oid for non-part types, with part
            ' rows, joined to partrevision on id and version. The document rows carry class 'doc'
            ' and hasdoc '0'. The part rows carry the part resource text as class, and hasdoc is
            ' supplier or '0'. Results are sorted newest createtime first.
            sSql = "SELECT a.status as pdmstatus,a.name,a.type as pdmtype,a.rev,a.oid,a.createtime ,'doc' as class,b.EvvovoObjectId,'0' as  hasdoc " & _
           "FROM pdmWORKSPACE a,pdmdocmaster b WHERE a.oid = b.oid and a.owner='" & SqlValue(owner) & "' and a.type <> '" & ResourceComm.GetResourceInfo("l") & "' union SELECT a.status as pdmstatus,a.name," & _
           "b.type as pdmtype,a.rev,a.oid,a.createtime,'" & ResourceComm.GetResourceInfo("l") & "' as class,b.EvvovoObjectID,isnull(b.supplier,'0') as  hasdoc FROM pdmWORKSPACE a,partrevision b WHERE a.owner='" & SqlValue(owner) & "' and a.type = '" & ResourceComm.GetResourceInfo("l") & "' and a.oid = b.id and a.rev = b.version order by a.createtime desc"

        ElseIf LCase(clsId) = "partrevision" Then
            ' partrevision is joined on id and version, and clsName filters the workspace type.
            sSql = "SELECT a.*,b.oid,b.status as pdmstatus,b.type as pdmtype,b.rev FROM " & SqlName(clsId) & " a , pdmWORKSPACE b WHERE owner='" & SqlValue(owner) & "' and b.type='" & SqlValue(clsName) & "' and a.id=b.oid and a.version=b.rev"
        Else
            ' Any other clsId is used as a bracketed table name and joined on oid and version.
            sSql = "SELECT a.*,b.oid,b.status as pdmstatus,b.type as pdmtype,b.rev FROM " & SqlName(clsId) & " a , pdmWORKSPACE b WHERE owner='" & SqlValue(owner) & "' and b.type='" & SqlValue(clsName) & "' and a.oid=b.oid and a.version=b.rev"
        End If

        GetFullObjects = New BaseDataSet("pdmworkspace")
        ' DbSelectFullSql is given the whole statement, unlike GetObjects, which passes only a
        ' where clause.
        GetFullObjects.DbSelectFullSql(sSql, BaseDataSet.SelectType.Normal)
    End Function

    ''' <summary>
    ''' Collects {oid, rev, type} arrays for the owner's non-part workspace rows with status 2 that
    ''' parttodoc links to this part version and viewtype. The link is matched on docid only, so any
    ''' rev of a linked document qualifies. If nothing matches, the collection comes back empty.
    ''' </summary>
    Public Function GetSubDoc(ByVal PartID As String, ByVal partVer As Integer, ByVal owner As String, ByVal viewtype As Integer) As Collection
        GetSubDoc = New Collection
        Dim sSql As String = "select p.oid, p.rev,p.type from pdmworkspace p, parttodoc t where t.partid='" & _
        SqlValue(PartID) & "' and t.partversion=" & partVer & " and p.type<>'" & ResourceComm.GetResourceInfo("l") & _
        "' and p.owner='" & SqlValue(owner) & _
        "' and p.status=2 and p.oid=t.docid and t.viewtype=" & viewtype
        Dim myreadr As New BaseDataReader(sSql)
        Dim subdoc As String()
        While myreadr.Read
            ' ReDim creates a new array on each pass. If one array were reused, every collection
            ' entry would point to it and show the last row.
            ReDim subdoc(2)
            subdoc(0) = myreadr.Item(0).ToString
            subdoc(1) = myreadr.Item(1).ToString
            subdoc(2) = myreadr.Item(2).ToString
            GetSubDoc.Add(subdoc)
        End While
        myreadr.Close()
    End Function

    ''' <summary>
    ''' Does the same through parttopart, from superid and superver to subid, for part-type rows. It
    ''' returns {oid, rev} pairs.
    ''' </summary>
    Public Function GetSubPart(ByVal PartID As String, ByVal partVer As Integer, ByVal owner As String, ByVal viewtype As Integer) As Collection
        GetSubPart = New Collection
        Dim sSql As String = "select p.oid, p.rev  from pdmworkspace p, parttopart t where t.superid='" & _
        SqlValue(PartID) & "' and t.superver=" & partVer & " and p.type='" & ResourceComm.GetResourceInfo("l") & _
        "' and p.owner='" & SqlValue(owner) & _
        "' and p.status=2 and p.oid=t.subid and t.viewtype=" & viewtype
        Dim myreadr As New BaseDataReader(sSql)
        Dim subpart As String()
        While myreadr.Read
            ReDim subpart(1)
            subpart(0) = myreadr.Item(0).ToString
            subpart(1) = myreadr.Item(1).ToString
            GetSubPart.Add(subpart)
        End While
        myreadr.Close()
    End Function

End Class

''' <summary>
''' 状态跳转对象--控制集（通过状态图定义的结果进行跳转）
''' </summary>
Public Class StateableState
    Inherits BaseDataSet
    ''' <summary>
    ''' This is the table name given to the base constructor, and every property uses it to find its
    ''' table. The two must stay equal.
    ''' </summary>
    Private Const defDB As String = "StateableStates" '当前的数据表名称
    Public Property Stateable() As String
        Get
            ' ToString turns a DBNull cell into an empty string.
            Stateable = Tables(defDB).Rows(CurrentRow)("stateable").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("stateable") = Value
        End Set
    End Property
    Public Property State() As String
        Get
            State = Tables(defDB).Rows(CurrentRow)("state").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("state") = Value
        End Set
    End Property
    Public Property Time() As Object
        Get
            ' Returns the raw cell, which can be DBNull. The setter stores the value after passing
            ' it through FormatDate.
            Time = Tables(defDB).Rows(CurrentRow)("time")
        End Get
        Set(ByVal Value As Object)
            Tables(defDB).Rows(CurrentRow)("time") = FormatDate(Value)
        End Set
    End Property
    Public Property Person() As String
        Get
            Person = Tables(defDB).Rows(CurrentRow)("person").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("person") = Value
        End Set
    End Property
    ''' <summary>
    ''' Binds the base set to the StateableStates table.
    ''' </summary>
    Public Sub New()
        MyBase.New(defDB)
    End Sub
End Class
''' <summary>
''' 状态定义对象--控制集
''' </summary>
Public Class StateDef
    Inherits BaseDataSet
    ''' <summary>
    ''' This is the table name for state definitions. It is shared by the constructor and all
    ''' properties.
    ''' </summary>
    Private Const defDB As String = "States" '当前的数据表名称
    Public Property ClsId() As String
        Get
            ' ClsId maps to the column named class.
            ClsId = Tables(defDB).Rows(CurrentRow)("class").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("class") = Value
        End Set
    End Property
    Public Property State() As String
        Get
            State = Tables(defDB).Rows(CurrentRow)("State").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("State") = Value
        End Set
    End Property
    Public Property Attr() As String
        Get
            Attr = Tables(defDB).Rows(CurrentRow)("attr").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("attr") = Value
        End Set
    End Property
    Public Property Remark() As String
        Get
            Remark = Tables(defDB).Rows(CurrentRow)("remark").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("remark") = Value
        End Set
    End Property
    ''' <summary>
    ''' Binds the base set to the States table.
    ''' </summary>
    Public Sub New()
        MyBase.New(defDB)
    End Sub
End Class
''' <summary>
''' 状态跳转定义对象--控制集
''' </summary>
Public Class StateTransform
    Inherits BaseDataSet
    ''' <summary>
    ''' This is the table name for transitions. It is shared by the constructor and all properties.
    ''' </summary>
    Private Const defDB As String = "StateTransform" '当前的数据表名称
    Public Property ClsId() As String
        Get
            ClsId = Tables(defDB).Rows(CurrentRow)("class").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("class") = Value
        End Set
    End Property
    Public Property State() As String
        Get
            State = Tables(defDB).Rows(CurrentRow)("state").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("state") = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the stateDest column of the current row, next to the source state column.
    ''' </summary>
    Public Property StateDest() As String
        Get
            StateDest = Tables(defDB).Rows(CurrentRow)("stateDest").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("stateDest") = Value
        End Set
    End Property
    Public Property Attr() As String
        Get
            Attr = Tables(defDB).Rows(CurrentRow)("attr").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("attr") = Value
        End Set
    End Property
    Public Property Message() As String
        Get
            Message = Tables(defDB).Rows(CurrentRow)("message").ToString
        End Get
        Set(ByVal Value As String)
            Tables(defDB).Rows(CurrentRow)("message") = Value
        End Set
    End Property
    ''' <summary>
    ''' Binds the base set to the StateTransform table.
    ''' </summary>
    Public Sub New()
        MyBase.New(defDB)
    End Sub

End Class
