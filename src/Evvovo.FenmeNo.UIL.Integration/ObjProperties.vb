' Collects ObjProperty items in insertion order and turns them into SQL text fragments for insert,
' update and where clauses. Add keys each item by a running counter, while item, Delete and the
' InsertAllPropString loop address items by position. InsertString and UpdateString return pieces
' that start with a comma and SelectWhereString pieces that start with " AND ", so the caller must
' trim or prefix them; InsertAllPropString returns lists without a leading comma.
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class ObjProperties
    Private m_colProperties As New Collection
    Public Function copy() As ObjProperties
        Dim objProperties As New ObjProperties
        Dim objProperty As ObjProperty
        Dim objPropertyNext As ObjProperty

        ' Each item goes through ObjProperty.copy into the new list, which numbers its keys from 1
        ' again.
        For Each objProperty In m_colProperties
            objPropertyNext = objProperty.copy()
            objProperties.Add(objPropertyNext)
        Next objProperty

        copy = objProperties
    End Function
    Private i As Integer
    Public Function Add(ByVal newProperty As ObjProperty) As ObjProperty
        i += 1
        ' The counter only grows, so keys stay distinct even after Delete.
        m_colProperties.Add(newProperty, CStr(i))
        Add = newProperty
        newProperty = Nothing
    End Function

    Public Function count() As Long
        count = m_colProperties.Count()
    End Function

    Public Sub Delete(ByVal index As ValueType)
        ' CInt makes the index an Integer, so Collection.Remove treats it as a 1-based position,
        ' not as one of the string keys.
        m_colProperties.Remove(CInt(index))
    End Sub

    Public Sub Clear()
        Dim i As Integer
        For i = 1 To m_colProperties.Count
            m_colProperties.Remove(1)
        Next i
    End Sub

    Public Function item(ByVal index As ValueType) As ObjProperty
        item = New ObjProperty
        item = m_colProperties.Item(index)
    End Function

    Public Function NewEnum() As Object
        NewEnum = m_colProperties
    End Function

#Region "供内部使用的方法"
    '供内部方法使用的方法，返回属性集枚举的属性串，常用于插入记录或更新属性
    Public Sub InsertString(ByRef strFieldsClause As String, ByRef strValuesClause As String)

        '如果集合中没有ObjProperty则不构成有效的插入语句
        If count() = 0 Then
            strFieldsClause = ""
            strValuesClause = ""
            Exit Sub
        End If

        strFieldsClause = ""
        strValuesClause = ""
        Dim objProperty As ObjProperty
        For Each objProperty In m_colProperties
            ' Field names come from name here, while InsertAllPropString uses prop; items a='x'
            ' and b as DBNull give fields ",a,b" and values ",'x',NULL".
            strFieldsClause = strFieldsClause + "," + objProperty.name
            ' The creator, createtime and securitylevel columns ignore the item's own value: they
            ' get the current user, the current time as MM/dd/yyyy HH:mm:ss, and 0; LCase makes
            ' the name test case-insensitive.
            If LCase(objProperty.name) = "creator" Then
                strValuesClause = strValuesClause & ",'" & Define.g_PdmSystem.CurUser & "'"
            ElseIf LCase(objProperty.name) = "createtime" Then
                strValuesClause = strValuesClause & ",'" & Format(Now(), "MM/dd/yyyy HH:mm:ss") & "'"
            ElseIf LCase(objProperty.name) = "securitylevel" Then
                strValuesClause = strValuesClause & "," & 0
            Else
                If Not IsDBNull(objProperty.value) And Not IsDBNull(objProperty.value) Then
                    '复杂的设置
                    strValuesClause = strValuesClause + "," + objProperty.ValueStrInQuote
                Else
                    strValuesClause = strValuesClause + ",NULL"
                End If

            End If

        Next objProperty
    End Sub


    '供内部方法使用的方法，返回属性集枚举的属性串，常用于更新属性
    Public Sub UpdateString(ByRef strSetClause As String)
        Dim objProperty As ObjProperty

        If count() = 0 Then strSetClause = ""

        ' Each item adds ",name=value", so two items give ",a='1',b=NULL".
        strSetClause = ""
        For Each objProperty In m_colProperties
            If Not IsDBNull(objProperty.value) Then
                strSetClause = strSetClause + "," + objProperty.name + "=" + objProperty.ValueStrInQuote
            Else
                strSetClause = strSetClause + "," + objProperty.name + "=" + "NULL"
            End If
        Next objProperty

    End Sub

    '供内部方法使用的方法，返回属性集枚举的属性串，常用于检索限定条件：Where
    Public Sub SelectWhereString(ByRef strSetClause As String)
        Dim objProperty As ObjProperty

        If count() = 0 Then strSetClause = ""

        strSetClause = ""
        For Each objProperty In m_colProperties
            ' Items named exactly "id" (case-sensitive) and items with DBNull or empty values add
            ' nothing; an item b='x%' adds " AND b like 'x%'".
            If objProperty.name <> "id" Then
                If Not IsDBNull(objProperty.value) AndAlso objProperty.value <> "" Then
                    strSetClause = strSetClause + " AND " + objProperty.name + " like " + Trim(objProperty.ValueStrInQuote)
                End If
            End If
        Next objProperty

    End Sub
    '该过程返回所有记录，注意prop与name的位置
    Public Sub InsertAllPropString(ByRef strFieldsClause As String, ByRef strValuesClause As String)

        '如果集合中没有ObjProperty则不构成有效的插入语句
        If count() = 0 Then
            strFieldsClause = ""
            strValuesClause = ""
            Exit Sub
        End If


        strFieldsClause = ""
        strValuesClause = ""
        Dim i As Integer
        Dim objProperty As ObjProperty
        ' Positions 1 to count-1 each end with a comma and the last item is appended without one,
        ' so three items give "p1,p2,p3"; the empty check above keeps item(count()) from running
        ' on an empty list.
        For i = 1 To count() - 1
            objProperty = item(i)
            strFieldsClause = strFieldsClause + objProperty.prop + ","
            If Not IsDBNull(objProperty.value) Then
                strValuesClause = strValuesClause + objProperty.ValueStrInQuote + ","
            Else
                strValuesClause = strValuesClause + "NULL" + ","
            End If
        Next i
        objProperty = item(count())
        strFieldsClause = strFieldsClause + objProperty.prop
        If Not IsDBNull(objProperty.value) Then
            strValuesClause = strValuesClause + objProperty.ValueStrInQuote
        Else
            strValuesClause = strValuesClause + "NULL"
        End If

    End Sub
#End Region

End Class
