' Maps rows of the Classes, ClassHierarchy, ClassProps and ClassSecurityLevels tables onto typed
' classes built on BaseDataSet. Most of their properties read or write one column of the row at
' CurrentRow in the table whose name is also passed to the base constructor. ClassDef.Props loads
' a ClassProps set filtered by the current class id. ClassProperty is a plain in-memory holder for
' one property definition: its Attrib bit flags are decoded by the Is* functions, and its default
' value can be split into combo-box items or run as a query that lists them. ClassSecurityLevel
' copies every level into a 1-based array, and UpdateAllSecurityLevel writes that array back in
' one transaction, so LoadSecuritylevel must run first on the same instance.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class ClassDef
    Inherits BaseDataSet

    Private Const moduleName As String = "Class.ClassDef"
    ''' <summary>
    ''' Names both the table passed to the base constructor and the key used in Tables(defDB), so
    ''' the two must stay equal.
    ''' </summary>
    Private Const defDB As String = "Classes"

    Public Sub New()
        MyBase.New(defDB)
    End Sub

    ''' <summary>
    ''' String columns are trimmed on read and on write, so padding never survives a round trip;
    ''' every accessor needs a loaded row at CurrentRow or the Rows indexer throws.
    ''' </summary>
    Public Property Id() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("id").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("id") = Trim(value)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("name").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("name") = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' The column value is converted implicitly to Integer, so it must hold a number; a DBNull
    ''' value makes the conversion throw.
    ''' </summary>
    Public Property Attr() As Integer
        Get
            Return Tables(defDB).Rows(CurrentRow)("attr")
        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("attr") = value
        End Set
    End Property
    Public Property PropTable() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("propTable").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("propTable") = Trim(value)
        End Set
    End Property
    ' 面向对象-数据库代号
    Public Property PropDB() As String
        Get
            ' Unlike the other string getters, this one returns the stored text without trimming,
            ' although the setter trims.
            Return Tables(defDB).Rows(CurrentRow)("propDB").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("propDB") = Trim(value)
        End Set
    End Property

    Public ReadOnly Property FullPropTable() As String
        Get
            Return PropTable
        End Get
    End Property
    ''' <summary>
    ''' Every read builds a new ClassProps and runs a new query, so callers that loop should keep
    ''' the result rather than re-read the property.
    ''' </summary>
    Public ReadOnly Property Props() As ClassProps
        Get
            Props = New ClassProps
            ' Single quotes in the id are doubled before it is placed in the literal, e.g. a'b
            ' becomes class='a''b'.
            Props.DbSelect("WHERE class='" & Replace(Id, "'", "''") & "'")
        End Get
    End Property
End Class

Public Class ClassHierarchy
    Inherits BaseDataSet

    Private Const moduleName As String = "Class.ClassHierarchy"
    Private Const defDB As String = "ClassHierarchy"

    Public Sub New()
        MyBase.New(defDB)
    End Sub

    Public Property ClassId() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("class").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("class") = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Each ClassHierarchy row pairs a class id with one child class id, so several children need
    ''' several rows.
    ''' </summary>
    Public Property ClassChild() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("classChild").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("classChild") = Trim(value)
        End Set
    End Property
End Class

