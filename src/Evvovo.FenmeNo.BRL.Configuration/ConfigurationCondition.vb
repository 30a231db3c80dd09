' Keeps an editable, ordered list of configuration conditions for one part, sub-part, version and
' view in memory, and loads it from and writes it back to one of three condition tables chosen by
' m_type. Callers set the key properties and the type, then call InitConditions to load the rows,
' which also fixes the table Save writes to. They edit the list with Add, Remove,
' ReplaceCondition, MoveUp and MoveDown, then call Save to replace the stored rows in one
' transaction. InitCfgSpecification loads the specification and code tables into arrays for the
' child-condition helper, which GetConditionShow and Getpartnumber use to render or evaluate each
' condition string. GetCFGChange lists the stored rows as deletions and the in-memory conditions
' as additions.
Imports System.Data.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource

Public Class ConfigurationCondition
    ''' <summary>
    ''' m_strtable is assigned only in GetConditions, so Save and the table name it writes to depend
    ''' on InitConditions or Getpartnumber having run first with the same m_type.
    ''' </summary>
    Dim m_statusId, m_innerCode, m_strtable As String
    ''' <summary>
    ''' Shared by InitCfgSpecification, which hands it the specification arrays, and
    ''' GetConditionShow, which parses each stored condition string through it.
    ''' </summary>
    Dim m_objChild As New ConfigurationChildCondition
    ''' <summary>
    ''' Number of conditions held. Add and Remove keep the three condition arrays at an upper bound
    ''' equal to this count, leaving one unfilled trailing slot.
    ''' </summary>
    Dim m_iMaxNumber As Integer
    ''' <summary>
    ''' The same index in each array holds one condition's text, its logic operator and its value;
    ''' only types 0 and 1 fill operator and value from the table.
    ''' </summary>
    Dim m_strArray(), m_strOperator(), m_strValue() As String '需要控制的条件数组
    ''' <summary>
    ''' Lookup key: compared with superid and SubID for types 0 to 2, and with prdid and partID for
    ''' type 3.
    ''' </summary>
    Dim m_PartId, m_SubPartId As String
    ''' <summary>
    ''' Specification table (name, id, type) and code table (specification id, code, value) as six
    ''' parallel arrays filled by InitCfgSpecification.
    ''' </summary>
    Dim m_strAllSpec(), m_strAllSpecId(), m_strAllSpecType(), m_strAllCodeId(), m_strAllValue(), m_strAllCode() As String
    ''' <summary>
    ''' Initialised in InitCfgSpecification and given to the evaluator in Getpartnumber as its
    ''' OrderSpec.
    ''' </summary>
    Dim m_objUserCode As New ConfigurationUserCode
    Dim m_iSpecNumber As Integer    '所有规范的数量（不含大类）
    ''' <summary>
    ''' Number of rows loaded into the code arrays, the counterpart of m_iSpecNumber.
    ''' </summary>
    Dim m_iSpecCode As Integer
    Dim m_SuperVer As Integer   '版本  ***
    Dim m_GroupName As String   '组属性名称
    Dim m_type As Integer   '0：零件，系列零件，1：专用条件，2：自定义组条件， 3 表示产品编码条件
    Dim bUser As Boolean  '标识是否使用User表里配置的产品规范和大类 “00”
    Dim m_Viewtype As Integer      '视图类型
    ''' <summary>
    ''' Read only by InitCfgSpecification, so it must be set before that call to have any effect.
    ''' </summary>
    Public WriteOnly Property IsUser() As Boolean
        Set(ByVal Value As Boolean)
            bUser = Value
        End Set
    End Property
    ''' <summary>
    ''' Selects the table and key columns in GetConditions, Save and GetCFGChange; values outside 0
    ''' to 3 build no query.
    ''' </summary>
    Public WriteOnly Property iType() As Integer
        Set(ByVal Value As Integer)
            m_type = Value
        End Set
    End Property
    ''' <summary>
    ''' Used only for type 2, where it is matched against the name column of cfggroupcondition.
    ''' </summary>
    Public WriteOnly Property GroupName() As String
        Set(ByVal Value As String)
            m_GroupName = Value
        End Set
    End Property
    ''' <summary>
    ''' Matched against superver for types 0 to 2; type 3 queries have no version filter.
    ''' </summary>
    Public WriteOnly Property SuperVer() As Integer
        Set(ByVal Value As Integer)
            m_SuperVer = Value
        End Set
    End Property
    Public WriteOnly Property Viewtype() As Integer
        Set(ByVal Value As Integer)
            m_Viewtype = Value
        End Set
    End Property
    Public Property PartID() As String
        Get
            PartID = m_PartId
        End Get
        Set(ByVal Value As String)
            m_PartId = Value
        End Set
    End Property
    Public Property SubPartId() As String
        Get
            SubPartId = m_SubPartId
        End Get
        Set(ByVal Value As String)
            m_SubPartId = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only from outside; Add, Remove and GetConditions change it.
    ''' </summary>
    Public ReadOnly Property MaxNumber() As Integer
        Get
            MaxNumber = m_iMaxNumber
        End Get
    End Property
    ''' <summary>
    ''' Overwritten with the current user by InitCfgSpecification when IsUser is set.
    ''' </summary>
    Public Property StatusId() As String
        Get
            StatusId = m_statusId
        End Get
        Set(ByVal Value As String)
            m_statusId = Value
        End Set
    End Property
    Public Property InnerCode() As String
        Get
            InnerCode = m_innerCode
        End Get
        Set(ByVal Value As String)
            m_innerCode = Value
        End Set
    End Property

    '将字符串中的单引号转义，以便放入SQL语句
    Private Shared Function SqlStr(ByVal value As String) As String
        ' For example O'Ring becomes O''Ring; every string literal in this class's SQL goes
        ' through here.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Reloads the list from the table chosen by m_type, ordered by ListNo so each in-memory index
    ''' matches the saved order. Unsaved edits are replaced, because the count is reset and rows are
    ''' written again from index 0 through Add.
    ''' </summary>
    Private Sub GetConditions()
        Dim i As Integer, m_rsTemp As BaseDataReader
        Dim strSQL As String = ""
        '##SQL: 根据PartId和SubPartId,superver,生成SQL语句strSql
        If m_type = 0 Then
            m_strtable = "cfgcondition"
            ' With a "sql" database the key is compared as stored; otherwise both column and value
            ' are upper-cased, so the match ignores case, e.g. part ab1 finds AB1.
            If DatabaseType = "sql" Then
                strSQL = "select * from " & m_strtable & " where superid='" & SqlStr(m_PartId) & "' and SubID='" & SqlStr(m_SubPartId) & "' and superver=" & CStr(m_SuperVer) & " and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            Else
                strSQL = "select * from " & m_strtable & " where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and upper(SubID)='" & SqlStr(UCase(m_SubPartId)) & "' and superver=" & CStr(m_SuperVer) & " and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            End If
        ElseIf m_type = 1 Then
            m_strtable = "cfgcondition"
            If DatabaseType = "sql" Then
                strSQL = "select * from " & m_strtable & " where superid='" & SqlStr(m_PartId) & "' and SubID='" & SqlStr(m_SubPartId) & "' and superver=" & CStr(m_SuperVer) & " and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            Else
                strSQL = "select * from " & m_strtable & " where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and upper(SubID)='" & SqlStr(UCase(m_SubPartId)) & "' and superver=" & CStr(m_SuperVer) & " and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            End If
        ElseIf m_type = 2 Then
            ' Group conditions add the group name to the key.
            m_strtable = "cfggroupcondition"
            If DatabaseType = "sql" Then
                strSQL = "select * from " & m_strtable & " where superid='" & SqlStr(m_PartId) & "' and SubID='" & SqlStr(m_SubPartId) & "' and superver=" & CStr(m_SuperVer) & " and name='" & SqlStr(m_GroupName) & "' and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            Else
                strSQL = "select * from " & m_strtable & " where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and upper(SubID)='" & SqlStr(UCase(m_SubPartId)) & "' and superver=" & CStr(m_SuperVer) & " and upper(name)='" & SqlStr(UCase(m_GroupName)) & "' and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            End If
        ElseIf m_type = 3 Then
            ' Product conditions are keyed by prdid and partID only, with no version filter.
            m_strtable = "cfgprdcondition"
            If DatabaseType = "sql" Then
                strSQL = "select * from " & m_strtable & " where prdid='" & SqlStr(m_PartId) & "' and partID='" & SqlStr(m_SubPartId) & "' and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            Else
                strSQL = "select * from " & m_strtable & " where upper(prdid)='" & SqlStr(UCase(m_PartId)) & "' and upper(partID)='" & SqlStr(UCase(m_SubPartId)) & "' and (viewtype=" & CStr(m_Viewtype) & ") order by ListNo"
            End If
        End If

        '将所有的“条件”读到内存中便于后续的操作，所有的操作不操作数据库，提高效率。
        m_rsTemp = New BaseDataReader(strSQL)

        '#######################################################################################
        '##无记录，设置各项变量的最大值为0
        If Not m_rsTemp.HasRows Then
            ' With a count of 0, whatever the arrays still hold from an earlier load is no longer
            ' reachable through the count.
            m_iMaxNumber = 0
            m_rsTemp.Close()
            Exit Sub
        End If

        i = 0
        ' Reset before the loop because Add appends at index m_iMaxNumber; each Add raises it, so
        ' it already equals i when the loop ends.
        m_iMaxNumber = 0
        '# Gets field values into variables that are resident in Memory
        While m_rsTemp.Read()
            i = i + 1
            If m_type = 0 Then
                Me.Add(m_rsTemp("Condition").ToString(), m_rsTemp("LogicOperation").ToString(), IIf(IsDBNull(m_rsTemp("Value").ToString()), "", m_rsTemp("Value").ToString()).ToString())
            ElseIf m_type = 1 Then
                Me.Add(m_rsTemp("Condition").ToString(), m_rsTemp("LogicOperation").ToString(), IIf(IsDBNull(m_rsTemp("Value").ToString()), "", m_rsTemp("Value").ToString()).ToString())
            Else
                ' Types 2 and 3 carry only the condition text; operator and value stay empty.
                Me.Add(m_rsTemp("Condition").ToString(), "", "")
            End If
        End While
        m_iMaxNumber = i
        m_rsTemp.Close()
    End Sub

    ''' <summary>
    ''' Besides loading the list, this is what sets the table Save will write to.
    ''' </summary>
    Public Sub InitConditions()
        GetConditions()
    End Sub
    ''' <summary>
    ''' Builds the lookup data for the child-condition helper and chooses the user/code context. Any
    ''' exception is swallowed, so on failure the arrays and context may be only partly filled. When
    ''' IsUser is true, both parameters are ignored in favour of the current user and code "00".
    ''' </summary>
    Public Sub InitCfgSpecification(Optional ByVal strStatusId As String = "", Optional ByVal InnerCode As String = "")
        Dim objPro As New ColProperties
        Dim objCol, objCol2 As Collection
        Dim objCfgSpecificationID As ClassProperty    '规范ID
        Dim objSpecificationCode As ClassProperty '规范的描述
        Dim objCode As ClassProperty  '规范ID
        Dim objValue As ClassProperty
        Dim objCfgType As ClassProperty
        Try
            objPro.ClsId = "CfgSpecification"
            objPro.ClassprosInitialize()
            objCol = objPro.GetObjColWhere("")
            ' The counter doubles as the array upper bound: after n objects each array has upper
            ' bound n, with the last slot unused.
            m_iSpecNumber = 0
            If Not objCol Is Nothing Then
                For Each objPro In objCol
                    '确认
                    m_iSpecNumber = m_iSpecNumber + 1

                    '确定数组大小
                    ReDim Preserve m_strAllSpec(m_iSpecNumber)
                    ReDim Preserve m_strAllSpecId(m_iSpecNumber)
                    ReDim Preserve m_strAllSpecType(m_iSpecNumber)

                    objCfgSpecificationID = objPro("CfgSpecificationsID")
                    objSpecificationCode = objPro("CfgSpecificationName")
                    objCfgType = objPro("CfgType")
                    ' Item n-1 is written, so the three arrays stay aligned by index with the
                    ' specification they describe.
                    m_strAllSpec(m_iSpecNumber - 1) = Trim(objSpecificationCode.Value.ToString)
                    m_strAllSpecId(m_iSpecNumber - 1) = Trim(objCfgSpecificationID.Value.ToString)
                    m_strAllSpecType(m_iSpecNumber - 1) = Trim(objCfgType.Value.ToString)
                Next
            End If

            objPro.ClsId = "SpecificationCode"
            objPro.ClassprosInitialize()
            objCol2 = objPro.GetObjColWhere("")
            m_iSpecCode = 0
            If Not objCol2 Is Nothing Then
                For Each objPro In objCol2
                    m_iSpecCode = m_iSpecCode + 1

                    '确定数组大小
                    ReDim Preserve m_strAllCodeId(m_iSpecCode)
                    ReDim Preserve m_strAllCode(m_iSpecCode)
                    ReDim Preserve m_strAllValue(m_iSpecCode)

                    objValue = objPro("Value")
                    objCode = objPro("Code")
                    objCfgSpecificationID = objPro("CfgSpecificationID")

                    m_strAllCodeId(m_iSpecCode - 1) = Trim(objCfgSpecificationID.Value.ToString)
                    m_strAllCode(m_iSpecCode - 1) = Trim(objCode.Value.ToString)
                    m_strAllValue(m_iSpecCode - 1) = Trim(objValue.Value.ToString)
                Next
            End If

            ' Index k of the first three arrays describes one specification, and index k of the
            ' last three describes one code row.
            m_objChild.TransAll(m_strAllSpec, m_strAllSpecId, m_strAllSpecType, m_strAllCodeId, m_strAllValue, m_strAllCode)

            ' The chosen context is also stored in StatusId and InnerCode, so callers can read
            ' back which one was used.
            If bUser Then
                m_objUserCode.Init(g_PdmSystem.CurUser, "00")
                m_statusId = g_PdmSystem.CurUser
                m_innerCode = "00"
            Else
                m_objUserCode.Init(strStatusId, InnerCode)
                m_statusId = strStatusId
                m_innerCode = InnerCode
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Grows each array to upper bound m_iMaxNumber+1 and writes at index m_iMaxNumber, so one
    ''' spare slot always follows the last item. Example: with 2 items the arrays grow to upper
    ''' bound 3, the new item lands at index 2 and the count becomes 3. Duplicates are stored as
    ''' separate entries.
    ''' </summary>
    Public Sub Add(ByVal Condition As String, ByVal LogicOperation As String, ByVal Value As String)
        '当不存在时添加
        ReDim Preserve m_strArray(m_iMaxNumber + 1)
        m_strArray(m_iMaxNumber) = Condition
        ReDim Preserve m_strOperator(m_iMaxNumber + 1)
        m_strOperator(m_iMaxNumber) = LogicOperation
        ReDim Preserve m_strValue(m_iMaxNumber + 1)
        m_strValue(m_iMaxNumber) = Value
        m_iMaxNumber = m_iMaxNumber + 1
    End Sub

    ''' <summary>
    ''' No is zero-based. Items after No move up one place, with the last copy reading the spare
    ''' slot at index m_iMaxNumber, and then the arrays shrink by one. Example: A, B, C (upper bound
    ''' 3) with Remove(1) gives A, C, upper bound 2 and count 2.
    ''' </summary>
    Public Sub Remove(ByVal No As Integer)
        Dim i As Integer
        '第一步：移位，从上到下移
        If No < m_iMaxNumber Then
            For i = No To m_iMaxNumber - 1
                m_strArray(i) = m_strArray(i + 1)
                m_strOperator(i) = m_strOperator(i + 1)
                m_strValue(i) = m_strValue(i + 1)
            Next i
        End If
        '第二步：移除多余记录
        ReDim Preserve m_strArray(m_iMaxNumber - 1)
        ReDim Preserve m_strOperator(m_iMaxNumber - 1)
        ReDim Preserve m_strValue(m_iMaxNumber - 1)

        m_iMaxNumber = m_iMaxNumber - 1
    End Sub

    ''' <summary>
    ''' Overwrites the item at zero-based No in place; order and count stay the same.
    ''' </summary>
    Public Sub ReplaceCondition(ByVal No As Integer, ByVal Condition As String, ByVal OperatorName As String, ByVal Value As String)
        m_strArray(No) = Condition
        m_strOperator(No) = OperatorName
        m_strValue(No) = Value
    End Sub
    ''' <summary>
    ''' Swaps item No with the one before it in all three arrays, so No must be at least 1.
    ''' </summary>
    Public Sub MoveUp(ByVal No As Integer)

        Dim strTemp As String
        strTemp = m_strArray(No - 1)
        m_strArray(No - 1) = m_strArray(No)
        m_strArray(No) = strTemp

        strTemp = m_strOperator(No - 1)
        m_strOperator(No - 1) = m_strOperator(No)
        m_strOperator(No) = strTemp

        strTemp = m_strValue(No - 1)
        m_strValue(No - 1) = m_strValue(No)
        m_strValue(No) = strTemp
    End Sub
    ''' <summary>
    ''' Swaps item No with the one after it; a real item follows only when No is at most
    ''' m_iMaxNumber - 2, because the next index after the last item is the spare slot.
    ''' </summary>
    Public Sub MoveDown(ByVal No As Integer)
        Dim strTemp As String
        strTemp = m_strArray(No + 1)
        m_strArray(No + 1) = m_strArray(No)
        m_strArray(No) = strTemp

        strTemp = m_strOperator(No + 1)
        m_strOperator(No + 1) = m_strOperator(No)
        m_strOperator(No) = strTemp

        strTemp = m_strValue(No + 1)
        m_strValue(No + 1) = m_strValue(No)
        m_strValue(No) = strTemp
    End Sub
    ''' <summary>
    ''' The helper parses the stored string into parts, and their display texts are joined with
    ''' single spaces, e.g. parts X and Y give "X Y". Operator and value come back unchanged.
    ''' InitCfgSpecification passes the helper its specification arrays beforehand.
    ''' </summary>
    Public Sub GetConditionShow(ByVal No As Integer, ByRef Condition As String, ByRef OperatorName As String, ByRef Value As String)
        Dim a As Integer
        m_objChild.Init(m_strArray(No))
        Condition = ""

        For a = 0 To m_objChild.Number - 1
            If a = 0 Then
                Condition = Trim(m_objChild.GetChildShow(a))
            Else
                Condition = Condition & " " & Trim(m_objChild.GetChildShow(a))
            End If
        Next a
        OperatorName = m_strOperator(No)
        Value = m_strValue(No)
    End Sub
    ''' <summary>
    ''' Raw form as held in the arrays and written by Save, without the display translation.
    ''' </summary>
    Public Sub GetCondition(ByVal No As Integer, ByRef Condition As String, ByRef OperatorName As String, ByRef Value As String)
        Condition = m_strArray(No)
        OperatorName = m_strOperator(No)
        Value = m_strValue(No)
    End Sub
    ''' <summary>
    ''' Reloads the conditions from the table, discarding unsaved edits, and returns the first
    ''' match's result. -2 means no stored conditions and -3 means none succeeded. -1 means the
    ''' first type 0 match has the disable operator, and 0 is a match for any other type. Otherwise
    ''' the result is the match's value converted with CDbl.
    ''' </summary>
    Public Function Getpartnumber() As Double
        Dim partnumber As Double
        Dim i As Integer
        Dim objTemp As New ConfigurationChildCondition

        GetConditions()
        ' A separate evaluator leaves m_objChild untouched; it gets the arrays and user code that
        ' InitCfgSpecification fills.
        objTemp.TransAll(m_strAllSpec, m_strAllSpecId, m_strAllSpecType, m_strAllCodeId, m_strAllValue, m_strAllCode)
        objTemp.OrderSpec = m_objUserCode

        partnumber = -2
        For i = 0 To m_iMaxNumber - 1
            '初始化
            partnumber = -3
            objTemp.Init(m_strArray(i))

            If objTemp.Succeed() Then
                '零件、系列零件专用条件的处理
                If m_type = 0 Then
                    ' The operator is compared with localised resource text rather than a fixed
                    ' word, so the stored operator must come from the same resource.
                    If Trim(m_strOperator(i)) = ResourceComm.GetResourceInfo("C_Disable") Then
                        partnumber = -1
                    Else
                        ' CDbl throws for non-numeric text, and nothing here catches it. Example:
                        ' value "4" returns 4.
                        partnumber = CDbl(m_strValue(i))
                    End If
                    '显示条件的处理（零件、系列零件、标准件，自定义组条件(暂时没有做)）
                Else
                    ' Type 1 also takes this branch, although it loads operator and value.
                    partnumber = 0
                End If
                ' Only the first succeeding condition, in ListNo order, decides the result.
                Exit For
            End If

        Next i
        Return partnumber
    End Function

    ''' <summary>
    ''' Replaces every stored row for the key with the in-memory list in one transaction: delete
    ''' first, then one insert per item. On any error the transaction rolls back and the exception
    ''' is not passed on, so callers get no sign of a failed save.
    ''' </summary>
    Public Sub Save()
        Dim strSQL As String
        Dim i As Integer
        Dim dbConnection As DbConnection
        Dim dbTransaction As DbTransaction
        strSQL = ""
        dbConnection = CreateConnection()
        dbConnection.Open()
        dbTransaction = dbConnection.BeginTransaction()
        Try
            '第一步：删除已存在记录
            If m_type = 0 Or m_type = 1 Then
                If DatabaseType = "sql" Then
                    strSQL = "delete from " & m_strtable & " where superid='" & SqlStr(m_PartId) & "' and SubID='" & SqlStr(m_SubPartId) & "' and superver=" & CStr(m_SuperVer) & " and viewtype=" & CStr(m_Viewtype)
                Else
                    strSQL = "delete from " & m_strtable & " where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and upper(SubID)='" & SqlStr(UCase(m_SubPartId)) & "' and superver=" & CStr(m_SuperVer) & " and viewtype=" & CStr(m_Viewtype)
                End If
            ElseIf m_type = 2 Then
                If DatabaseType = "sql" Then
                    strSQL = "delete from " & m_strtable & " where superid='" & SqlStr(m_PartId) & "' and SubID='" & SqlStr(m_SubPartId) & "' and superver=" & CStr(m_SuperVer) & " and name='" & SqlStr(m_GroupName) & "' And Viewtype=" & CStr(m_Viewtype)
                Else
                    strSQL = "delete from " & m_strtable & " where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and upper(SubID)='" & SqlStr(UCase(m_SubPartId)) & "' and superver=" & CStr(m_SuperVer) & " and upper(name)='" & SqlStr(UCase(m_GroupName)) & "' And Viewtype=" & CStr(m_Viewtype)
                End If
            ElseIf m_type = 3 Then
                If DatabaseType = "sql" Then
                    strSQL = "delete from " & m_strtable & " where prdid='" & SqlStr(m_PartId) & "' and partID='" & SqlStr(m_SubPartId) & "' and viewtype=" & CStr(m_Viewtype)

                Else
                    strSQL = "delete from " & m_strtable & " where upper(prdid)='" & SqlStr(UCase(m_PartId)) & "' and upper(partID)='" & SqlStr(UCase(m_SubPartId)) & "' and viewtype=" & CStr(m_Viewtype)
                End If
            End If
            AccessDatabase.ExecuteNonQuery(strSQL, dbTransaction)
            '第二步：添加记录
            For i = 0 To m_iMaxNumber - 1
                If m_type = 0 Or m_type = 1 Then
                    ' Inserts are positional, so the value order must match the table's column
                    ' order. ListNo is written as the index, e.g. 2 for the third item, which is
                    ' what GetConditions orders by.
                    strSQL = "insert into " & m_strtable & " values('" & SqlStr(m_PartId) & "'," & CStr(m_SuperVer) & ",'" & SqlStr(m_SubPartId) & "'," & CStr(i) & ",'" & SqlStr(m_strOperator(i)) & "','" & SqlStr(m_strValue(i)) & "','" & SqlStr(m_strArray(i)) & "'," & CStr(m_Viewtype) & ")"
                ElseIf m_type = 2 Then
                    ' Group rows put the name between superver and SubID and carry no operator or
                    ' value.
                    strSQL = "insert into " & m_strtable & " values('" & SqlStr(m_PartId) & "'," & CStr(m_SuperVer) & ",'" & SqlStr(m_GroupName) & "','" & SqlStr(m_SubPartId) & "'," & CStr(i) & ",'" & SqlStr(m_strArray(i)) & "'," & CStr(m_Viewtype) & ")"
                ElseIf m_type = 3 Then
                    strSQL = "insert into " & m_strtable & " values('" & SqlStr(m_PartId) & "','" & SqlStr(m_SubPartId) & "'," & CStr(i) & ",'" & SqlStr(m_strArray(i)) & "'," & CStr(m_Viewtype) & ")"
                End If

                AccessDatabase.ExecuteNonQuery(strSQL, dbTransaction)
            Next i
            dbTransaction.Commit()
        Catch ex As Exception

            dbTransaction.Rollback()
        End Try
    End Sub

    ''' <summary>
    ''' Fills arr with one five-item list per cfgspecification row: GroupName, id, name, type and
    ''' note. arr becomes Nothing when no row matches. Errors are shown in a message box, and arr
    ''' keeps whatever was built so far.
    ''' </summary>
    Public Sub GetPropValue(ByRef arr As ArrayList, Optional ByVal condition As String = "")
        Try
            Dim m_rsTemp As BaseDataReader
            Dim arrRet As ArrayList
            Dim strSql As String
            If condition = "" Then
                strSql = "select * from cfgspecification"
            Else
                ' Filters on the Cfgspecification column, with the text quoted through SqlStr.
                strSql = "select * from cfgspecification where Cfgspecification='" & SqlStr(condition) & "' "
            End If

            m_rsTemp = New BaseDataReader(strSql)
            ' 没有纪录
            If Not m_rsTemp.HasRows Then
                arr = Nothing
                Exit Sub
            End If

            ' 初始化数据队列
            arr = New ArrayList

            ' 有纪录
            While m_rsTemp.Read()
                arrRet = New ArrayList
                arrRet.Add(m_rsTemp("GroupName").ToString())
                arrRet.Add(m_rsTemp("CfgspecificationsID").ToString())
                arrRet.Add(m_rsTemp("CfgspecificationName").ToString())
                arrRet.Add(m_rsTemp("CfgType").ToString())
                arrRet.Add(m_rsTemp("CfgNote").ToString())
                arr.Add(arrRet)
            End While
            m_rsTemp.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '返回配置条件的修改信息
    Public Function GetCFGChange() As Collection
        ' Returns a collection of four-item string arrays: condition, operator, value, and "add"
        ' or "del". Every stored row is listed as "del" and every non-blank in-memory condition as
        ' "add", so an unchanged condition appears in both. Example: stored A, B with memory A, C
        ' yield A del, B del, A add, C add.
        Dim strsql As String
        Dim rsTemp As BaseDataSet
        Dim strDoing() As String
        Dim ITEMS As Integer
        Dim objRet As Collection
        Dim i, icondition As Integer
        '#######################################################################################
        '##SQL   : 根据PartId, sub ID和superver生成sql语句
        '#########################################################################################

        If m_type = 0 Or m_type = 1 Then
            ' For types 0 to 2, only "sql" and "ora" build a query; type 3 always compares
            ' upper-cased.
            If DatabaseType = "sql" Then
                strsql = "select * from cfgcondition where superid='" & SqlStr(m_PartId) & "' and superver=" & CStr(m_SuperVer) & " and subid='" & SqlStr(m_SubPartId) & "' and (viewtype=" & CStr(m_Viewtype) & ")"
            ElseIf DatabaseType = "ora" Then
                strsql = "select * from cfgcondition where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and superver=" & CStr(m_SuperVer) & " and upper(subid)='" & SqlStr(UCase(m_SubPartId)) & "' and (viewtype=" & CStr(m_Viewtype) & ")"
            End If
        ElseIf m_type = 2 Then
            If DatabaseType = "sql" Then
                strsql = "select * from cfggroupcondition where superid='" & SqlStr(m_PartId) & "' and superver=" & CStr(m_SuperVer) & " and name='" & SqlStr(m_GroupName) & "' and subid='" & SqlStr(m_SubPartId) & "' and (viewtype=" & CStr(m_Viewtype) & ")"
            ElseIf DatabaseType = "ora" Then
                strsql = "select * from cfggroupcondition where upper(superid)='" & SqlStr(UCase(m_PartId)) & "' and superver=" & CStr(m_SuperVer) & " and upper(name)='" & SqlStr(UCase(m_GroupName)) & "' and upper(subid)='" & SqlStr(UCase(m_SubPartId)) & "' and (viewtype=" & CStr(m_Viewtype) & ")"
            End If
        ElseIf m_type = 3 Then
            strsql = "select * from cfgprdcondition where upper(prdid)='" & SqlStr(UCase(m_PartId)) & "' and upper(partid)='" & SqlStr(UCase(m_SubPartId)) & "' and (viewtype=" & CStr(m_Viewtype) & ")"
        End If


        '#########################################################################################
        '##取记录集,并进行判断。
        rsTemp = New BaseDataSet
        rsTemp.DbSelectFullSql(strsql, BaseDataSet.SelectType.SELECT_ALL_FROM_FULL_SQL)

        ReDim strDoing(3)
        objRet = New Collection
        ' With no stored rows, every non-blank in-memory condition is reported as an addition.
        If rsTemp.EOF Then
            rsTemp = Nothing
            If m_strArray Is Nothing Then
                Return objRet
            Else
                icondition = UBound(m_strArray)
                i = 0
                For ITEMS = 0 To icondition
                    ' The Trim check skips blank entries, such as the spare slot after the last
                    ' item.
                    If Trim(m_strArray(ITEMS)) <> "" Then
                        ReDim strDoing(3)
                        strDoing(0) = m_strArray(ITEMS)
                        strDoing(1) = m_strOperator(ITEMS)
                        strDoing(2) = m_strValue(ITEMS)
                        strDoing(3) = "add"
                        objRet.Add(strDoing)
                        i = i + 1
                    End If
                Next ITEMS
            End If
            Return objRet
        Else
            icondition = UBound(m_strArray)
            i = 0

            With rsTemp.Tables(0)
                ' Each stored row becomes a "del" entry; the inner loop over the in-memory list
                ' does not change what is added.
                For i = 0 To .Rows.Count - 1

                    If m_iMaxNumber <> 0 Then
                        For ITEMS = 0 To icondition
                            If Trim(m_strArray(ITEMS)) <> "" Then
                                If m_type = 0 Or m_type = 1 Then
                                    If Trim(.Rows(i).Item("Condition").ToString) = Trim(m_strArray(ITEMS)) And Trim(.Rows(i).Item("value").ToString) = Trim(m_strValue(ITEMS)) And Trim(.Rows(i).Item("LogicOperation").ToString) = Trim(m_strOperator(ITEMS)) Then

                                    End If
                                ElseIf m_type = 2 Then
                                    If Trim(.Rows(i).Item("Condition").ToString) = Trim(m_strArray(ITEMS)) Then
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ReDim strDoing(3)
                    strDoing(0) = Trim(.Rows(i).Item("Condition").ToString)

                    If m_type = 0 Or m_type = 1 Then
                        strDoing(1) = Trim(.Rows(i).Item("LogicOperation").ToString)
                        strDoing(2) = Trim(.Rows(i).Item("value").ToString)
                    Else
                        ' For types other than 0 and 1, stored rows are reported with an empty
                        ' operator and value.
                        strDoing(1) = ""
                        strDoing(2) = ""
                    End If

                    strDoing(3) = "del"
                    objRet.Add(strDoing)
                Next

                ' Each non-blank in-memory condition then becomes an "add" entry, so all additions
                ' follow all deletions in the collection.
                For ITEMS = 0 To icondition
                    If Trim(m_strArray(ITEMS)) <> "" Then
                        For i = 0 To .Rows.Count - 1
                            If m_type = 0 Or m_type = 1 Then
                                If Trim(.Rows(i).Item("condition").ToString) = Trim(m_strArray(ITEMS)) And Trim(.Rows(i).Item("value").ToString) = Trim(m_strValue(ITEMS)) And Trim(.Rows(i).Item("logicoperation").ToString) = Trim(m_strOperator(ITEMS)) Then
                                End If
                            ElseIf m_type = 2 Then
                                If Trim(.Rows(i).Item("condition").ToString) = Trim(m_strArray(ITEMS)) Then
                                End If
                            End If

                        Next i
                        ' A fresh array for each entry, because the Collection stores references
                        ' and reusing one array would make entries share contents.
                        ReDim strDoing(3)
                        strDoing(0) = m_strArray(ITEMS)

                        If m_type = 0 Or m_type = 1 Then
                            strDoing(1) = m_strOperator(ITEMS)
                            strDoing(2) = m_strValue(ITEMS)
                        Else
                            strDoing(1) = ""
                            strDoing(2) = ""
                        End If

                        strDoing(3) = "add"

                        objRet.Add(strDoing)
                    End If
                Next ITEMS
            End With
            rsTemp = Nothing

        End If
        Return objRet
    End Function

End Class
