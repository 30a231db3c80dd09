Public Class PDMViewtype
    Private m_curViewname As String
    Private m_curViewvalue As Integer
    ''' <summary>
    ''' Seven columns per view type, with column 0 left empty: 0 name, 1 value, 2 next view name, 3
    ''' next view value, 4 summed automatic-change values, 5 collection of those values, 6 remark.
    ''' </summary>
    Private m_colViewtype(,) As Object
    ''' <summary>
    ''' Scratch collection filled by GetAutoChange; a new one is created for each view type and then
    ''' stored in that row's column 5.
    ''' </summary>
    Private m_AutoViewtypeCol As Collection
    ''' <summary>
    ''' Relations from GetChangeCol, each a string array indexed 1 to 4: user name (source view),
    ''' sysname (target view), the target's viewtype value, and type.
    ''' </summary>
    Private m_colChange As Collection

    Public Property CurViewName() As String
        Get
            CurViewName = m_curViewname
        End Get
        Set(ByVal Value As String)
            m_curViewname = Value
        End Set
    End Property

    Public Property CurViewValue() As Integer
        Get
            CurViewValue = m_curViewvalue
        End Get
        Set(ByVal Value As Integer)
            m_curViewvalue = Value
        End Set
    End Property
    Public ReadOnly Property ColViewtype() As Object(,)
        Get
            ColViewtype = m_colViewtype
        End Get
    End Property
    ''' <summary>
    ''' The getter returns the collection last loaded by GetAutoChangeViewtype; the setter writes to
    ''' the database and leaves m_colChange as it was.
    ''' </summary>
    Public Property ChangeRelation() As Collection
        Get
            ChangeRelation = m_colChange
        End Get
        Set(ByVal Value As Collection)
            SaveChangeRelation(Value)
        End Set
    End Property
    ''' <summary>
    ''' Each item is a string array read at 0 (username), 1 (sysname) and 2 (type), unlike the
    ''' arrays from GetChangeCol, which start at 1. All type 9 and 10 view rows are deleted and the
    ''' items inserted inside one global transaction, so a failure rolls back to the previous
    ''' relations before the exception is rethrown.
    ''' </summary>
    Private Sub SaveChangeRelation(ByVal value As Collection)
        Dim sqlstr As String

        Dim returnVal As Object
        Dim onechange() As String
        Try
            Common.AccessDatabase.StartGlobalTransaction()
            sqlstr = "delete from newdictionary where doctype='@view@' and (type='9' or type='10')"
            Common.AccessDatabase.ExecuteNonQuery(sqlstr)
            For Each onechange In value
                ' The count check skips items already inserted in this pass, so duplicate items
                ' give one row; quotes are doubled for the SQL literals.
                sqlstr = "select count(username) from newdictionary where doctype='@view@' and type='" & Replace(onechange(2), "'", "''") & "' and username='" & Replace(onechange(0), "'", "''") & "' and sysname='" & Replace(onechange(1), "'", "''") & "'"
                returnVal = Common.AccessDatabase.ExecuteScalar(sqlstr)
                If CInt(returnVal) = 0 Then
                    sqlstr = "insert into newdictionary(username,sysname,doctype,type) values( '" & Replace(onechange(0), "'", "''") & "','" & Replace(onechange(1), "'", "''") & "','@view@','" & Replace(onechange(2), "'", "''") & "')"
                    Common.AccessDatabase.ExecuteNonQuery(sqlstr)
                End If
            Next
            Common.AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            Common.AccessDatabase.RollbackGlobalTransaction()
            Throw ex
        End Try
    End Sub

    '获取自动Viewtype s关系
    Public Sub GetAutoChangeViewtype()
        m_colChange = GetChangeCol()
        Dim sqlRelation As String
        Dim nextViewName As String
        sqlRelation = "select viewtypename, viewtypevalue,viewtyperemark from tipdmviewtype order by viewtypevalue"
        Using reader As New Common.Data.BaseDataReader(sqlRelation)
            ' Column 0 stays empty; rows start at 1, which is why every lookup loops from 1 to
            ' UBound.
            ReDim m_colViewtype(6, 0)
            Dim i As Integer = 1
            While reader.Read
                ReDim Preserve m_colViewtype(6, i)
                m_colViewtype(0, i) = Trim(reader("ViewtypeName").ToString())
                m_colViewtype(1, i) = CShort(Trim(reader("viewtypeValue").ToString()))
                nextViewName = GetNextView(m_colChange, m_colViewtype(0, i))
                ' Splits "name@view@value" around the six-character marker. For "B@view@4", InStr
                ' is 2, so Left takes "B" and Right takes 8-2-5 = 1 character, "4"; the default
                ' "@view@0" gives "" and 0.
                m_colViewtype(2, i) = Left(nextViewName, InStr(nextViewName, "@view@") - 1)
                m_colViewtype(3, i) = CShort(Right(nextViewName, Len(nextViewName) - InStr(nextViewName, "@view@") - 5))
                ' Reset before each GetAutoChange call so column 5 holds only this view type's
                ' chain.
                m_AutoViewtypeCol = New Collection
                m_colViewtype(4, i) = GetAutoChange(m_colChange, m_colViewtype(0, i))
                m_colViewtype(5, i) = m_AutoViewtypeCol
                m_colViewtype(6, i) = Trim(Convert.ToString(reader("viewtyperemark")))
                i = i + 1
            End While
            reader.Close()
        End Using
    End Sub
    Private Function GetChangeCol() As Collection
        GetChangeCol = New Collection
        Dim Sql As String
        Dim onechange(4) As String
        ' When DatabaseType is "sql" the names are upper-cased without trimming; otherwise both
        ' sides are trimmed first.
        If Common.AccessDatabase.DatabaseType = "sql" Then
            Sql = "select n.*,v.viewtypevalue from newdictionary n,tipdmviewtype v where n.doctype='@view@' and (n.type='9' or n.type='10') and upper((n.sysname))=upper((v.viewtypename))"
        Else
            Sql = "select n.*,v.viewtypevalue from newdictionary n,tipdmviewtype v where n.doctype='@view@' and (n.type='9' or n.type='10') and upper(trim(n.sysname))=upper(trim(v.viewtypename))"
        End If

        Using reader1 As New Common.Data.BaseDataReader(Sql)
            While reader1.Read
                ' ReDim makes a fresh array for each row; without it every collection item would
                ' reference one array holding the last row.
                ReDim onechange(4)
                onechange(1) = Trim(reader1("UserName").ToString())
                onechange(2) = Trim(reader1("sysname").ToString())
                onechange(3) = Trim(reader1("viewtypeValue").ToString())
                onechange(4) = Trim(reader1("type").ToString())
                GetChangeCol.Add(onechange)
            End While
            reader1.Close()
        End Using
    End Function
    Private Function GetNextView(ByVal colChange As Collection, ByVal currentName As String) As String
        Dim onechange(4) As String
        For i As Integer = 1 To colChange.Count
            onechange = colChange.Item(i)
            If currentName = onechange(1) Then
                GetNextView = onechange(2) & "@view@" & onechange(3)
                Exit Function
            End If
        Next
        GetNextView = "@view@0"
    End Function
    ''' <summary>
    ''' Sums the target values of each type-10 relation leaving currentName (type 9 is skipped),
    ''' adds each target's own sum recursively, and appends each value to m_AutoViewtypeCol.
    ''' Example: A→B (value 4) and B→C (value 8), both type 10, give 4 + 8 = 12 and a collection
    ''' "4", "8". No match returns 0.
    ''' </summary>
    Private Function GetAutoChange(ByVal colChange As Collection, ByVal currentName As String) As Integer
        Dim onechange(4) As String
        For i As Integer = 1 To colChange.Count
            onechange = colChange.Item(i)
            If currentName = onechange(1).ToString() Then
                If onechange(4) = "9" Then
                Else
                    m_AutoViewtypeCol.Add(onechange(3))
                    ' Bare GetAutoChange is the running return value; with arguments it is the
                    ' recursive call.
                    GetAutoChange = GetAutoChange + CShort(onechange(3)) + GetAutoChange(colChange, onechange(2))
                End If
            End If
        Next
    End Function
    '得到自动变化Viewtype的集合
    Public Function GetAutoViewtypeCol(ByVal viewName As String) As Collection
        GetAutoViewtypeCol = New Collection
        ' Needs m_colViewtype filled by GetAutoChangeViewtype. An unmatched name returns a new
        ' empty collection; a match returns the stored collection itself.
        For i As Integer = 1 To UBound(m_colViewtype, 2)

            If viewName = m_colViewtype(0, i).ToString() Then
                GetAutoViewtypeCol = m_colViewtype(5, i)
                Exit For
            End If
        Next
    End Function
    Public Function GetAutoViewtypeCol1(ByVal ViewValue As Integer) As Collection
        GetAutoViewtypeCol1 = New Collection
        ' Same search as GetAutoViewtypeCol, but matched on the value in column 1.
        For i As Integer = 1 To UBound(m_colViewtype, 2)
            If ViewValue = CShort(m_colViewtype(1, i)) Then
                GetAutoViewtypeCol1 = m_colViewtype(5, i)
                Exit For
            End If
        Next
    End Function
    '由名称得到该名称的值
    Public Function GetValueFromName(ByVal viewName As String) As Integer
        ' Returns 0, the Integer default, when no name matches.
        For i As Integer = 1 To UBound(m_colViewtype, 2)
            If viewName = m_colViewtype(0, i).ToString() Then
                GetValueFromName = CShort(m_colViewtype(1, i))
                Exit For
            End If
        Next
    End Function
    Public Function GetNameFromValue(ByVal viewValue As Integer) As String
        ' "" is returned when no row has the value; if values repeat, the first row wins.
        GetNameFromValue = ""
        For i As Integer = 1 To UBound(m_colViewtype, 2)
            If viewValue = CShort(m_colViewtype(1, i)) Then
                GetNameFromValue = m_colViewtype(0, i).ToString()
                Exit For
            End If
        Next
    End Function
    '检测viewtype是否存在
    Public Function IsExistViewtype(ByVal viewtypeName As String) As Boolean
        IsExistViewtype = False
        For i As Integer = 1 To UBound(m_colViewtype, 2)
            If viewtypeName = m_colViewtype(0, i).ToString() Then
                IsExistViewtype = True
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' True when a loaded relation of either type runs from viewtypeName1 to viewtypeName2; before
    ''' relations are loaded the answer is False. The ByRef parameters are not changed.
    ''' </summary>
    Public Function CheckViewtypeChange(ByRef viewtypeName1 As String, ByRef viewtypeName2 As String) As Boolean
        Dim onechange(4) As String
        CheckViewtypeChange = False
        If m_colChange Is Nothing Then
            CheckViewtypeChange = False
        Else
            For i As Integer = 1 To m_colChange.Count Step 1
                onechange = m_colChange.Item(i)
                If viewtypeName1 = onechange(1) And viewtypeName2 = onechange(2) Then
                    CheckViewtypeChange = True
                    Exit For
                End If
            Next
        End If
    End Function
End Class