''' <summary>
''' Holds one property definition in memory only; nothing here reads or writes the database except
''' GetDefaultValueFromObj.
''' </summary>
Public Class ClassProperty

    Private m_Name As String
    Private m_PdmAlias As String
    Private m_DataType As String
    Private m_Length As Integer
    Private m_DefaultValue As String
    Private m_Value As Object
    Private m_Attrib As Integer
    Private m_ClsId, m_ObjId As String
    Private m_Dispindex As Integer
    Private m_Remark As String
    Private m_PdmNull As Integer
    Private m_isOnly As Integer
    Private m_Width As Integer    '显示宽度
    ''' <summary>
    ''' Only the Changed property reads or sets this flag.
    ''' </summary>
    Private m_Changed As Boolean = False
    Public Sub New()
    End Sub
    Public Property Width() As Integer
        Get
            Width = m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property

    Public Property Remark() As String
        Get
            Remark = m_Remark
        End Get
        Set(ByVal Value As String)
            m_Remark = Value
        End Set
    End Property

    Public Property DispIndex() As Integer
        Get
            DispIndex = m_Dispindex
        End Get
        Set(ByVal Value As Integer)
            m_Dispindex = Value
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Public Property PdmAlias() As String
        Get
            PdmAlias = m_PdmAlias
        End Get
        Set(ByVal Value As String)
            m_PdmAlias = Value
        End Set
    End Property

    Public Property Length() As Integer
        Get
            Length = m_Length
        End Get
        Set(ByVal Value As Integer)
            m_Length = Value
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            DefaultValue = m_DefaultValue
        End Get
        Set(ByVal Value As String)
            m_DefaultValue = Value
        End Set
    End Property

    Public Property Value() As Object
        Get
            Value = m_Value
        End Get
        Set(ByVal Value As Object)
            m_Value = Value
        End Set
    End Property
    ''' <summary>
    ''' Beyond the bits listed below, the Is* functions also read 256 (user-defined), 512 (hidden in
    ''' list view), 1024 (hidden in document import and also resource), 4096 (generate code), 8192
    ''' (generate time), 32768 (multi combox) and 65536 (type multi combox).
    ''' </summary>
    Public Property Attrib() As Integer
        '- attrib
        '1  - predefined
        '4  - Primary key
        '8  - Frozen
        '16 - not null
        '32 - system (cannot be deleted)
        '64 - password
        '128- combox
        Get
            Attrib = m_Attrib
        End Get
        Set(ByVal Value As Integer)
            m_Attrib = Value
        End Set
    End Property

    Public Property ClsId() As String
        Get
            ClsId = m_ClsId
        End Get
        Set(ByVal Value As String)
            m_ClsId = Value
        End Set
    End Property
    Public Property ObjID() As String
        Get
            ObjID = m_ObjId
        End Get
        Set(ByVal Value As String)
            m_ObjId = Value
        End Set
    End Property
    Public Property DataType() As String
        Get
            DataType = m_DataType
        End Get
        Set(ByVal Value As String)
            m_DataType = Value
        End Set
    End Property

    Public Property PdmNull() As Integer
        Get
            PdmNull = m_PdmNull
        End Get
        Set(ByVal Value As Integer)
            m_PdmNull = Value
        End Set
    End Property

    Public Property IsOnly() As Integer
        Get
            IsOnly = m_isOnly
        End Get
        Set(ByVal Value As Integer)
            m_isOnly = Value
        End Set
    End Property

    Public ReadOnly Property IsUserDefine() As Boolean
        Get
            ' The masked result is 0 or 256 and is converted to Boolean, so any nonzero value
            ' counts as set.
            If m_Attrib And 256 Then
                IsUserDefine = True
            Else
                IsUserDefine = False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Overwrites Len(d) characters at the first match of s and repeats until s is gone; here s and
    ''' d are each one character, so each comma is swapped in place.
    ''' </summary>
    Private Sub ChangeChar(ByRef strA As String, ByRef s As String, ByRef d As String)
        While (InStr(1, strA, s) > 0)
            Mid(strA, InStr(1, strA, s), Len(d)) = d
        End While
        Return
    End Sub
    ''' <summary>
    ''' When bit 128 is set, splits the default value on commas into va starting at index 1, leaving
    ''' va(0) unused; e.g. "A，B,C" gives va(1)="A", va(2)="B", va(3)="C" and returns True.
    ''' </summary>
    Public Function IsCombox(ByRef va As String()) As Boolean
        Dim p As Integer
        Dim spos As Integer
        Dim num As Integer
        Dim flag As Boolean
        Dim str As String
        str = Trim(m_DefaultValue)
        ' Full-width commas are turned into ASCII commas first, so both act as separators.
        Call ChangeChar(str, "，", ",")
        If 128 And m_Attrib Then
            ' An empty default with bit 128 set never enters the loop, so flag stays False and va
            ' is left untouched.
            While (str <> "")
                flag = True
                num = num + 1
                p = 1
                spos = InStr(1, str, ",")
                ReDim Preserve va(num)
                If (InStr(1, str, ",") > 0) Then
                    va(num) = Mid(str, 1, spos - 1)
                    ' A trailing comma leaves an empty remainder and ends the loop, so "A," yields
                    ' only "A"; a leading comma yields an empty first item.
                    str = Mid(str, spos + 1, Len(str) - spos + 1)
                Else
                    spos = Len(str)
                    va(num) = Mid(str, 1, spos)
                    str = Nothing
                End If
            End While
        Else
            flag = False
        End If
        Return flag

    End Function

    Public Function IsAllowNull() As Boolean
        ' Only a PdmNull of exactly 1 allows null; 0 or any other value means not null.
        IsAllowNull = IIf(m_PdmNull = 1, True, False)
    End Function
    ' 冻结/禁用
    Public Function Frozen() As Boolean
        ' Bit 8 is added only when clear, so the addition never carries into bit 16; the Boolean
        ' result is never assigned and is always False.
        If ((m_Attrib And 8) <> 8) Then
            m_Attrib = m_Attrib + 8
        End If
    End Function

    ' 解冻/可用
    Public Function DeFrozen() As Boolean
        ' Bit 8 is subtracted only when set, so other bits are left intact.
        If ((m_Attrib And 8) = 8) Then
            m_Attrib = m_Attrib - 8
        End If
    End Function
    ' 是否冻结/禁用
    Public Function IsReadonly() As Boolean
        ' 1: 冻结/禁用
        IsReadonly = IIf((8 = (m_Attrib And 8)), True, False)
    End Function
    ' 是否系统
    Public Function IsSystem() As Boolean
        ' Both bit 1 and bit 32 must be set: Attrib 33 is system, while 32 or 1 alone is not.
        Dim sysFlag As Integer
        Dim Isitem As Integer
        sysFlag = m_Attrib And 1
        Isitem = m_Attrib And 32
        If sysFlag <> 0 And Isitem <> 0 Then
            IsSystem = True
        Else
            IsSystem = False
        End If
    End Function
    '系统属性
    Public Function IsPredefined() As Boolean
        Dim b As Integer
        b = m_Attrib And 1
        If b Then
            IsPredefined = True
        Else
            IsPredefined = False
        End If
    End Function
    '对象引用属性（基于引用创建）
    Public Function IsFromObject() As Boolean
        ' Only checks that both braces appear somewhere, not their order; GetDefaultValueFromObj
        ' expects the form {table.field}.
        If InStr(1, m_DefaultValue, "{") > 0 And InStr(1, m_DefaultValue, "}") > 0 Then
            IsFromObject = True
        Else
            IsFromObject = False
        End If
    End Function
    Public Function IsPKey() As Boolean
        IsPKey = ((m_Attrib And 4) <> 0)
    End Function
    Public Function IsFrozen() As Boolean
        IsFrozen = ((m_Attrib And 8) <> 0)
    End Function

    Public Function IsPassword() As Boolean
        IsPassword = ((m_Attrib And 64) <> 0)
    End Function

    Public Function IsSingle() As Boolean
        ' The comparison is exact and case-sensitive, so "Single" does not match.
        IsSingle = (DataType = "single")
    End Function

    Public Function IsVisibleInListview() As Boolean
        ' A set 512 bit hides the property; the default of 0 means visible.
        IsVisibleInListview = ((m_Attrib And 512) <> 512)
    End Function
    Public Function IsVisibleInDocImport() As Boolean
        IsVisibleInDocImport = ((m_Attrib And 1024) <> 1024)
    End Function

    Public Property Changed() As Boolean
        Get
            Changed = m_Changed
        End Get
        Set(ByVal Value As Boolean)
            m_Changed = Value
        End Set
    End Property
    Public Function IsGenerateTime() As Boolean
        IsGenerateTime = ((m_Attrib And 8192) = 8192)
    End Function
    Public Function IsGenerateCode() As Boolean
        IsGenerateCode = ((m_Attrib And 4096) = 4096)
    End Function
    Public Function IsMultiCombox() As Boolean
        IsMultiCombox = IIf((32768 = (m_Attrib And 32768)), True, False)
    End Function
    Public Function IsTypeMultiCombox() As Boolean
        IsTypeMultiCombox = IIf((65536 = (m_Attrib And 65536)), True, False)
    End Function
    Public Function IsResource() As Boolean
        ' Shares bit 1024 with IsVisibleInDocImport, so any resource property is also hidden in
        ' document import.
        IsResource = ((m_Attrib And 1024) = 1024)
    End Function

    ''' <summary>
    ''' Fills a from index 1 with the values named by a default such as "{dept.name} where x=1": the
    ''' text in braces gives tbn="dept" and fdn="name", and the Classes row whose id matches tbn
    ''' case-insensitively supplies the real table name.
    ''' </summary>
    Public Sub GetDefaultValueFromObj(ByRef a As String(), ByVal dfvalue As String)
        Dim strWhere As String
        Dim idx1, idx2 As Integer
        Dim rd As BaseDataReader
        Dim tbn As String
        Dim fdn As String
        Dim szWhere As String = ""
        Dim mySql As String
        Dim myTbn As String = ""
        ' select value(从属性值中选择)，对象集合
        idx1 = InStr(1, dfvalue, "{")
        idx2 = InStr(1, dfvalue, "}")
        ' With "{dept.name}" at the start, idx1=1 and idx2=11, so Mid takes 9 characters from
        ' position 2, giving "dept.name".
        mySql = Trim(Mid(dfvalue, idx1 + 1, idx2 - idx1 - 1))
        ' 得到属性所在表
        idx1 = InStr(1, mySql, ".")
        ' Everything before the first dot is the class id and everything after it is the column,
        ' so the text must contain a dot.
        tbn = Trim(Mid(mySql, 1, idx1 - 1))
        fdn = Trim(Mid(mySql, idx1 + 1, Len(mySql) - idx1))
        ' 得到ObjDB名称
        mySql = "SELECT * FROM classes where upper(id) = '" + UCase(Replace(tbn, "'", "''")) + "'"
        rd = New BaseDataReader(mySql)
        Try
            If rd.Read Then
                szWhere = ""
                myTbn = rd("propTable").ToString()
            End If
        Finally
            rd.Close()
        End Try
        ' 得到表
        If InStr(1, dfvalue, "where", CompareMethod.Text) > 0 Then
            ' Keeps the text from the first "where" (found case-insensitively) to the end, keyword
            ' included, and appends it verbatim to the query.
            strWhere = Right(dfvalue, Len(dfvalue) - InStr(1, dfvalue, "where", CompareMethod.Text) + 1)
            ' For psn both id and name are selected and items are formatted as value(name), so fdn
            ' must be id or name to be read back.
            If tbn = "psn" Then
                mySql = "SELECT distinct id, name FROM " & szWhere & myTbn & " " & strWhere
            Else
                mySql = "SELECT distinct " & fdn & " FROM " & szWhere & myTbn & " " & strWhere
            End If
        Else
            If tbn = "psn" Then
                mySql = "SELECT distinct id, name FROM " & szWhere & myTbn
            Else
                mySql = "SELECT distinct " & fdn & " FROM " & szWhere & myTbn
            End If
        End If
        rd = New BaseDataReader(mySql)
        idx1 = 0
        Try
            ' If the query returns no rows, a keeps whatever it held before the call.
            While rd.Read
                idx1 = idx1 + 1
                ReDim Preserve a(idx1)
                If tbn = "psn" Then
                    a(idx1) = rd(Trim(fdn)).ToString() + "(" + rd("name").ToString() + ")"
                Else
                    a(idx1) = rd(Trim(fdn)).ToString()
                End If
            End While
        Finally
            rd.Close()
        End Try
    End Sub
End Class

Public Class ClassProps
    Inherits BaseDataSet

    Private Const moduleName As String = "Class.ClassProps"
    Private Const defDB As String = "ClassProps"

    Public Sub New()
        MyBase.New(defDB)
    End Sub

    Public Property ClassId() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("class").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("class") = Trim(value)
        End Set
    End Property
    Public Property Prop() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("prop").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("prop") = Trim(value)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("name").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("name") = Trim(value)
        End Set
    End Property
    Public Property DataType() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("dataType").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("dataType") = Trim(value)
        End Set
    End Property
    ''' <summary>
    ''' Stored as Short, so lengths above 32767 cannot be set.
    ''' </summary>
    Public Property Length() As Short
        Get
            Return Tables(defDB).Rows(CurrentRow)("length")
        End Get
        Set(ByVal value As Short)
            Tables(defDB).Rows(CurrentRow)("length") = value
        End Set
    End Property
    Public Property DefaultValue() As String
        Get
            ' The default value is kept exactly as stored, without trimming, on both read and
            ' write.
            Return Tables(defDB).Rows(CurrentRow)("defaultValue").ToString()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("defaultValue") = value
        End Set
    End Property
    Public Property Attr() As Integer
        Get
            Return Tables(defDB).Rows(CurrentRow)("attr")
        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("attr") = value
        End Set
    End Property
    Public Property Remark() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("remark").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("remark") = Trim(value)
        End Set
    End Property

    Public Property DispIndex() As Integer
        Get
            Return Tables(defDB).Rows(CurrentRow)("dispIndex")
        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("dispIndex") = value
        End Set
    End Property
    Public Property InputParam() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("inputParam").ToString().Trim()
        End Get
        Set(ByVal value As String)
            Tables(defDB).Rows(CurrentRow)("inputParam") = Trim(value)
        End Set
    End Property

    Public ReadOnly Property DataTypeString() As String
        Get
            Dim szDataType As String

            ' E.g. DataType "varchar" with Length 20 gives "varchar(20)", while a Length of 0 or
            ' less gives just "varchar".
            szDataType = DataType & IIf(Length > 0, "(" & Length & ")", "")
            Return szDataType
        End Get
    End Property
