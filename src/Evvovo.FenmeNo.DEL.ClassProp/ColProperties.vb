' Loads the column definitions of one class and uses them to read and write rows in that class's
' object table. ClassprosInitialize needs ClsId set first, and it must run before any read or
' write. It reads the class row from classes to get propTable and Name, then fills the collection
' with ClassProperty objects from classprops, covering the class's own properties and those
' reached through ClassHierarchy. GetObj, GetObjWhere and GetObjColWhere copy column values of
' matching rows into those properties. NewObj or EditObj sets the mode, and UpdateObj then writes
' through InsertDB or UpdateDB, which find the row by the IsPKey properties.
Option Explicit On
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Encrypt

Public Class ColProperties
    Implements System.Collections.IEnumerable

    Protected Const conCLASSDB As String = ""
    Protected Const conCLASSTABLE As String = "classes"
    Protected Const conCLASSPROSTABLE As String = "classprops"

    ''' <summary>
    ''' Prefix put directly in front of m_Objstable in every query and DataSet name;
    ''' ClassprosInitialize resets it to empty.
    ''' </summary>
    Private m_Objsdb As String 'DB
    ''' <summary>
    ''' Filled from classes.propTable; also used as the key of the DataTable inside BaseDataSet.
    ''' </summary>
    Private m_Objstable As String '类属性表

    Private m_ClsId As String  '分类ID
    Private m_ClsName As String '分类名称

    ''' <summary>
    ''' Taken from the key property named id (or productid on insert) each time InsertDB or UpdateDB
    ''' builds its WHERE clause.
    ''' </summary>
    Private m_OpObjId As String 'OBJID
    ''' <summary>
    ''' Set by GetObj to the trimmed id even when no row matches; ResetValue clears it.
    ''' </summary>
    Private m_ObjId As String 'OBJID

    ''' <summary>
    ''' Holds "new", "edit" or "readonly"; only "new" sends UpdateObj to InsertDB, so the unset
    ''' initial value and "readonly" both lead to UpdateDB.
    ''' </summary>
    Private m_Editmode As String

    ''' <summary>
    ''' Keyed by ClassProperty.Name and indexed from 1, in the order Add was called.
    ''' </summary>
    Protected m_Col As New Collection

    ''' <summary>
    ''' Column that GetObj matches the id against; ClassprosInitialize takes it from the property
    ''' whose dispindex is 1, and GetObj falls back to "id" when it is empty.
    ''' </summary>
    Dim m_ClsidField As String
    ''' <summary>
    ''' ID字段名，用于兼容分类中存在两个ID的情况
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>如果在指定表中不是id，需设置该属性</remarks>
    Public Property ClsIdField() As String
        Get
            Return m_ClsidField
        End Get
        Set(ByVal Value As String)
            m_ClsidField = Value
        End Set
    End Property

    Public Property ObjsDB() As String
        Get
            Return m_Objsdb
        End Get
        Set(ByVal Value As String)
            m_Objsdb = Value
        End Set
    End Property


    Public Property ObjId() As String
        Get
            Return m_ObjId
        End Get
        Set(ByVal Value As String)
            m_ObjId = Value
        End Set
    End Property


    Public Property ClsId() As String
        Get
            Return m_ClsId
        End Get
        Set(ByVal Value As String)
            m_ClsId = Value
        End Set
    End Property

    Public ReadOnly Property ClsName() As String
        Get
            ' Only ClassprosInitialize assigns this, from classes.Name; it stays at its earlier
            ' value when no class row is found.
            Return m_ClsName
        End Get
    End Property
    Public Property ObjsTable() As String
        Get
            Return m_Objstable
        End Get
        Set(ByVal Value As String)
            m_Objstable = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As ClassProperty
        Get
            ' vntIndexKey may be a 1-based Integer position or a property name, the string key
            ' given in Add; an unknown key or out-of-range position makes Collection throw.
            Item = CType(m_Col.Item(vntIndexKey), ClassProperty)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return m_Col.Count()
        End Get
    End Property

    Public Sub EditObj()
        m_Editmode = "edit"
    End Sub
    Public Sub NewObj()
        m_Editmode = "new"
    End Sub
    ''' <summary>
    ''' Result codes come from InsertDB/UpdateDB: "0" written, "1" row already exists (insert) or
    ''' not found (update), "2" empty key on insert, otherwise the exception message. Mode becomes
    ''' "readonly" afterwards, so a second call without NewObj runs an update.
    ''' </summary>
    Public Function UpdateObj() As String
        If m_Editmode = "new" Then
            UpdateObj = Me.InsertDB()
        Else
            UpdateObj = Me.UpdateDB()
        End If
        m_Editmode = "readonly"
    End Function
    Public Sub Add(ByRef objNewMember As ClassProperty)
        ' A duplicate name is dropped and the first one kept; because ClassprosInitialize reads
        ' rows ordered by dispIndex, the entry with the lower dispIndex wins when a class and its
        ' ancestor define the same prop.
        If Not m_Col.Contains(objNewMember.Name) Then
            m_Col.Add(objNewMember, objNewMember.Name)
        End If
    End Sub
    Public Sub Clear()
        Dim i As Integer
        ' The upper bound is evaluated once, so removing position 1 that many times empties the
        ' collection even as Count shrinks.
        For i = 1 To m_Col.Count
            m_Col.Remove(1)
        Next
    End Sub
    Public Sub SetNull()
        Dim i As Integer
        For i = 1 To m_Col.Count
            ' DBNull, unlike Nothing in ResetValue, makes nullable columns take the DBNull paths
            ' in InsertDB/UpdateDB.
            CType(m_Col(i), ClassProperty).Value = System.DBNull.Value
        Next
    End Sub
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Yields the ClassProperty objects in insertion order; GetObj and the write methods rely
        ' on this through For Each.
        Return m_Col.GetEnumerator()
    End Function

    '继承属性
    ' + 分类自己的属性
    Public Sub ClassprosInitialize()
        Dim classprop As ClassProperty
        Dim Reader As BaseDataReader = Nothing

        Try
            ' If no classes row matches, ObjsDB, ObjsTable and ClsName keep their previous values
            ' and only the property list is rebuilt.
            Dim strSql As String = "SELECT * FROM classes WHERE id = '" & Replace(m_ClsId, "'", "''") & "'"
            Reader = New BaseDataReader(strSql)
            If Reader.Read Then
                ' Empty prefix, so the table from propTable is used on its own.
                m_Objsdb = ""
                m_Objstable = Reader.Item("propTable").ToString
                m_ClsName = Reader.Item("Name").ToString
            End If
            Reader.Close()

            ' Empties the collection before reloading so repeated calls do not keep properties
            ' from an earlier ClsId.
            Clear()

            ' The subquery adds every class listed in ClassHierarchy with this class as
            ' classChild, so inherited properties are merged with the class's own, all sorted
            ' together by dispIndex.
            strSql = "SELECT * FROM classprops where class ='" & Replace(m_ClsId, "'", "''") & "' OR class IN(SELECT class FROM ClassHierarchy WHERE classChild='" & Replace(m_ClsId, "'", "''") & "') ORDER BY dispIndex"
            Reader = Nothing
            Reader = New BaseDataReader(strSql)

            While Reader.Read
                classprop = New ClassProperty
                ' Checked before the effecttime skip, so a dispindex-1 row sets the id column even
                ' when it is effecttime; a NULL dispindex makes CInt throw.
                If CInt(Reader.Item("dispindex")) = 1 Then
                    m_ClsidField = Reader.Item("prop").ToString.Trim
                End If

                classprop.ClsId = m_ClsId
                ' Object id stays empty until GetObj stamps it on each property.
                classprop.ObjID = ""
                classprop.Name = IIf(IsDBNull(Reader.Item("prop")), "", Reader.Item("prop")).ToString.Trim
                classprop.PdmAlias = IIf(IsDBNull(Reader.Item("name")), "", Reader.Item("name")).ToString.Trim
                ' effecttime rows are never added to the collection, so no read or write touches
                ' that column.
                If classprop.Name = "effecttime" Then
                    Continue While
                End If
                ' attr, length and DispIndex have no DBNull guard; a NULL there throws into the
                ' Catch, leaving the collection holding only the rows read so far.
                classprop.Attrib = CInt(Reader.Item("attr"))
                classprop.DataType = IIf(IsDBNull(Reader.Item("datatype")), "", Reader.Item("datatype")).ToString.Trim
                classprop.DefaultValue = IIf(IsDBNull(Reader.Item("defaultvalue")), "", Reader.Item("defaultvalue")).ToString.Trim
                classprop.Length = CInt(Reader.Item("length"))
                classprop.DispIndex = CShort(Reader.Item("DispIndex"))
                ' NULL defaults: pdmnull becomes 1, IsOnly 0, width 0.
                classprop.PdmNull = CShort(IIf(IsDBNull(Reader.Item("pdmnull")), 1, Reader.Item("pdmnull")))
                classprop.IsOnly = CShort(IIf(IsDBNull(Reader.Item("IsOnly")), 0, Reader.Item("IsOnly")))
                classprop.Width = CInt(IIf(IsDBNull(Reader.Item("width")), 0, Reader.Item("width")))
                Me.Add(classprop)
            End While
            Reader.Close()
        Catch ex As Exception
            ' Reader may still be Nothing if the constructor itself failed, hence the check before
            ' closing; the exception is then rethrown.
            If Not IsNothing(Reader) Then
                Reader.Close()
            End If
            Throw ex
        End Try

    End Sub
    Public Function GetObj(ByRef id As String) As ColProperties
        Dim Reader As BaseDataReader = Nothing
        Try
            Dim strSql As String
            ' id is ByRef, so the caller's variable is trimmed too.
            id = id.Trim()
            If m_ClsidField = "" Then
                m_ClsidField = "id"
            End If
            ' Example: prefix "", table "parts", field "id", id "A'1" gives SELECT * FROM parts
            ' where id ='A''1'.
            strSql = "SELECT * FROM " & m_Objsdb & m_Objstable & " where " & m_ClsidField & " ='" & Replace(id, "'", "''") & "'"
            m_ObjId = id

            Reader = New BaseDataReader(strSql)
            ' HasRows is tested before Read so the no-match case can blank all values and return
            ' Nothing, while m_ObjId already holds the new id.
            If Not Reader.HasRows Then
                Me.SetNull()
                Reader.Close()
                Return Nothing
            End If
            If Reader.Read Then
                Dim classprop As ClassProperty
                ' Every property must have a same-named column in the row or Reader.Item throws;
                ' DBNull values are kept as DBNull, unlike GetObjWhere.
                For Each classprop In m_Col
                    classprop.ObjID = id

                    classprop.Value = Reader.Item(classprop.Name)
                Next
            End If
            Reader.Close()
            ' Returns this same instance, now carrying the row's values, not a copy.
            Return Me
        Catch
            If Not IsNothing(Reader) Then
                Reader.Close()
            End If
            Throw
        End Try

    End Function

    Public Function GetObjWhere(Optional ByVal WhereClause As String = "", Optional ByRef bIsNull As Boolean = False) As ColProperties
        Dim Reader As BaseDataReader = Nothing
        Try
            Dim strSql As String
            ' WhereClause is appended as given, without quoting.
            If WhereClause = "" Then
                strSql = "SELECT * FROM " & m_Objsdb & m_Objstable
            Else
                strSql = "SELECT * FROM " & m_Objsdb & m_Objstable & " where " & WhereClause
            End If
            Reader = New BaseDataReader(strSql)

            ' Only the first row is read; later matching rows are ignored.
            If Reader.Read Then
                Dim classprop As ClassProperty
                For Each classprop In m_Col
                    ' For the projects table (any letter case), datetime or IsGenerateTime
                    ' properties are turned into "yyyy-MM-dd" text; NULL becomes Nothing.
                    If LCase(m_Objstable) = "projects" Then

                        If classprop.IsGenerateTime Or classprop.DataType = "datetime" Then

                            If (IsDBNull(Reader.Item(classprop.Name))) Then
                                classprop.Value = Nothing
                            Else
                                classprop.Value = Format(Reader.Item(classprop.Name), "yyyy-MM-dd")
                            End If

                        Else
                            classprop.Value = IIf(IsDBNull(Reader.Item(classprop.Name)), Nothing, Reader.Item(classprop.Name))
                        End If
                    Else
                        classprop.Value = IIf(IsDBNull(Reader.Item(classprop.Name)), Nothing, Reader.Item(classprop.Name))
                    End If
                Next
                Reader.Close()
                Return Me
            Else
                ' bIsNull is set only on the no-row path and never reset to False, so the caller
                ' should pass False in to tell "no row" from an error.
                bIsNull = True
            End If
            Reader.Close()
            Return Nothing
        Catch
            If Not IsNothing(Reader) Then
                Reader.Close()
            End If
            ' Any exception is swallowed and reported only as Nothing, with bIsNull unchanged.
            Return Nothing
        End Try

    End Function

    Public Overloads Function GetObjColWhere(Optional ByVal WhereClause As String = "") As Collection
        Dim m_ObjCol As New Collection
        Dim Reader As BaseDataReader = Nothing
        Try
            Dim strSql As String
            If WhereClause = "" Then
                strSql = "SELECT * FROM " & m_Objsdb & m_Objstable
            Else
                strSql = "SELECT * FROM " & m_Objsdb & m_Objstable & " where " & WhereClause
            End If
            Reader = New BaseDataReader(strSql)

            ' No match gives Nothing rather than an empty Collection, so callers must test for
            ' Nothing.
            If Not Reader.HasRows Then
                Reader.Close()
                Return Nothing
            End If

            While Reader.Read
                Dim classCol As New ColProperties
                ' Each row gets its own Copy, so every element of the result holds independent
                ' ClassProperty objects with that row's raw values, DBNull included.
                classCol = Me.Copy()
                Dim classprop As ClassProperty
                For Each classprop In classCol
                    classprop.Value = Reader.Item(classprop.Name)
                Next
                ' Added without keys, so elements are reached by position in row order.
                m_ObjCol.Add(classCol)
            End While
            Reader.Close()
            Return m_ObjCol
        Catch
            If Not IsNothing(Reader) Then
                Reader.Close()
            End If
            Throw
        End Try

    End Function

    Private Shared Function IntLiteral(ByVal value As Object) As String
        ' NumberStyles.Integer allows surrounding spaces and a leading sign, so " -7 " becomes
        ' "-7"; text such as "7a" throws FormatException and a value beyond Long throws
        ' OverflowException, which the write methods return as the message.
        Return Long.Parse(CStr(value).Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from all IsPKey properties, checks that no row matches, then adds and
    ''' fills one DataRow and saves it through Dataset.Update.
    ''' </summary>
    Private Function InsertDB() As String
        Dim column As DataColumn
        Dim strSql As String
        Dim strWhere As String = ""
        Dim Dataset As BaseDataSet
        Dim dr As DataRow
        Dim strItems() As String
        Try
            Dim classprop As ClassProperty
            ' Key properties are joined with " and ": an int key id 5 and text key rev "A" give "
            ' id=5 and rev ='A'".
            For Each classprop In m_Col
                If Not classprop.IsPKey Then
                    Continue For
                End If
                If classprop.Name = "id" Or classprop.Name = "productid" Then
                    m_OpObjId = CStr(classprop.Value)
                End If
                ' A Nothing or whitespace-only key stops the insert with "2" before any query
                ' runs.
                If classprop.Value Is Nothing OrElse Len(Trim(classprop.Value.ToString)) = 0 Then
                    Return "2"
                End If

                If strWhere = "" Then
                    If classprop.DataType = "int" Then
                        strWhere = " " & classprop.Name & "=" & IntLiteral(classprop.Value)
                    Else
                        strWhere = " " & classprop.Name & "='" & Replace(CStr(classprop.Value).Trim, "'", "''") & "'"
                    End If
                Else
                    If classprop.DataType = "int" Then
                        strWhere = strWhere & " and " & classprop.Name & " =" & IntLiteral(classprop.Value)
                    Else
                        strWhere = strWhere & " and " & classprop.Name & " ='" & Replace(CStr(classprop.Value).Trim, "'", "''") & "'"
                    End If
                End If
            Next
            strSql = " where " & strWhere
            Dataset = New BaseDataSet(m_Objsdb & m_Objstable)
            Dataset.DbSelect(strSql, BaseDataSet.SelectType.Command)

            ' An existing row with the same key yields "1" and nothing is written.
            If Dataset.Tables(m_Objstable).Rows.Count = 0 Then
                ' Rows.Add with no values creates a row with the column defaults and attaches it,
                ' so each later assignment edits that new row.
                dr = Dataset.Tables(m_Objstable).Rows.Add()
                For Each classprop In m_Col
                    ' A property with no same-named column gives Nothing here, and the first
                    ' member access in the With block throws, returned as the message.
                    column = Dataset.Tables(m_Objstable).Columns(classprop.Name)

                    With column
                        ' Password properties skip the type handling: empty text is stored as
                        ' NULL, anything else as the result of StringCryptography.JaMi.
                        If classprop.IsPassword Then
                            If CStr(classprop.Value) = "" Then
                                dr(classprop.Name) = System.DBNull.Value
                            Else
                                dr(classprop.Name) = StringCryptography.JaMi(classprop.Value.ToString)
                            End If

                        ElseIf .AllowDBNull Then
                            If Not IsNothing(classprop.Value) Then
                                If Not IsDBNull(classprop.Value) Then
                                    ' DbType names "DateTime", "Decimal", "Double", "Int32" and so
                                    ' on are the same text as the CLR type names behind
                                    ' DataColumn.DataType, so the column's runtime type is matched
                                    ' by name; binary columns report "Byte[]".
                                    If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                        dr(classprop.Name) = classprop.Value
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                        ' Blank text in a Decimal or Double column is stored as 0
                                        ' instead of failing conversion.
                                        If classprop.Value.ToString.Trim = "" Then
                                            dr(classprop.Name) = 0
                                        Else
                                            dr(classprop.Name) = CDec(classprop.Value)
                                        End If
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Double) Then
                                        If classprop.Value.ToString.Trim = "" Then
                                            dr(classprop.Name) = 0
                                        Else
                                            dr(classprop.Name) = CDbl(classprop.Value)
                                        End If
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int32) Then
                                        dr(classprop.Name) = IIf(CStr(classprop.Value) = "", 0, classprop.Value)
                                    ElseIf .DataType.Name = "Byte[]" Then
                                        ' VB's TypeName reports a byte array as "Byte()"; any
                                        ' other value in a binary column is stored as NULL.
                                        If TypeName(classprop.Value) = "Byte()" Then
                                            dr(classprop.Name) = classprop.Value
                                        Else
                                            dr(classprop.Name) = System.DBNull.Value
                                        End If
                                    Else
                                        dr(classprop.Name) = CStr(classprop.Value).Trim
                                    End If
                                Else  'IsDBNull
                                    dr(classprop.Name) = System.DBNull.Value
                                End If
                            Else  'IsNothing
                                ' Value is Nothing here: strings get "", Decimal gets
                                ' CSng(Nothing), which is 0, integer and Double columns get "0"
                                ' converted by the DataRow, DateTime gets DelCommFunc.DatNow(),
                                ' and other types get NULL.
                                If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.String) Then
                                    dr(classprop.Name) = ""
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                    dr(classprop.Name) = CSng(classprop.Value)
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                    If classprop.Value Is Nothing Then
                                        dr(classprop.Name) = DelCommFunc.DatNow()
                                    Else
                                        dr(classprop.Name) = classprop.Value
                                    End If
                                ElseIf .DataType.Name = "Byte[]" Then
                                    dr(classprop.Name) = System.DBNull.Value
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int64) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int32) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int16) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Double) Then
                                    dr(classprop.Name) = "0"
                                Else
                                    dr(classprop.Name) = System.DBNull.Value
                                End If
                            End If
                        Else
                            ' For a non-nullable column a missing value falls back to
                            ' DefaultValue; when that is empty too the column is left at the
                            ' DataRow default.
                            If IsNothing(classprop.Value) Or CStr(classprop.Value) = "" Then
                                If IsNothing(classprop.DefaultValue) Or classprop.DefaultValue = "" Then
                                    Continue For
                                Else
                                    If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                        dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), "null", classprop.DefaultValue)
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                        dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), 0, classprop.DefaultValue)
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int32) Then
                                        dr(classprop.Name) = classprop.DefaultValue
                                    Else
                                        Dim strDefauiltVlue As String
                                        If Not classprop.IsCombox(strItems) Then
                                            dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), "", classprop.DefaultValue).ToString.Trim
                                        Else
                                            strDefauiltVlue = classprop.DefaultValue.Trim
                                            ' For a combobox property only the first
                                            ' comma-separated default is stored: "High, Low"
                                            ' becomes "High".
                                            If InStr(1, strDefauiltVlue, ",") > 0 Then
                                                strDefauiltVlue = Left(strDefauiltVlue, InStr(strDefauiltVlue, ",") - 1)
                                            End If
                                            dr(classprop.Name) = strDefauiltVlue.Trim
                                        End If
                                    End If
                                End If
                            Else
                                ' A supplied value goes in as is for DateTime, Decimal and binary
                                ' columns, and as trimmed text for the rest.
                                If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                    dr(classprop.Name) = IIf(IsDBNull(classprop.Value), "null", classprop.Value)
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                    dr(classprop.Name) = IIf(IsDBNull(classprop.Value), 0, classprop.Value)
                                ElseIf .DataType.Name = "Byte[]" Then
                                    dr(classprop.Name) = classprop.Value
                                Else
                                    dr(classprop.Name) = IIf(IsDBNull(classprop.Value), "null", classprop.Value).ToString.Trim
                                End If
                            End If
                        End If
                    End With
                Next
                ' Only here is the new row sent to the database; an error before this point leaves
                ' nothing written.
                Dataset.Update()
            Else
                Return "1"
            End If
            Return "0"
        Catch ex As Exception
            ' Errors are returned as text instead of thrown, so callers must compare the result
            ' with "0".
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Finds the row through the same key WHERE clause as InsertDB and overwrites its fields from
    ''' the current values; "1" when no row matches.
    ''' </summary>
    Private Function UpdateDB() As String
        Dim column As DataColumn
        Dim classprop As ClassProperty

        Dim strSql As String
        Dim strWhere As String = ""
        Dim Dataset As BaseDataSet
        Dim dr As DataRow
        Dim strItems() As String
        Try
            ' Unlike InsertDB there is no empty-key check, and only a key named id sets m_OpObjId.
            For Each classprop In m_Col
                If Not classprop.IsPKey Then
                    Continue For
                End If
                If classprop.Name = "id" Then
                    m_OpObjId = CStr(classprop.Value)
                End If
                If strWhere = "" Then
                    If classprop.DataType = "int" Then
                        strWhere = " " & classprop.Name & "=" & IntLiteral(classprop.Value)
                    Else
                        strWhere = " " & classprop.Name & "='" & Replace(CStr(classprop.Value).Trim, "'", "''") & "'"
                    End If
                Else
                    If classprop.DataType = "int" Then
                        strWhere = strWhere & " and " & classprop.Name & " =" & IntLiteral(classprop.Value)
                    Else
                        strWhere = strWhere & " and " & classprop.Name & " ='" & Replace(CStr(classprop.Value).Trim, "'", "''") & "'"
                    End If
                End If
            Next

            strSql = " where " & strWhere
            Dataset = New BaseDataSet(m_Objsdb & m_Objstable)
            Dataset.DbSelect(strSql, BaseDataSet.SelectType.Command)

            If Dataset.Tables(m_Objstable).Rows.Count > 0 Then
                ' Only the first matching row is edited.
                dr = Dataset.Tables(m_Objstable).Rows(0)

                For Each classprop In m_Col
                    column = Dataset.Tables(m_Objstable).Columns(classprop.Name)

                    With column

                        ' A password is rewritten only when the property reports Changed;
                        ' otherwise the stored value stays as it is.
                        If classprop.IsPassword And classprop.Changed Then
                            If IsDBNull(classprop.Value) Then
                                Dataset.Tables(m_Objstable).Rows(0).Item(classprop.Name) = System.DBNull.Value
                            Else
                                Dataset.Tables(m_Objstable).Rows(0).Item(classprop.Name) = StringCryptography.JaMi(classprop.Value.ToString)
                            End If
                        ElseIf .AllowDBNull Then
                            If Not IsNothing(classprop.Value) Then
                                ' A DBNull value in a nullable column leaves the stored value
                                ' untouched, whereas InsertDB writes NULL.
                                If Not IsDBNull(classprop.Value) Then
                                    If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                        dr(classprop.Name) = classprop.Value
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                        ' Blank numeric text becomes NULL on update, while
                                        ' InsertDB stores 0.
                                        dr(classprop.Name) = IIf(CStr(classprop.Value) = "", System.DBNull.Value, classprop.Value)
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int32) Then
                                        dr(classprop.Name) = IIf(CStr(classprop.Value) = "", System.DBNull.Value, classprop.Value)
                                    ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Double) Then
                                        dr(classprop.Name) = IIf(CStr(classprop.Value) = "", System.DBNull.Value, classprop.Value)
                                    ElseIf .DataType.Name = "Byte[]" Then
                                        dr(classprop.Name) = classprop.Value
                                    Else
                                        dr(classprop.Name) = CStr(classprop.Value).Trim
                                    End If
                                End If
                            Else  'IsNothing
                                ' Value Nothing gets the same fills as InsertDB, except Int32 gets
                                ' 0 and binary gets Nothing; types not listed are left unchanged.
                                If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.String) Then
                                    dr(classprop.Name) = ""
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                    dr(classprop.Name) = CSng(classprop.Value)

                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                    If classprop.Value Is Nothing Then
                                        dr(classprop.Name) = DelCommFunc.DatNow()
                                    Else
                                        dr(classprop.Name) = classprop.Value
                                    End If
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int32) Then
                                    dr(classprop.Name) = 0
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int64) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Int16) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Double) Then
                                    dr(classprop.Name) = "0"
                                ElseIf .DataType.Name = "Byte[]" Then
                                    dr(classprop.Name) = Nothing
                                End If

                            End If
                        Else
                            ' A non-nullable column with no value is filled from DefaultValue only
                            ' when the stored cell is NULL, so existing data survives; an
                            ' empty-string default is still applied here, unlike InsertDB.
                            If IsNothing(classprop.Value) Or CStr(classprop.Value) = "" Then
                                If IsNothing(classprop.DefaultValue) Then
                                    Continue For
                                Else
                                    If IsDBNull(dr(classprop.Name)) Or IsNothing(dr(classprop.Name)) Then
                                        If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                            dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), "", classprop.DefaultValue)
                                        ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                            dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), 0, classprop.DefaultValue)
                                        Else
                                            Dim strDefauiltVlue As String
                                            If Not classprop.IsCombox(strItems) Then
                                                dr(classprop.Name) = IIf(IsDBNull(classprop.DefaultValue), "", classprop.DefaultValue).ToString.Trim
                                            Else
                                                strDefauiltVlue = classprop.DefaultValue.Trim
                                                If InStr(1, strDefauiltVlue, ",") > 0 Then
                                                    strDefauiltVlue = Left(strDefauiltVlue, InStr(strDefauiltVlue, ",") - 1)
                                                End If
                                                dr(classprop.Name) = strDefauiltVlue.Trim
                                            End If
                                        End If
                                    End If
                                End If

                            Else
                                If .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.DateTime) Then
                                    dr(classprop.Name) = classprop.Value
                                ElseIf .DataType.Name = System.Enum.GetName(GetType(System.Data.DbType), System.Data.DbType.Decimal) Then
                                    ' CDec throws on non-numeric text, and the message is returned
                                    ' as the result.
                                    dr(classprop.Name) = CDec(classprop.Value)
                                ElseIf .DataType.Name = "Byte[]" Then
                                    dr(classprop.Name) = classprop.Value
                                Else
                                    dr(classprop.Name) = CStr(classprop.Value).Trim
                                End If
                            End If
                        End If
                    End With
                Next

                ' Writes the edited row back; "0" follows only if this succeeds.
                Dataset.Update()

                Return "0"

            Else
                Return "1"
            End If

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    '复制该属性集合
    Public Function Copy() As ColProperties
        ' Copies ObjId, ClsId, ObjsDB, ObjsTable and, for each property, only the fields listed
        ' below; ClsIdField, ClsName, edit mode and other ClassProperty fields such as Width,
        ' PdmNull and IsOnly keep the new object's defaults.
        Dim classPro As ColProperties
        Dim tempcp, srccp As ClassProperty

        Dim i As Short
        classPro = New ColProperties
        classPro.ObjId = Me.ObjId
        classPro.ClsId = Me.ClsId
        classPro.ObjsDB = Me.ObjsDB
        classPro.ObjsTable = Me.ObjsTable
        For i = 1 To Me.Count
            ' A new ClassProperty per entry, so changing a copy's Value does not touch the
            ' original property, although both start out referring to the same Value object.
            tempcp = New ClassProperty
            ' Integer i selects by position, keeping the source order.
            srccp = Me.Item(i)
            With srccp
                tempcp.PdmAlias = .PdmAlias
                tempcp.Attrib = .Attrib
                tempcp.ClsId = .ClsId
                tempcp.DataType = .DataType
                tempcp.DefaultValue = .DefaultValue
                tempcp.DispIndex = .DispIndex
                tempcp.Length = .Length
                tempcp.Name = .Name
                tempcp.ObjID = .ObjID
                tempcp.Value = .Value
            End With
            classPro.Add(tempcp)
        Next
        Return classPro
    End Function

    Public Sub ResetValue()
        Dim cpr As ClassProperty
        For Each cpr In m_Col
            ' Nothing instead of DBNull sends nullable columns down the IsNothing branch of
            ' InsertDB, where defaults such as "" or DelCommFunc.DatNow() are filled.
            cpr.Value = Nothing
        Next
        ' Only values and object id are cleared; the property definitions and table settings stay
        ' for reuse.
        m_ObjId = Nothing
    End Sub

    ''' <summary>
    ''' 获取分类中的所以属性组，主要给配置界面用
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetGridGroup() As Collection
        Dim gridNames As Collection
        ' Only the class's own classprops rows are read, not properties inherited through
        ' ClassHierarchy.
        Dim sqlstr As String = "SELECT distinct gridname FROM classprops where class ='" & Replace(m_ClsId, "'", "''") & "'"
        Dim Reader As New BaseDataReader(sqlstr)
        gridNames = New Collection
        While Reader.Read
            ' NULL and empty grid names are skipped; the names are added without keys in the order
            ' the database returns them.
            If Not IsDBNull(Reader.Item("gridname")) AndAlso Reader.Item("gridname").ToString <> "" Then
                gridNames.Add(Reader.Item("gridname").ToString)
            End If
        End While
        Reader.Close()
        Return gridNames
    End Function

    ''' <summary>
    ''' 获取属性组
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPropertyTeam() As Collection
        Dim groupNames As Collection
        ' Same pattern as GetGridGroup, over the attrgroup column of this class's own rows.
        Dim sqlstr As String = "SELECT distinct attrgroup FROM classprops where class ='" & Replace(m_ClsId, "'", "''") & "'"
        Dim Reader As New BaseDataReader(sqlstr)
        groupNames = New Collection
        While Reader.Read
            If Not IsDBNull(Reader.Item("attrgroup")) AndAlso Reader.Item("attrgroup").ToString <> "" Then
                groupNames.Add(Reader.Item("attrgroup").ToString)
            End If
        End While
        Reader.Close()
        Return groupNames
    End Function

    ''' <summary>
    ''' 获取CheckBox的最长属性
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMaxCheckBoxLength() As Integer
        ' Longest name among this class's bool properties; MAX gives NULL when there are none,
        ' which becomes 0.
        Dim sql As String = "select max(len(name))  from classprops where class = '" & Replace(m_ClsId, "'", "''") & "' and datatype = 'bool'"
        Dim res As Object
        res = AccessDatabase.ExecuteScalar(sql)
        If IsDBNull(res) Then
            Return 0
        End If
        Return CType(res, Integer)
    End Function

    ''' <summary>
    ''' 获取标签最长属性
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMaxLabelLength() As Integer
        ' Same measure over varchar properties, leaving out rows whose attr equals 512; an empty
        ' result also returns 0.
        Dim sql As String = "select max(len(name))  from classprops where class = '" & Replace(m_ClsId, "'", "''") & "' and datatype = 'varchar' and attr <> 512"
        Dim res As Object
        res = AccessDatabase.ExecuteScalar(sql)
        If IsDBNull(res) Then
            Return 0
        End If
        Return CType(res, Integer)
    End Function
End Class
