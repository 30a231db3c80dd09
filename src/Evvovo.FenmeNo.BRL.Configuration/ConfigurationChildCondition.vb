' Stores a condition expression as parallel arrays of rows, one row per comparison, and evaluates
' it against the spec values of an order. Each row holds a connective, a spec id, an operator, a
' code and a run of brackets. Init parses text into rows, the editing methods change rows in
' place, and the text builders turn rows back into raw or readable strings using the name tables
' loaded by TransAll. Succeed needs OrderSpec set first; it compares each row through Compare and
' folds the results left to right, with a small stack for bracketed groups. Row 0 keeps a blank
' connective at all times except while Succeed runs.
Imports Evvovo.FenmeNo.Common

Public Class ConfigurationChildCondition

    ' 存储对象
    Private m_strCondition As String

    ''' <summary>
    ''' Per-row arrays indexed 0 to m_iChildNum - 1. They are resized to upper bound m_iChildNum,
    ''' which leaves one spare slot past the last row; DelItem's shift reads that slot.
    ''' </summary>
    Private m_strSpecId() As String
    Private m_strOperator() As String
    Private m_strCode() As String
    ''' <summary>
    ''' A row's bracket text is a run of "(" placed before the id or a run of ")" placed after the
    ''' code. Only its first character decides which kind it is, and its length gives the nesting
    ''' count.
    ''' </summary>
    Private m_strBracket() As String
    Private m_strLogic() As String
    ''' <summary>
    ''' Lookup tables filled by TransAll. GetSpec searches the spec arrays by id, and GetCodeValue
    ''' searches the code arrays by id plus code.
    ''' </summary>
    Private m_strAllSpec() As String
    Private m_strAllSpecId() As String
    Private m_strAllSpecType() As String
    Private m_strAllCodeId() As String
    Private m_strAllValue() As String
    Private m_strAllCode() As String

    ''' <summary>
    ''' Entry counts of the spec and code lookup tables, taken from array upper bounds in TransAll.
    ''' </summary>
    Private m_iSpecNumber As Integer
    Private m_iSpecCode As Integer
    ' 存放的条件个数
    Private m_iChildNum As Integer

    ''' <summary>
    ''' Source of the order values that Compare reads through GetSpec; Succeed refuses to run while
    ''' this is Nothing.
    ''' </summary>
    Private m_objOrderSpec As ConfigurationUserCode


    '外界要传递的订单的属性
    Public WriteOnly Property OrderSpec() As ConfigurationUserCode
        Set(ByVal Value As ConfigurationUserCode)
            m_objOrderSpec = Value
        End Set
    End Property

    '外界要取当前的条件表达式中条件的个数
    Public ReadOnly Property Number() As Integer
        Get
            Number = m_iChildNum
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds raw text with one connective, id, operator and code per row, openings before the id
    ''' and closings after the code. The spacing matches what Init splits on, so the text parses
    ''' back into the same rows.
    ''' </summary>
    Public ReadOnly Property Condition() As String
        Get
            Dim i As Integer
            Dim strExp As String = ""
            For i = 0 To m_iChildNum - 1
                If Len(m_strBracket(i)) > 0 Then
                    If Left(m_strBracket(i), 1) = "(" Then
                        strExp = strExp & m_strLogic(i) & " " & m_strBracket(i) & m_strSpecId(i) & " " & m_strOperator(i) & " " & m_strCode(i) & " "
                    Else
                        strExp = strExp & m_strLogic(i) & " " & m_strSpecId(i) & " " & m_strOperator(i) & " " & m_strCode(i) & "" & m_strBracket(i) & " "
                    End If
                Else
                    strExp = strExp & m_strLogic(i) & " " & m_strSpecId(i) & " " & m_strOperator(i) & " " & m_strCode(i) & " "
                End If
            Next

            Condition = strExp
        End Get
    End Property

    ''' <summary>
    ''' Same layout as Condition, but each id is followed by its spec name and each code by its
    ''' value, both in parentheses. Either part is blank when the TransAll tables lack it.
    ''' </summary>
    Public ReadOnly Property ConditionShow() As String
        Get
            Dim i As Integer
            Dim strExp As String = ""

            For i = 0 To m_iChildNum - 1
                If Len(m_strBracket(i)) > 0 Then
                    If Left(m_strBracket(i), 1) = "(" Then
                        strExp = strExp & m_strLogic(i) & " " & m_strBracket(i) & m_strSpecId(i) & " (" & GetSpec(m_strSpecId(i)) & ") " & m_strOperator(i) & " " & m_strCode(i) & " (" & GetCodeValue(m_strSpecId(i), m_strCode(i)) & ") "
                    Else
                        strExp = strExp & m_strLogic(i) & " " & m_strSpecId(i) & " (" & GetSpec(m_strSpecId(i)) & ") " & m_strOperator(i) & " " & m_strCode(i) & " (" & GetCodeValue(m_strSpecId(i), m_strCode(i)) & ") " & m_strBracket(i) & " "
                    End If
                Else
                    strExp = strExp & m_strLogic(i) & " " & m_strSpecId(i) & " (" & GetSpec(m_strSpecId(i)) & ") " & m_strOperator(i) & " " & m_strCode(i) & " (" & GetCodeValue(m_strSpecId(i), m_strCode(i)) & ") "
                End If
            Next

            ConditionShow = strExp
        End Get
    End Property


    '逻辑后缀运算方法
    Private m_ResultStack(20) As Boolean
    ''' <summary>
    ''' Saved results and connectives for open brackets during Succeed, 21 slots each; m_iUp is the
    ''' next free slot.
    ''' </summary>
    Private m_LogicStack(20) As String
    Private m_iUp As Integer

    ''' <summary>
    ''' Lowers the depth and returns the saved pair at the new top. A negative depth only shows a
    ''' message and leaves the ByRef arguments unchanged.
    ''' </summary>
    Private Sub Pop(ByRef Result As Boolean, ByRef Logic As String)

        If m_iUp < 0 Then
            MsgBox(Resource.ResourceComm.GetResourceInfo("M_IllegalOperationOfStack"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If m_iUp > 0 Then m_iUp = m_iUp - 1
        Result = m_ResultStack(m_iUp)
        Logic = m_LogicStack(m_iUp)
    End Sub


    ''' <summary>
    ''' Saves a pair in the next free slot and raises the depth; Succeed calls this once per opening
    ''' bracket.
    ''' </summary>
    Private Sub Push(ByVal Result As Boolean, ByVal Logic As String)
        m_ResultStack(m_iUp) = Result
        m_LogicStack(m_iUp) = Logic
        m_iUp = m_iUp + 1
    End Sub


    ''' <summary>
    ''' Empties the stack by resetting the depth, so Succeed starts each run without leftovers from
    ''' an earlier one.
    ''' </summary>
    Private Sub Clear()
        m_iUp = 0
    End Sub


    ''' <summary>
    ''' Hands back a row's connective, id, operator and code through the ByRef arguments; the
    ''' bracket text is not returned.
    ''' </summary>
    Public Sub getValue(ByVal iNo As Integer, ByRef Logic As String, ByRef id As String, ByRef Operater As String, ByRef Code As String)
        Logic = m_strLogic(iNo)
        id = m_strSpecId(iNo)
        Operater = m_strOperator(iNo)
        Code = m_strCode(iNo)
    End Sub


    ''' <summary>
    ''' Operator text is matched against resource strings. The order value is the left-hand side and
    ''' Code the right-hand side, so "&gt;" is true when the order value exceeds Code. Example: Code
    ''' "10" with order value "12" gives 10 &lt; 12, so "&gt;" is true.
    ''' </summary>
    Private Function Compare(ByVal id As String, ByVal Action As String, ByVal Code As String) As Boolean
        ' An operator that matches no case leaves the function at its default of False.
        Select Case Action
            Case Resource.ResourceComm.GetResourceInfo("C_equal") '"="
                ' Equality and inequality compare the values as strings, so "1" and "1.0" count as
                ' different.
                If Code = m_objOrderSpec.GetSpec(id) Then
                    Compare = True
                Else
                    Compare = False
                End If
            Case Resource.ResourceComm.GetResourceInfo("C_notequal") '"<>"
                If Code <> m_objOrderSpec.GetSpec(id) Then
                    Compare = True
                Else
                    Compare = False
                End If
            Case Resource.ResourceComm.GetResourceInfo("C_greaterthan") '">"
                ' Numeric operators give False for a blank or all-space order value, before any
                ' CDbl conversion is tried.
                If (Len(Trim(m_objOrderSpec.GetSpec(id))) = 0) Then
                    Compare = False
                Else
                    If CDbl(Code) < CDbl(m_objOrderSpec.GetSpec(id)) Then
                        Compare = True
                    Else
                        Compare = False
                    End If
                End If

            Case Resource.ResourceComm.GetResourceInfo("C_lessthan") '"<"
                If (Len(Trim(m_objOrderSpec.GetSpec(id))) = 0) Then
                    Compare = False
                Else
                    If CDbl(Code) > CDbl(m_objOrderSpec.GetSpec(id)) Then
                        Compare = True
                    Else
                        Compare = False
                    End If
                End If

            Case Resource.ResourceComm.GetResourceInfo("C_greathanorequal") '">="
                If (Len(Trim(m_objOrderSpec.GetSpec(id))) = 0) Then
                    Compare = False
                Else
                    If CDbl(Code) <= CDbl(m_objOrderSpec.GetSpec(id)) Then
                        Compare = True
                    Else
                        Compare = False
                    End If
                End If

            Case Resource.ResourceComm.GetResourceInfo("C_lessthanequalto") '"<="
                If (Len(Trim(m_objOrderSpec.GetSpec(id))) = 0) Then
                    Compare = False
                Else
                    If CDbl(Code) >= CDbl(m_objOrderSpec.GetSpec(id)) Then
                        Compare = True
                    Else
                        Compare = False
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Linear search for the spec name of an id. The first match wins, and an unknown id gives an
    ''' empty string.
    ''' </summary>
    Private Function GetSpec(ByVal id As String) As String
        Dim i As Integer

        For i = 0 To m_iSpecNumber - 1
            If m_strAllSpecId(i) = id Then
                GetSpec = m_strAllSpec(i)
                Exit Function
            End If
        Next
        GetSpec = ""
    End Function

    ''' <summary>
    ''' Matches on both spec id and code, since one code can appear under several specs; gives an
    ''' empty string when absent.
    ''' </summary>
    Private Function GetCodeValue(ByVal id As String, ByVal Code As String) As String
        Dim i As Integer

        For i = 0 To m_iSpecCode - 1
            If m_strAllCodeId(i) = id And m_strAllCode(i) = Code Then
                GetCodeValue = m_strAllValue(i)
                Exit Function
            End If
        Next
        GetCodeValue = ""
    End Function

    ''' <summary>
    ''' iAddLeft starts as the number of openings on the begin row and iAddRight as the number of
    ''' closings on the end row. Closings in between that exceed the openings seen so far use up
    ''' begin-row openings. Openings still unmatched after the scan use up end-row closings.
    ''' </summary>
    Private Function CheckBracket(ByVal iBegin As Integer, ByVal iEnd As Integer) As Integer
        '返回0，可以加括号；等于1可以删括号；小于0不可进行括号操作。
        Dim i As Integer
        Dim iAddLeft As Integer, iAddRight As Integer
        Dim iBalanceNumber As Integer

        '检查开始、结束行的括号是有效的.
        If iBegin >= iEnd Then CheckBracket = -1 : Exit Function

        ' A begin row that closes, or an end row that opens, cannot bound a group.
        iAddLeft = Len(m_strBracket(iBegin))
        iAddRight = Len(m_strBracket(iEnd))
        If (iAddLeft > 0) Then
            If Left(m_strBracket(iBegin), 1) = ")" Then CheckBracket = -1 : Exit Function
        End If

        If iAddRight > 0 Then
            If Left(m_strBracket(iEnd), 1) = "(" Then CheckBracket = -1 : Exit Function
        End If

        '检查中间部分是否平衡
        iBalanceNumber = 0
        ' Only rows strictly between the two ends are scanned; iBalanceNumber counts openings that
        ' are not yet closed.
        For i = iBegin + 1 To iEnd - 1
            If Len(m_strBracket(i)) > 0 Then
                If Left(m_strBracket(i), 1) = "(" Then
                    iBalanceNumber = iBalanceNumber + Len(m_strBracket(i))
                Else
                    If iBalanceNumber < Len(m_strBracket(i)) Then
                        iAddLeft = iAddLeft - Len(m_strBracket(i)) + iBalanceNumber
                        iBalanceNumber = 0
                    Else
                        iBalanceNumber = iBalanceNumber - Len(m_strBracket(i))
                    End If
                End If
            End If
        Next i
        ' Example: brackets "(", "", ")" on rows 0 to 2 give 1 and 1, so the pair can be removed.
        ' All three empty give 0 and 0, so a pair can be added. "", "(", "" gives 0 - 1 = -1, a
        ' range that would cut across a group.
        iAddRight = iAddRight - iBalanceNumber

        '必须加几个括号
        If iAddLeft < 0 Or iAddRight < 0 Then
            CheckBracket = -1
        ElseIf iAddLeft = 0 Or iAddRight = 0 Then
            CheckBracket = 0
        Else
            CheckBracket = 1
        End If

    End Function


    '向缓冲器中加入一个条件，从功能上相当于追加条件
    Public Sub Append(ByVal Logic As String, ByVal id As String, ByVal operatorName As String, ByVal Code As String)
        ' The arrays keep one spare slot past the new row, and the new row has no brackets. Row
        ' 0's connective is blanked, so the first row never carries one even when the list started
        ' empty.
        m_iChildNum = m_iChildNum + 1

        ReDim Preserve m_strCode(m_iChildNum), m_strSpecId(m_iChildNum), m_strOperator(m_iChildNum), m_strLogic(m_iChildNum), m_strBracket(m_iChildNum)
        m_strSpecId(m_iChildNum - 1) = id
        m_strOperator(m_iChildNum - 1) = operatorName
        m_strLogic(m_iChildNum - 1) = Logic
        m_strCode(m_iChildNum - 1) = Code
        m_strBracket(m_iChildNum - 1) = ""
        m_strLogic(0) = ""
    End Sub

    '向缓冲器中插入一个条件，从功能上相当于插入一个条件
    Public Sub Insert(ByVal iNo As Integer, ByVal Logic As String, ByVal id As String, ByVal operatorName As String, ByVal Code As String)
        Dim i As Integer

        ' Rows from iNo onward move up one place, working from the end so that nothing is
        ' overwritten; iNo must lie between 0 and the old count.
        m_iChildNum = m_iChildNum + 1

        ReDim Preserve m_strCode(m_iChildNum), m_strSpecId(m_iChildNum), m_strOperator(m_iChildNum), m_strLogic(m_iChildNum), m_strBracket(m_iChildNum)
        For i = m_iChildNum - 1 To iNo + 1 Step -1
            m_strSpecId(i) = m_strSpecId(i - 1)
            m_strOperator(i) = m_strOperator(i - 1)
            m_strLogic(i) = m_strLogic(i - 1)
            m_strCode(i) = m_strCode(i - 1)
            m_strBracket(i) = m_strBracket(i - 1)
        Next
        m_strSpecId(iNo) = id
        m_strOperator(iNo) = operatorName
        m_strLogic(iNo) = Logic
        m_strCode(iNo) = Code
        m_strBracket(iNo) = ""

        ' A new first row loses its connective. The former first row, now row 1, gets the resource
        ' "and" connective so that a connective still joins it to the row before.
        If iNo = 0 Then
            m_strLogic(0) = ""
            If m_iChildNum > 1 Then m_strLogic(1) = Resource.ResourceComm.GetResourceInfo("C_and")
        End If
    End Sub

    '从缓冲器中删除一个条件，从功能上相当于卸除一个条件
    Public Function DelItem(ByVal iNo As Integer) As Boolean
        Dim i As Integer

        ' Out-of-range indexes are refused, and so are rows holding brackets (after a message), so
        ' a delete never leaves a bracket without its partner.
        If iNo < 0 Or iNo >= m_iChildNum Then Return False
        '如果删除项内部有嵌套括号，则不能删除此条件
        If Len(m_strBracket(iNo)) > 0 Then MsgBox(Resource.ResourceComm.GetResourceInfo("M_CannotDelInLineHaveNestedDelNestedFirst"), MsgBoxStyle.Information) : Return False

        m_iChildNum = m_iChildNum - 1

        ' After the decrement the loop runs to the new count and reads the spare slot past the old
        ' last row. The arrays then shrink, and a row that becomes first has its connective
        ' blanked.
        For i = iNo To m_iChildNum
            m_strSpecId(i) = m_strSpecId(i + 1)
            m_strOperator(i) = m_strOperator(i + 1)
            m_strLogic(i) = m_strLogic(i + 1)
            m_strCode(i) = m_strCode(i + 1)
            m_strBracket(i) = m_strBracket(i + 1)
        Next
        If iNo = 0 And m_iChildNum > 0 Then m_strLogic(0) = ""

        ReDim Preserve m_strCode(m_iChildNum), m_strSpecId(m_iChildNum), m_strOperator(m_iChildNum), m_strLogic(m_iChildNum), m_strBracket(m_iChildNum)

        Return True
    End Function

    '在缓冲器中替换一个条件，从功能上相当于修改一个条件
    Public Sub ReplaceItem(ByVal iNo As Integer, ByVal Logic As String, ByVal id As String, ByVal operatorName As String, ByVal Code As String)
        ' The row's bracket text is kept, so existing groups stay intact; row 0's connective is
        ' forced blank.
        m_strSpecId(iNo) = id
        m_strOperator(iNo) = operatorName
        m_strLogic(iNo) = Logic
        m_strCode(iNo) = Code

        If iNo = 0 Then m_strLogic(0) = ""
    End Sub

    '给缓冲器中的条件加括号，包括iBegin,iEnd两行
    Public Function AddBracket(ByVal iBegin As Integer, ByVal iEnd As Integer) As Boolean
        ' Adds a pair only when CheckBracket returns 0. The opening goes on iBegin and the closing
        ' on iEnd, each appended to that row's existing run.
        If CheckBracket(iBegin, iEnd) <> 0 Then Return False

        m_strBracket(iBegin) = m_strBracket(iBegin) & "("
        m_strBracket(iEnd) = m_strBracket(iEnd) & ")"

        Return True
    End Function

    '从缓冲器中的条件去掉括号，包括iBegin,iEnd两行
    Public Function RemoveBracket(ByVal iBegin As Integer, ByVal iEnd As Integer) As Boolean
        ' Removes a pair only when CheckBracket returns 1, meaning both end rows carry brackets
        ' that bound exactly this range; the last character of each run is cut.
        If CheckBracket(iBegin, iEnd) <> 1 Then Return False

        m_strBracket(iBegin) = Left(m_strBracket(iBegin), Len(m_strBracket(iBegin)) - 1)
        m_strBracket(iEnd) = Left(m_strBracket(iEnd), Len(m_strBracket(iEnd)) - 1)

        Return True
    End Function


    ''' <summary>
    ''' Shows one row with the spec name after the id and the code value after the code, brackets
    ''' placed as in Condition.
    ''' </summary>
    Public Function GetChildShow(ByVal iNo As Integer) As String
        If Len(m_strBracket(iNo)) > 0 Then
            If Left(m_strBracket(iNo), 1) = "(" Then
                GetChildShow = m_strLogic(iNo) & " " & m_strBracket(iNo) & m_strSpecId(iNo) & "(" & GetSpec(m_strSpecId(iNo)) & ") " & m_strOperator(iNo) & " " & m_strCode(iNo) & " (" & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo)) & ")"
            Else
                GetChildShow = m_strLogic(iNo) & " " & m_strSpecId(iNo) & "(" & GetSpec(m_strSpecId(iNo)) & ") " & m_strOperator(iNo) & " " & m_strCode(iNo) & " (" & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo)) & ") " & m_strBracket(iNo)
            End If
        Else
            GetChildShow = m_strLogic(iNo) & " " & m_strSpecId(iNo) & "(" & GetSpec(m_strSpecId(iNo)) & ") " & m_strOperator(iNo) & " " & m_strCode(iNo) & " (" & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo)) & ")"
        End If

    End Function

    ''' <summary>
    ''' Puts the spec name and code value in place of the id and code; names or values not found
    ''' come out blank.
    ''' </summary>
    Public Function GetChild(ByVal iNo As Integer) As String
        If Len(m_strBracket(iNo)) > 0 Then
            If Left(m_strBracket(iNo), 1) = "(" Then
                GetChild = m_strLogic(iNo) & " " & m_strBracket(iNo) & GetSpec(m_strSpecId(iNo)) & " " & m_strOperator(iNo) & " " & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo))
            Else
                GetChild = m_strLogic(iNo) & " " & GetSpec(m_strSpecId(iNo)) & " " & m_strOperator(iNo) & " " & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo)) & m_strBracket(iNo)
            End If
        Else
            GetChild = m_strLogic(iNo) & " " & GetSpec(m_strSpecId(iNo)) & " " & m_strOperator(iNo) & " " & GetCodeValue(m_strSpecId(iNo), m_strCode(iNo))
        End If
    End Function

    ''' <summary>
    ''' Parses with a state machine on StartToParse: 0 reads the connective, 1 the id, 2 the
    ''' operator, 3 the code, and 4 marks a finished row. Parsing starts at 1 because the first row
    ''' has no connective.
    ''' </summary>
    Public Sub Init(ByVal Condition As String)
        Dim i As Integer
        Dim StartToParse As Short
        Dim token As String
        Dim currentChar As String
        Dim Logic As String
        Dim id As String
        Dim operatorName As String
        Dim Code As String
        Dim Bracket As String

        Logic = ""
        id = ""
        operatorName = ""
        Code = ""
        Bracket = ""
        currentChar = ""
        m_strCondition = Condition
        m_iChildNum = 0
        ' Text of two characters or fewer leaves the list empty.
        If Len(Condition) <= 2 Then Exit Sub

        StartToParse = 1
        token = ""
        For i = 1 To Len(m_strCondition)
            currentChar = Mid(m_strCondition, i, 1)
            ' A space ends a token and advances the state; repeated spaces are skipped because the
            ' token is then empty.
            If currentChar = " " Then
                If token <> "" Then
                    If StartToParse = 0 Then
                        Logic = token
                        token = ""
                        StartToParse = 1
                    ElseIf StartToParse = 1 Then
                        id = token
                        token = ""
                        StartToParse = 2
                    ElseIf StartToParse = 2 Then
                        operatorName = token
                        token = ""
                        StartToParse = 3
                    ElseIf StartToParse = 3 Then
                        Code = token
                        token = ""
                        StartToParse = 4
                    End If
                End If
            Else
                ' Brackets never enter a token. They collect in Bracket for the row being read, so
                ' "(" before the id and ")" after the code both land on that row.
                If currentChar = "(" Then
                    Bracket = Bracket & currentChar
                Else
                    If currentChar = ")" Then
                        Bracket = Bracket & currentChar
                    Else
                        ' A non-space character in state 4 starts the next connective, so the
                        ' finished row is stored first and the state returns to 0. Example: in "A
                        ' = 1 or (B > 2", the "o" of "or" stores the row A = 1.
                        If StartToParse = 4 Then
                            m_iChildNum = m_iChildNum + 1
                            ReDim Preserve m_strCode(m_iChildNum), m_strSpecId(m_iChildNum), m_strOperator(m_iChildNum), m_strLogic(m_iChildNum), m_strBracket(m_iChildNum)
                            m_strSpecId(m_iChildNum - 1) = id
                            m_strOperator(m_iChildNum - 1) = operatorName
                            m_strLogic(m_iChildNum - 1) = Logic
                            m_strCode(m_iChildNum - 1) = Code
                            m_strBracket(m_iChildNum - 1) = Bracket
                            token = ""
                            id = ""
                            operatorName = ""
                            Logic = ""
                            Code = ""
                            Bracket = ""
                            StartToParse = 0
                        End If
                        token = token & currentChar
                    End If
                End If
            End If
        Next i

        ' State 3 means the text ended right after the code with no trailing space. The code
        ' is still held in token.
        If StartToParse = 4 Or StartToParse = 3 Then
            If StartToParse = 3 Then Code = token
            ' Stores the final row. If the text ends in states 0 to 2, the partial row is dropped.
            m_iChildNum = m_iChildNum + 1
            ReDim Preserve m_strCode(m_iChildNum), m_strSpecId(m_iChildNum), m_strOperator(m_iChildNum), m_strLogic(m_iChildNum), m_strBracket(m_iChildNum)
            m_strSpecId(m_iChildNum - 1) = id
            m_strOperator(m_iChildNum - 1) = operatorName
            m_strLogic(m_iChildNum - 1) = Logic
            m_strCode(m_iChildNum - 1) = Code
            m_strBracket(m_iChildNum - 1) = Bracket
            id = ""
            operatorName = ""
            Logic = ""
            Code = ""
            Bracket = ""
            StartToParse = 0
        End If
    End Sub

    ''' <summary>
    ''' Folds rows left to right with no precedence between "and" and "or". AllPreCondition holds
    ''' the result so far, and any connective other than the resource "and" acts as "or". Example:
    ''' "A or B and C" is evaluated as (A or B) and C.
    ''' </summary>
    Public Function Succeed() As Boolean
        Dim i As Integer, j As Integer
        Dim NowCondition As Boolean
        Dim AllPreCondition As Boolean
        Dim PreLogic As String

        If m_objOrderSpec Is Nothing Then
            MsgBox(Resource.ResourceComm.GetResourceInfo("M_ErrorNotSetOrderParameter"), MsgBoxStyle.Information)
            Succeed = False
            Exit Function
        End If

        ' An empty expression counts as not met.
        If m_iChildNum <= 0 Then
            Succeed = False
            Exit Function
        End If

        '正式开始
        Clear()

        NowCondition = False '记录当前条件的真假值
        AllPreCondition = True '记录原来条件的真假值
        ' AllPreCondition starts True, so a first row folded as "and" yields its own value.
        ' Row 0 is set back to blank once the loop is done.
        m_strLogic(0) = Resource.ResourceComm.GetResourceInfo("C_and") '第一个条件设置为“and”

        For i = 0 To m_iChildNum - 1
            '确定当前条件的值
            NowCondition = Compare(m_strSpecId(i), m_strOperator(i), m_strCode(i))
            '确定当前条件及原有条件的关系
            If Len(m_strBracket(i)) > 0 Then
                ' Each "(" pushes the result so far with this row's connective, and the group then
                ' starts from this row's own value.
                If Left(m_strBracket(i), 1) = "(" Then
                    For j = 1 To Len(m_strBracket(i))
                        Push(AllPreCondition, m_strLogic(i))
                    Next j
                    AllPreCondition = NowCondition
                Else
                    ' A closing row first joins its value to the group. Each ")" then pops a saved
                    ' result and joins the group to it with the connective saved when the group
                    ' opened.
                    PreLogic = m_strLogic(i)

                    Select Case PreLogic
                        Case Resource.ResourceComm.GetResourceInfo("C_and")
                            If NowCondition And AllPreCondition Then
                                NowCondition = True
                            Else
                                NowCondition = False
                            End If
                        Case Else
                            If NowCondition And AllPreCondition Then
                                NowCondition = True
                            ElseIf NowCondition Or AllPreCondition Then
                                NowCondition = True
                            Else
                                NowCondition = False
                            End If
                    End Select
                    For j = 1 To Len(m_strBracket(i))
                        Pop(AllPreCondition, PreLogic)
                        If PreLogic = Resource.ResourceComm.GetResourceInfo("C_and") Then
                            If NowCondition And AllPreCondition Then
                                NowCondition = True
                            Else
                                NowCondition = False
                            End If
                        ElseIf NowCondition And AllPreCondition Then
                            NowCondition = True
                        ElseIf NowCondition Or AllPreCondition Then
                            NowCondition = True
                        Else
                            NowCondition = False
                        End If
                    Next j
                    AllPreCondition = NowCondition
                End If
            Else
                ' Without brackets, the row folds straight into the result. Example: "A = 1 or (B
                ' > 2 and C < 3)" with A false and B, C true. Row 0 gives False; row 1 pushes
                ' False with "or" and starts at True. Row 2 gives True and True, then pops to True
                ' or False, so the result is True.
                Select Case m_strLogic(i)
                    Case Resource.ResourceComm.GetResourceInfo("C_and")
                        If NowCondition And AllPreCondition Then
                            AllPreCondition = True
                        Else
                            AllPreCondition = False
                        End If
                    Case Else
                        If NowCondition And AllPreCondition Then
                            AllPreCondition = True
                        ElseIf NowCondition Or AllPreCondition Then
                            AllPreCondition = True
                        Else
                            AllPreCondition = False
                        End If

                End Select
            End If
        Next i
        ' Row 0's connective goes back to blank, so the rebuilt and displayed text stays as
        ' before.
        m_strLogic(0) = ""

        Succeed = AllPreCondition
    End Function

    ''' <summary>
    ''' Each table is sized from its own argument's upper bound, but the spec count comes from
    ''' AllSpec and the code count from AllCode.
    ''' </summary>
    Public Sub TransAll(ByVal AllSpec() As String, ByVal AllSpecId() As String, ByVal AllSpecType() As String, _
                    ByVal AllCodeId() As String, ByVal AllValue() As String, ByVal AllCode() As String)
        Dim i As Integer

        ' Under On Error Resume Next, a failing statement, such as an index past the end of a
        ' shorter array, is skipped and the copy carries on.
        On Error Resume Next

        ReDim m_strAllSpec(UBound(AllSpec)), m_strAllSpecId(UBound(AllSpecId)), m_strAllSpecType(UBound(AllSpecType)), m_strAllCodeId(UBound(AllCodeId)), _
                    m_strAllValue(UBound(AllValue)), m_strAllCode(UBound(AllCode))

        m_iSpecNumber = UBound(AllSpec) + 1
        m_iSpecCode = UBound(AllCode) + 1

        For i = 0 To m_iSpecNumber - 1
            m_strAllSpec(i) = AllSpec(i)
            m_strAllSpecId(i) = AllSpecId(i)
            m_strAllSpecType(i) = AllSpecType(i)
        Next
        For i = 0 To m_iSpecCode - 1
            m_strAllCodeId(i) = AllCodeId(i)
            m_strAllValue(i) = AllValue(i)
            m_strAllCode(i) = AllCode(i)
        Next
    End Sub


End Class
