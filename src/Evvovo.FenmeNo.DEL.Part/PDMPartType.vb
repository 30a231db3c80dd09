' Loads the part-type tree from the PartType table joined with FenmeNoClassHierachy into an
' in-memory string array, then answers lookups from that array and writes changes back with SQL
' statements. GetPartTypeArray must run first: it fills the array depth-first, with each root
' followed by its descendants and siblings in VerdictPriority order. GetSubPartType,
' GetAutoPartType and GetPartType all walk the array in that same order. The write methods change
' only the database, so the array reflects their changes only after another GetPartTypeArray call.
' Option Compare Text makes the string equality, InStr and Like tests below case-insensitive.
Option Compare Text

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp

Public Class PDMPartType

    ''' <summary>
    ''' Row 5 holds DefaulTag and row 6 holds the parent type id, which is empty for roots. The
    ''' second index is the column for each type. The highest column is always a blank spare left by
    ''' the grow-by-one ReDim, so every loop stops at UBound - 1.
    ''' </summary>
    Private m_PartType(,) As String       '0:PartType,1:PartTypeName,2:ClassId,3:VedictPriority,4:PartRemark
    ''' <summary>
    ''' Highest VerdictPriority seen during the last GetPartTypeArray; it is reset to 0 at the start
    ''' of each load.
    ''' </summary>
    Private m_maxOrder As Integer

    Public ReadOnly Property ColPartType() As String(,)
        Get
            ' Hands out the live array, including the blank spare column, so callers see and can
            ' change the same instance this class searches.
            Return m_PartType
        End Get
    End Property

    Public ReadOnly Property MaxOrder() As Integer
        Get
            Return m_maxOrder
        End Get
    End Property

    Private Shared Function QuoteSql(ByVal value As String) As String
        ' Doubles single quotes so that text values stay inside the '...' literals of the
        ' concatenated SQL.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' 获取零件类型及其对应零件分类的一维数组，按照优先级排序 
    ''' </summary>
    Public Sub GetPartTypeArray()

        Dim strSql As String = ""
        Dim iIndex As Integer = 1
        Dim Priority As String
        m_maxOrder = 0

        Dim rstPartType As BaseDataReader

        ' Selects root types only: hierarchy rows of type pdmparttype with an empty super class,
        ' joined on the type id and sorted by VerdictPriority.
        strSql = "select  p.* from PartType p,FenmeNoClassHierachy " & _
                    "where  pdmsuperclassid='' and pdmclassid=PartType and pdmtype='pdmparttype'  " & _
                    "order by VerdictPriority "

        rstPartType = New BaseDataReader(strSql)

        If rstPartType.HasRows Then
            ' Starts with one blank column; each row read below grows the array by one and fills
            ' the column just before the new last one.
            ReDim m_PartType(6, 0)

            While rstPartType.Read()

                ' Example: after two rows UBound is 2, so iIndex becomes 3. The array grows to
                ' columns 0..3, column 2 is filled, and column 3 stays as the spare.
                iIndex = UBound(m_PartType, 2) + 1
                ReDim Preserve m_PartType(6, iIndex)

                m_PartType(0, iIndex - 1) = Trim(rstPartType("PartType").ToString)
                m_PartType(1, iIndex - 1) = Trim(rstPartType("PartName").ToString)
                m_PartType(2, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("ClassID")) = True, "", rstPartType("ClassID")).ToString)
                Priority = Trim(IIf(IsDBNull(rstPartType("VerdictPriority")) = True, "", rstPartType("VerdictPriority")).ToString)
                m_PartType(3, iIndex - 1) = Priority
                ' CInt makes m_maxOrder a numeric maximum rather than a text comparison.
                If CInt(Priority) > m_maxOrder Then
                    m_maxOrder = CInt(Priority)
                End If
                m_PartType(4, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("PartRemark")) = True, "", rstPartType("PartRemark")).ToString)
                m_PartType(5, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("DefaulTag")) = True, "", rstPartType("DefaulTag")).ToString)
                ' Roots carry an empty parent id, which is what GetSubPartType("") matches.
                m_PartType(6, iIndex - 1) = ""

                ' Recursing before reading the next root makes the array depth-first, so each root
                ' is followed immediately by its whole subtree.
                LoopPartType(m_PartType(0, iIndex - 1))
            End While
        Else
            ' With no roots the array still has one column, so the UBound - 1 loops run zero times
            ' instead of failing on Nothing.
            ReDim m_PartType(6, 0)
        End If

        rstPartType.Close()
    End Sub

    ''' <summary>
    ''' Appends every child of superTypeId and, recursively, their descendants. It uses the same
    ''' grow-by-one scheme as GetPartTypeArray and raises m_maxOrder as it goes.
    ''' </summary>
    Private Sub LoopPartType(ByVal superTypeId As String)
        Dim strSql As String = ""
        Dim iIndex As Integer = 1
        Dim Priority As String
        Dim rstPartType As BaseDataReader

        strSql = "select  p.* from PartType p,FenmeNoClassHierachy " & _
                "where  pdmsuperclassid='" & QuoteSql(superTypeId) & "' and pdmclassid=PartType and pdmtype='pdmparttype'  " & _
                "order by VerdictPriority "

        rstPartType = New BaseDataReader(strSql)

        If rstPartType.HasRows Then

            While rstPartType.Read()

                iIndex = UBound(m_PartType, 2) + 1
                ReDim Preserve m_PartType(6, iIndex)

                m_PartType(0, iIndex - 1) = Trim(rstPartType("PartType").ToString)
                m_PartType(1, iIndex - 1) = Trim(rstPartType("PartName").ToString)
                m_PartType(2, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("ClassID")) = True, "", rstPartType("ClassID")).ToString)
                Priority = Trim(IIf(IsDBNull(rstPartType("VerdictPriority")) = True, "", rstPartType("VerdictPriority")).ToString)
                m_PartType(3, iIndex - 1) = Priority
                If CInt(Priority) > m_maxOrder Then
                    m_maxOrder = CInt(Priority)
                End If
                m_PartType(4, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("PartRemark")) = True, "", rstPartType("PartRemark")).ToString)
                m_PartType(5, iIndex - 1) = Trim(IIf(IsDBNull(rstPartType("DefaulTag")) = True, "", rstPartType("DefaulTag")).ToString)
                ' Records the parent so that GetSubPartType can select direct children.
                m_PartType(6, iIndex - 1) = superTypeId

                LoopPartType(m_PartType(0, iIndex - 1))
            End While
        End If

        rstPartType.Close()

    End Sub

    ''' <summary>
    ''' 获取零件某分类下的子分类集合
    ''' </summary>
    ''' <param name="partId">分类</param>
    ''' <returns>Collection对象,每项都是一个一维数组，存储了类型ID和类型名称</returns>
    Public Function GetSubPartType(ByVal partId As String) As Collection
        ' Scans in array order, so children come back sorted by VerdictPriority among siblings. An
        ' unknown id yields an empty Collection.
        Dim colPartType As New Collection
        Dim strPartType() As String

        For i As Integer = 0 To UBound(m_PartType, 2) - 1

            If m_PartType(6, i) = partId Then
                ' ReDim(2) gives three slots; only slot 0 (type id) and slot 1 (name) are filled.
                ' A fresh array is needed for each match because Collection.Add stores the
                ' reference.
                ReDim strPartType(2)
                strPartType(0) = m_PartType(0, i)
                strPartType(1) = m_PartType(1, i)
                colPartType.Add(strPartType)
            End If

        Next

        Return colPartType
    End Function

    Private Sub GetClassValue(ByVal valueCondition As String, ByRef classValue() As String)

        Dim strValueCondition As String
        Dim i As Integer

        '抓值
        If InStr(valueCondition, ",") > 0 Then
            valueCondition = Replace(valueCondition, ",", "@/@")
        End If

        If valueCondition <> "" Then
            strValueCondition = valueCondition
            i = 1
            While InStr(strValueCondition, "@/@") <> 0
                ' Drops everything up to and including the first delimiter. For "A*@/@B?" InStr is
                ' 3, so Right keeps 7 - 3 - 2 = 2 characters, "B?".
                strValueCondition = Right(strValueCondition, Len(strValueCondition) - InStr(strValueCondition, "@/@") - 2)
                i = i + 1
            End While

            strValueCondition = valueCondition
            ReDim classValue(i)
            ' A single segment gives UBound 1, so it goes whole into the Else branch.
            If UBound(classValue) > 1 Then
                For i = 0 To UBound(classValue) - 2
                    classValue(i) = Left(strValueCondition, InStr(strValueCondition, "@/@") - 1)
                    strValueCondition = Right(strValueCondition, Len(strValueCondition) - InStr(strValueCondition, "@/@") - 2)
                Next i
                ' After Next, i equals UBound - 1, so the remaining segment lands in the last
                ' filled slot.
                classValue(i) = strValueCondition
            Else
                classValue(0) = CType(strValueCondition, String)
            End If
        Else
            ReDim classValue(0)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same split as GetClassValue but on "@/@" only, so commas in PartRemark stay part of
    ''' a pattern. The argument is ByRef but is left unchanged.
    ''' </summary>
    Private Sub GetPartRemark(ByRef strValueCondition As String, ByRef partRemark() As String)

        '抓说明
        If strValueCondition <> "" Then
            Dim strTrimValue As String
            Dim iLoop As Integer

            strTrimValue = strValueCondition
            iLoop = 1
            While InStr(strTrimValue, "@/@") <> 0
                strTrimValue = Right(strTrimValue, Len(strTrimValue) - InStr(strTrimValue, "@/@") - 2)
                iLoop = iLoop + 1
            End While
            strTrimValue = strValueCondition
            ReDim partRemark(iLoop)
            If UBound(partRemark) > 1 Then
                For iLoop = 0 To UBound(partRemark) - 2
                    partRemark(iLoop) = Left(strTrimValue, InStr(strTrimValue, "@/@") - 1)
                    strTrimValue = Right(strTrimValue, Len(strTrimValue) - InStr(strTrimValue, "@/@") - 2)
                Next
                partRemark(iLoop) = strTrimValue
            Else
                partRemark(0) = CType(strTrimValue, String)
            End If
        Else
            ReDim partRemark(0)
        End If
    End Sub

    ''' <summary>
    ''' 自动生成零件编号
    ''' </summary>
    ''' <returns>零件编号前缀</returns>
    Public Function GetAutoPartType(Optional ByVal hasName As Boolean = False) As String

        ' Returns the first type in array order whose DefaulTag is "1", as id or id(name). It
        ' returns an empty string when no type is flagged or the array holds none.
        GetAutoPartType = ""
        For i As Integer = 0 To UBound(m_PartType, 2) - 1

            If m_PartType(5, i) = "1" Then
                If hasName = True Then
                    GetAutoPartType = m_PartType(0, i) & "(" & m_PartType(1, i) & ")"
                Else
                    GetAutoPartType = m_PartType(0, i)
                End If
                Exit Function
            End If

        Next

    End Function

    ''' <summary>
    ''' 按特征项判断零件类型：按优先级取第一个编号特征(ClassID)与 firstChar 相符、或说明特征(PartRemark)与 secondChar 相符的类型
    ''' </summary>
    ''' <returns>零件类型，hasName 时形如 "A(螺栓)"；都不相符时返回空字符串</returns>
    Public Function GetPartType(ByVal firstChar As String, ByVal secondChar As String, ByVal hasName As Boolean) As String
        Dim classValue() As String = Nothing
        Dim partRemark() As String = Nothing
        ' Both pattern arrays are rebuilt for each type, and a match on either the ClassID
        ' patterns or the PartRemark patterns counts. The first hit in array order decides.
        ' Example: ClassID "A*" with firstChar "A12" matches because "A12" Like "A*".
        GetPartType = ""
        For i As Integer = 0 To UBound(m_PartType, 2) - 1
            GetClassValue(m_PartType(2, i), classValue)
            GetPartRemark(m_PartType(4, i), partRemark)
            If IsLike(firstChar, classValue) OrElse IsLike(secondChar, partRemark) Then
                If hasName = True Then
                    GetPartType = m_PartType(0, i) & "(" & m_PartType(1, i) & ")"
                Else
                    GetPartType = m_PartType(0, i)
                End If
                Exit Function
            End If
        Next
    End Function

    Private Shared Function IsLike(ByVal value As String, ByVal patterns() As String) As Boolean
        ' An empty value never matches. Empty or Nothing slots are skipped, since Nothing equals
        ' "" in VB string comparison, which covers the spare slot the split helpers leave at the
        ' end.
        If value = "" Then Return False
        For Each pattern As String In patterns
            If pattern <> "" AndAlso value Like pattern Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' 校验字符串输入正确性。
    ''' </summary>
    ''' <param name="strInput">需要带校验字符串</param>
    ''' <returns>若strInput存在输入错误，返回相应的错误信息，否则返回空字符串</returns>
    ''' <remarks>1、只能拥有一个"*"               通配符标识，"*" 之前的字符用于搜索所有以该字符串开头的分类
    ''' <br/>              2、包含"？"              中文字符可能产生错误
    ''' <br/>              3、不能包含连续的"**"     查找效率低，并且不可能搜索两个通配符之间的所有信息
    ''' <br/>              4、输入字符串的长度必须大于两位  第一位是零件类型，通配符和占位符不能同时使用</remarks>
    Public Function Verify(ByVal strInput As String) As String
        ' Checks run in this order and only the first failure is reported. CompareMethod.Binary
        ' overrides Option Compare Text so each symbol is matched exactly. Example: "*" passes the
        ' wildcard checks but fails the length check, while "A*" returns an empty string.
        Verify = ""
        If InStr(strInput, "？", CompareMethod.Binary) <> 0 Then
            Verify = "规则输入错误，使用了中文符号。"
        ElseIf InStr(strInput, "**", CompareMethod.Binary) <> 0 Then
            Verify = "规则输入错误，通配符不能相临。"
        ElseIf InStr(strInput, "*", CompareMethod.Binary) = 0 And InStr(strInput, "?", CompareMethod.Binary) = 0 Then
            Verify = "规则输入错误，规则中既没有通配符也没有占位符。"
        ElseIf InStr(strInput, "*?", CompareMethod.Binary) <> 0 Or InStr(strInput, "?*", CompareMethod.Binary) <> 0 Then
            Verify = "规则输入错误，通配符和占位符不能相临。"
        ElseIf Len(strInput) < 2 Then
            Verify = "规则输入错误，规则表达式的长度小于两位。"
        End If

    End Function

    Public Function Create(ByVal typeId As String, ByVal idCharacter As String, _
                         ByVal remarkCharacter As String, ByVal priority As Integer, ByVal defaultTag As Integer, ByVal superPartId As String) As String
        Try
            Dim strSql As String
            ' The new type's name is set to its id. Text goes through QuoteSql, while priority and
            ' defaultTag are integers written as literals.
            strSql = "insert into parttype(parttype, partname, classid, verdictpriority, partremark,defaultag) values('" & QuoteSql(typeId) & "','" & QuoteSql(typeId) & _
                     "', '" & QuoteSql(idCharacter) & "'," & priority & ",'" & QuoteSql(remarkCharacter) & "'," & defaultTag & ")"

            AccessDatabase.ExecuteNonQuery(strSql)

            ' Appends the id plus a trailing comma to the PartRevision type default list; Delete
            ' depends on that comma.
            strSql = "update classprops set defaultvalue=defaultvalue +'" & QuoteSql(typeId) & ",' where class='PartRevision' and prop='type'"
            AccessDatabase.ExecuteNonQuery(strSql)

            If superPartId = "" Then
                strSql = "insert into FenmeNoClassHierachy(pdmclassid,pdmsuperclassid,pdmtype,pdmlevel,pdmremark)  values('" & QuoteSql(typeId) & "','','pdmparttype',0,'')"
                AccessDatabase.ExecuteNonQuery(strSql)
            Else
                ' The child's level is the parent's pdmlevel + 1, taken by INSERT ... SELECT. If
                ' no pdmparttype row exists for superPartId, no hierarchy row is inserted.
                strSql = "insert into FenmeNoClassHierachy(pdmclassid,pdmsuperclassid,pdmtype,pdmlevel,pdmremark)  select '" & QuoteSql(typeId) & "','" & QuoteSql(superPartId) & "','pdmparttype', pdmlevel+1,'' " & _
                        "from  FenmeNoClassHierachy where pdmclassid='" & QuoteSql(superPartId) & "' and pdmtype='pdmparttype'"
                AccessDatabase.ExecuteNonQuery(strSql)
            End If


            Create = ""
        Catch ex As Exception
            ' Failures are returned as text instead of thrown; statements that ran before the
            ' exception are not reversed here.
            Create = "新建零件类型错误，错误原因：" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string on success and the exception message otherwise, the same contract as
    ''' the other writers.
    ''' </summary>
    Public Function UpdatePriority(ByVal typeId As String, ByVal priority As Integer, ByVal defaultTag As Integer) As String

        Dim strSql As String

        Try
            strSql = "update parttype set verdictpriority=" & priority & ",defaultag=" & defaultTag & " where parttype='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            UpdatePriority = ""
        Catch ex As Exception
            UpdatePriority = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Sets only the default flag. After the next reload GetAutoPartType takes the earliest type in
    ''' array order whose flag reads "1".
    ''' </summary>
    Public Function UpdateDefaultTag(ByVal typeId As String, ByVal defaultTag As Integer) As String

        Dim strSql As String

        Try
            strSql = "update parttype set defaultag=" & defaultTag & " where parttype='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            UpdateDefaultTag = ""
        Catch ex As Exception
            UpdateDefaultTag = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the ClassID and PartRemark patterns used by GetPartType, plus the flag and
    ''' priority; the name stays as Create set it.
    ''' </summary>
    Public Function Update(ByVal typeId As String, ByVal partId As String, ByVal partRemark As String, ByVal defaultTag As Integer, ByVal priority As Integer) As String

        Try
            Dim strSql As String
            strSql = "update parttype set   classid='" & QuoteSql(partId) & "',partremark='" & QuoteSql(partRemark) & "',defaultag=" & defaultTag & ",verdictpriority=" & priority & "  where parttype='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            Update = ""
        Catch ex As Exception
            Update = "修改零件类型错误，错误原因：" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Works like the five-argument overload but leaves VerdictPriority unchanged.
    ''' </summary>
    Public Function Update(ByVal typeId As String, ByVal partId As String, ByVal partRemark As String, ByVal defaultTag As Integer) As String

        Try
            Dim strSql As String
            strSql = "update parttype set   classid='" & QuoteSql(partId) & "',partremark='" & QuoteSql(partRemark) & "',defaultag=" & defaultTag & " where parttype='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            Update = ""
        Catch ex As Exception
            Update = "修改零件分类错误，错误原因：" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' 删除零件类型以及相应的零件分类和分类属性
    ''' </summary>
    Public Function Delete(ByVal typeId As String) As String
        Dim strSql As String
        Try
            strSql = "delete from parttype where parttype='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)

            strSql = "delete from FenmeNoClassHierachy where pdmclassid='" & QuoteSql(typeId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)

            ' Cuts the first occurrence of typeId and the character after it, its trailing comma,
            ' out of the list. Example: for "A,B,C," and B, InStr is 3, Left keeps "A,", and Right
            ' keeps 6 - 3 - 1 = 2 characters, "C,", giving "A,C,". When the id starts at position
            ' 1 the left part is empty.
            strSql = "update classprops set defaultvalue =iif(instr(defaultvalue, '" & QuoteSql(typeId) & "')=1,'', left(defaultvalue, instr(defaultvalue, '" & QuoteSql(typeId) & "')-1)) + " & _
                    "'' + right(defaultvalue, len(defaultvalue) - instr(defaultvalue, '" & QuoteSql(typeId) & "') - len('" & QuoteSql(typeId) & "')) " & _
                    " where class='PartRevision' and prop='type'"
            AccessDatabase.ExecuteNonQuery(strSql)

            Delete = ""
        Catch ex As Exception
            Delete = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Shifts the types between the two positions by one to open the target slot. The moved type
    ''' itself is excluded, so the caller must set its priority to newOrder afterwards; setting it
    ''' first would get it shifted too. Example: old 5 and new 2 raise 2, 3, 4 to 3, 4, 5. Equal
    ''' values match no rows, and non-numeric input is returned as an error message.
    ''' </summary>
    Public Function ChangeOrder(ByVal oldOrder As String, ByVal newOrder As String) As String
        Dim strSql As String
        Try
            If CInt(oldOrder) > CInt(newOrder) Then
                strSql = "update parttype set verdictpriority = verdictpriority + 1 where verdictpriority >=" & CInt(newOrder) & " and verdictpriority<" & CInt(oldOrder)
            Else
                strSql = "update parttype set verdictpriority = verdictpriority - 1 where verdictpriority >" & CInt(oldOrder) & " and verdictpriority<=" & CInt(newOrder)
            End If

            AccessDatabase.ExecuteNonQuery(strSql)
            ChangeOrder = ""
        Catch ex As Exception
            ChangeOrder = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The body does nothing, so the function returns the Boolean default, False.
    ''' </summary>
    Public Function TestModify() As Boolean
        Try
        Catch ex As Exception
        End Try
    End Function

End Class
