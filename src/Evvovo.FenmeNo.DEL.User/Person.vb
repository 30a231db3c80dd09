' Holds a set of person records loaded from the database and answers lookups about them. The
' classes row whose id equals clsId gives the name of the property table. LoadAllId,
' LoadAllObject, LoadOneObject and Delete read that table name first, then query or delete by
' person id. Depending on which loader ran last, the inner Collection holds plain id strings or
' ColProperties objects, and each of those loaders clears it first. A separate two-dimensional
' array, filled only by LoadAllIdAndName, backs GetPsnName and GetPsnId, so that loader must run
' before those lookups.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports Evvovo.FenmeNo.DEL.Common
Public Class Person

    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' One-based VB Collection with no keys; the type of its items depends on the loader called
    ''' last.
    ''' </summary>
    Private mCol As New Collection

    '用于允许 For...Each 语法
    Public Function GetEnumerator() As System.Collections.IEnumerator _
             Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator()
    End Function

    ''' <summary>
    ''' Key of this class in the classes table; every property-table lookup matches on it.
    ''' </summary>
    Public ReadOnly Property clsId() As String
        Get
            clsId = "psn"
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    ''' <summary>
    ''' Both branches index the same way. Since Add never supplies keys, only a one-based Integer
    ''' position finds an item.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As Object
        Get
            '用于被引用以在集合中返回某一静态（使用 vntIndexKey 指定）
            If VarType(vntIndexKey) = VariantType.Object Then
                Item = mCol(vntIndexKey)
            Else
                Item = mCol(vntIndexKey)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Row 0 holds the id, row 1 the name, row 2 the status and row 3 the endlinetime. Column 0 is
    ''' unused and people occupy columns 1 to n. The array stays Nothing until LoadAllIdAndName
    ''' runs.
    ''' </summary>
    Dim m_person(,) As String
    Public ReadOnly Property ColPerson() As String(,)
        Get
            ColPerson = m_person
        End Get
    End Property

    Sub Clear()
        Dim i As Integer
        ' Removing from the last position downwards keeps the remaining positions valid; with
        ' Count 3 it removes 3, then 2, then 1.
        For i = Count To 1 Step -1
            mCol.Remove(i)
        Next i
    End Sub

    Public Sub Add(ByVal a As Object)
        mCol.Add(a)
    End Sub


    ''' <summary>
    ''' The key is converted to Integer, so it must be a numeric position string such as "2"; other
    ''' text throws.
    ''' </summary>
    Sub Remove(ByVal vntIndexKey As String)
        '用 vntIndexKey 来移除集合中的元素
        mCol.Remove(CInt(vntIndexKey))
    End Sub


    ''' <summary>
    ''' Finds the property table, then deletes the person's row there and their role links in
    ''' funroleuser. Returns True once both statements run; any exception along the way yields False
    ''' instead of propagating.
    ''' </summary>
    Public Function Delete(ByVal objId As String) As Boolean
        Dim sqlStr, propTable, PreTableName As String
        Dim rdr As Data.BaseDataReader
        Try
            Select Case AccessDatabase.DatabaseType
                Case "sql"
                    sqlStr = "SELECT * FROM classes where id = '" & clsId & "'"
                Case Else
                    sqlStr = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
            End Select
            rdr = New Data.BaseDataReader(sqlStr)
            If rdr.Read Then
                PreTableName = ""
                propTable = rdr("propTable").ToString
            End If
            rdr.Close()

            'Delete classprop
            Select Case AccessDatabase.DatabaseType
                Case "sql"
                    ' Single quotes are doubled so the id stays one literal; for example, O'Neil
                    ' becomes O''Neil.
                    sqlStr = "delete from " & propTable + " where id='" & Replace(objId, "'", "''") & "'"
                Case Else
                    ' For non-"sql" databases the id is trimmed and upper-cased and compared with
                    ' upper(id), so the match ignores case.
                    sqlStr = "delete from " & propTable + " where upper(id)='" & UCase(Trim(Replace(objId, "'", "''"))) & "'"
            End Select
            AccessDatabase.ExecuteNonQuery(sqlStr)
            'Delete rolename
            Select Case AccessDatabase.DatabaseType
                Case "sql"
                    sqlStr = "delete from funroleuser where personid='" & Replace(objId, "'", "''") & "'"
                Case Else
                    sqlStr = "delete from funroleuser where upper(personid)='" + UCase(Trim(Replace(objId, "'", "''"))) & "'"
            End Select
            AccessDatabase.ExecuteNonQuery(sqlStr)
            Return (True)
        Catch objException As Exception
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Fills the collection with id strings in id order. Returns True only when the property table
    ''' has at least one row.
    ''' </summary>
    Public Function LoadAllId() As Boolean   'load all the id of person
        Dim propTable, sqlStr As String
        Dim preTableName As String
        Dim rdr As Data.BaseDataReader

        '获取当前节点对象的类模型的类型
        '根据类模型中记录的属性表的名称，查询相应的属性表
        Select Case AccessDatabase.DatabaseType
            Case "sql"
                sqlStr = "SELECT * FROM classes where id = '" & clsId & "'"
            Case Else
                sqlStr = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
        End Select
        rdr = New Data.BaseDataReader(sqlStr)
        If rdr.Read Then
            preTableName = ""
            propTable = rdr("propTable").ToString
        End If
        rdr.Close()
        ' preTableName is always set to an empty string here, so the property table name is used
        ' on its own.
        sqlStr = "SELECT " + propTable + ".id " + "FROM " + preTableName + propTable + " ORDER BY id"
        rdr = New Data.BaseDataReader(sqlStr)
        'Clear the collection first
        Clear()
        If rdr.HasRows Then
            While rdr.Read
                sqlStr = rdr("id").ToString
                Add(sqlStr)
            End While
            rdr.Close()
            LoadAllId = True
        Else
            rdr.Close()
            LoadAllId = False
        End If
    End Function

    ''' <summary>
    ''' Reads the persons table directly rather than through the class model, and rebuilds m_person
    ''' from it.
    ''' </summary>
    Public Sub LoadAllIdAndName()   'load all the id of person
        Dim rdr As Data.BaseDataReader
        Dim sqlStr As String
        Dim k As Integer

        sqlStr = "select * from persons order by id"
        rdr = New Data.BaseDataReader(sqlStr)
        If rdr.HasRows Then
            k = 1
            While rdr.Read
                ' ReDim Preserve may grow only the last dimension, so one column is added per row.
                ' With two people the array ends as m_person(3, 2), with columns 1 and 2 filled.
                ReDim Preserve m_person(3, k)
                m_person(0, k) = Trim(rdr("id").ToString)
                m_person(1, k) = Trim(rdr("Name").ToString)
                m_person(2, k) = Trim(rdr("Status").ToString)
                m_person(3, k) = Trim(rdr("endlinetime").ToString)
                k = k + 1
            End While
        Else
            ' With no rows there is one empty column, so UBound(m_person, 2) is 1 and the name or
            ' id lookups find nothing and return "".
            ReDim m_person(3, 1)
        End If
        rdr.Close()
    End Sub

    ''' <summary>
    ''' Builds one template ColProperties for "psn", then for each id copies it, loads the values
    ''' with GetObj and adds the copy. Returns False and leaves the collection empty when there are
    ''' no ids.
    ''' </summary>
    Public Function LoadAllObject() As Boolean   'load all the objects of person
        Dim sqlStr As String
        Dim propTable As String
        Dim preTableName As String
        Dim clsObj As ClassProp.ColProperties
        Dim RDR As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        '获取当前节点对象的类模型的类型
        '根据类模型中记录的属性表的名称，查询相应的属性表
        Select Case AccessDatabase.DatabaseType
            Case "sql"
                sqlStr = "SELECT * FROM classes where id = '" & clsId & "'"
            Case Else
                sqlStr = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
        End Select

        RDR = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlStr)
        If RDR.Read Then
            preTableName = ""
            propTable = RDR("propTable").ToString
        End If
        RDR.Close()

        '得到person的所有属性值,并存于clsObj中
        clsObj = New ClassProp.ColProperties
        clsObj.ClsId = "psn" 'This is a table name
        clsObj.ClassprosInitialize()

        sqlStr = "SELECT " + propTable + ".id " + "FROM " + preTableName + propTable + " order by id"

        RDR = New Data.BaseDataReader(sqlStr)
        'Clear the collection first
        Clear()
        If RDR.HasRows Then
            While RDR.Read
                Dim objclass As New ClassProp.ColProperties
                ' Each object starts as a copy of the initialized template, so ClassprosInitialize
                ' runs once rather than once per row.
                objclass = clsObj.Copy()
                objclass.GetObj(RDR("id").ToString)
                Me.Add(objclass)
            End While
            RDR.Close()
            LoadAllObject = True
        Else
            RDR.Close()
            LoadAllObject = False
        End If
    End Function

    ''' <summary>
    ''' Runs the same id query filtered to objId and returns the object for the last matching row,
    ''' or Nothing when none match. It clears the collection without adding to it, so the collection
    ''' is empty afterwards.
    ''' </summary>
    Public Function LoadOneObject(ByVal objId As String) As ClassProp.ColProperties   'load one  object called id

        Dim sqlStr As String
        Dim propTable As String
        Dim preTableName As String
        Dim clsObj As ClassProp.ColProperties
        Dim objclass As New ClassProp.ColProperties
        Dim RDR As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        '获取当前节点对象的类模型的类型
        '根据类模型中记录的属性表的名称，查询相应的属性表
        Select Case AccessDatabase.DatabaseType
            Case "sql"
                sqlStr = "SELECT * FROM classes where id = '" & clsId & "'"
            Case Else
                sqlStr = "SELECT * FROM classes where upper(id) = '" & UCase(Trim(clsId)) & "'"
        End Select
        RDR = New Data.BaseDataReader(sqlStr)

        If RDR.Read Then
            preTableName = ""
            propTable = RDR("propTable").ToString
        End If
        RDR.Close()

        '得到所有属性值,并存于clsObj中
        clsObj = New ClassProp.ColProperties
        clsObj.ClsId = "psn"
        clsObj.ClassprosInitialize()

        sqlStr = "SELECT " + propTable + ".id " + "FROM " + preTableName + propTable
        Select Case AccessDatabase.DatabaseType
            Case "sql"
                ' On "sql" databases the id is compared as stored; other databases compare trimmed
                ' upper-case values.
                sqlStr = sqlStr & " where id='" & Replace(objId, "'", "''") & "'"
            Case Else
                sqlStr = sqlStr & " where upper(id)='" & UCase(Trim(Replace(objId, "'", "''"))) & "'"
        End Select
        RDR = New Data.BaseDataReader(sqlStr)

        'Clear the collection first
        Clear()
        If RDR.HasRows Then
            While RDR.Read
                objclass = New ClassProp.ColProperties
                objclass = clsObj.Copy()
                objclass.GetObj(RDR("id").ToString)
            End While
            RDR.Close()
            LoadOneObject = objclass
        Else
            RDR.Close()
            LoadOneObject = Nothing
        End If
    End Function

    ''' <summary>
    ''' Fills arrRole with the person's roles, joined from FunRoleUser and FunctionRole. Row 1 holds
    ''' the role id and row 2 the role name, with columns 1 to n; row 0 and column 0 are unused.
    ''' </summary>
    Public Sub GetPsnAllRoles(ByVal psnId As String, ByRef arrRole(,) As String)
        Dim i As Integer
        Dim rdr As Data.BaseDataReader, SQLStr As String

        Select Case AccessDatabase.DatabaseType
            Case "sql"
                SQLStr = "SELECT * FROM FunRoleUser,FunctionRole where personID = '" + Replace(psnId, "'", "''") + "' and funroleID=id"
            Case Else
                SQLStr = "SELECT * FROM FunRoleUser ,FunctionRole where lower(personid) = '" + LCase(Trim(Replace(psnId, "'", "''"))) + "' and lower(funroleID)=lower(id)"
        End Select
        rdr = New Data.BaseDataReader(SQLStr)
        If Not rdr.HasRows Then
            rdr.Close()
            ' A person with no roles gets a single column with role id "PDM" and the name left
            ' unset.
            ReDim arrRole(2, 1)
            arrRole(1, 1) = "PDM"
            Exit Sub
        End If
        i = 0
        While rdr.Read
            i = i + 1
            ' The caller's array is replaced through ByRef and grows one column per role while
            ' keeping earlier columns.
            ReDim Preserve arrRole(2, i)
            arrRole(1, i) = Trim(rdr("funroleid"))
            arrRole(2, i) = Trim(rdr("Name"))
        End While
        rdr.Close()
    End Sub

    ''' <summary>
    ''' Case-insensitive linear search over columns 1 to the upper bound of m_person. Returns the
    ''' first matching name, or "" when no id matches.
    ''' </summary>
    Public Function GetPsnName(ByVal id As String) As String
        Dim k1 As Integer

        GetPsnName = ""
        For k1 = 1 To UBound(m_person, 2)
            If LCase(id) = LCase(m_person(0, k1)) Then
                GetPsnName = m_person(1, k1)
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Reverse of GetPsnName. When names repeat, the first id in id order wins because the loop
    ''' exits on the first match.
    ''' </summary>
    Public Function GetPsnId(ByVal name As String) As String
        Dim k1 As Integer

        GetPsnId = ""
        For k1 = 1 To UBound(m_person, 2)
            If LCase(name) = LCase(m_person(1, k1)) Then
                GetPsnId = m_person(0, k1)
                Exit For
            End If
        Next
    End Function
End Class