End Class

Public Class ClassSecurityLevel
    Inherits BaseDataSet

    Private Const moduleName As String = "Class.ClassSecurityLevel"
    Private Const defDB As String = "ClassSecurityLevels"

    ''' <summary>
    ''' Count of rows read by the last LoadSecuritylevel call; UpdateAllSecurityLevel uses it as its
    ''' loop bound.
    ''' </summary>
    Private m_ClsNum As Integer
    Public Sub New()
        MyBase.New(defDB)
    End Sub

    Public Property ClsId() As String
        Get
            Return Tables(defDB).Rows(CurrentRow)("class").ToString().Trim()
        End Get
        Set(ByVal value As String)
            ' Unlike the getter, the setter stores the value untrimmed.
            Tables(defDB).Rows(CurrentRow)("class") = value
        End Set
    End Property
    Public Property SecurityLevel() As Integer
        Get
            Return Tables(defDB).Rows(CurrentRow)("securityLevel")
        End Get
        Set(ByVal value As Integer)
            Tables(defDB).Rows(CurrentRow)("securityLevel") = value
        End Set
    End Property

    ''' <summary>
    ''' Fills arrSecurity(1..3, n) with the class id, the level text and a display name, ordered by
    ''' class name, leaving index 0 unused in both dimensions; only the last dimension grows, as
    ''' ReDim Preserve requires. It always returns True.
    ''' </summary>
    Public Function LoadSecuritylevel(ByRef arrSecurity As String(,)) As Boolean
        Dim mySql As String
        Dim rd As BaseDataReader
        Dim num As Integer
        mySql = "SELECT a.*, b.name " & _
                " FROM ClassSecurityLevels a LEFT OUTER JOIN  classes b on a.class=b.id order by b.name"
        rd = New BaseDataReader(mySql)
        num = 0
        While rd.Read
            num = num + 1
            ReDim Preserve arrSecurity(3, num)
            arrSecurity(1, num) = rd("Class").ToString()
            arrSecurity(2, num) = rd("SecurityLevel").ToString()
            '删除"自定义分类"
            If IsDBNull(rd("name")) And Left(arrSecurity(1, num), 8) = "prdcat__" Then
                arrSecurity(3, num) = Right(arrSecurity(1, num), Len(arrSecurity(1, num)) - 8)
            Else
                ' A null name without that prefix becomes an empty string through DBNull.ToString.
                arrSecurity(3, num) = rd("name").ToString()
            End If
        End While
        rd.Close()
        m_ClsNum = num
        Return True
    End Function
    ''' <summary>
    ''' Builds one update per row 1..m_ClsNum, joined by semicolons, and runs them as a single
    ''' command, so the array must keep the layout produced by LoadSecuritylevel.
    ''' </summary>
    Public Function UpdateAllSecurityLevel(ByVal arrSecurity As String(,)) As Boolean
        Dim mySql, sqlExpr As String
        Dim i As Integer
        ' 开始事务处理...
        sqlExpr = ""
        Dim connection As System.Data.Common.DbConnection = AccessDatabase.CreateConnection()
        ' The connection is opened before the Try, so a failure to open propagates to the caller
        ' instead of returning False.
        connection.Open()
        Dim transaction As System.Data.Common.DbTransaction = connection.BeginTransaction()
        Try
            For i = 1 To m_ClsNum
                ' E.g. row ("A","3") adds "update ClassSecurityLevels set SecurityLevel=3 where
                ' class='A';"; level text that is not numeric or is out of Short range throws in
                ' CShort, and that exception is caught below.
                sqlExpr = sqlExpr & "update ClassSecurityLevels set SecurityLevel=" & _
                        CShort(arrSecurity(2, i)) & " where class='" & Replace(arrSecurity(1, i), "'", "''") & "';"
            Next
            mySql = sqlExpr
            Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand(mySql)
            Call AccessDatabase.ExecuteNonQuery(cmd, transaction)
            ' 提交事务
            transaction.Commit()
            connection.Close()
            Return True
        Catch ex As Exception
            ' 返回到开始事务处理过程之前的状态
            transaction.Rollback()
            connection.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Updates one class outside any explicit transaction and turns any exception into False.
    ''' </summary>
    Public Function UpdateSecurityLevel(ByVal classId As String, ByVal level As Integer) As Boolean

        Dim mySql As String

        mySql = ""
        Try
            mySql = mySql & "update ClassSecurityLevels set SecurityLevel=" & _
                    level & " where class='" & Replace(classId, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(mySql)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
