' Loads the document-type hierarchy from the pdmdoctype and FenmeNoClassHierachy tables into one
' two-dimensional string array, and answers lookups against it. InitDoctype reads the root types,
' and LoopDocType recurses into each type's children, so rows end up in depth-first order with
' each parent placed before its subtree. Every lookup is a linear scan from row 1 to the array's
' upper bound. InitDoctype must therefore run first, because until then the array is Nothing. Row
' 0 always stays empty.
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class DocType

#Region "部件信息缓存"

    Private Const moduleName As String = "Class.pdmDocType"
    Private Const defDB As String = "pdmDocType"
    ''' <summary>CustomProductTreeView.DocType: 文档列表树，不展开子节点</summary>
    Public Const DocGrid As Integer = 3
    ''' <summary>
    ''' Column 4 holds the parent id, or an empty string for root types. Column 5 holds "leaf" for
    ''' types without children and stays Nothing otherwise.
    ''' </summary>
    Private m_colDocType As String(,)

    ''' <summary>
    ''' Arrays are reference types, so callers get the live array, and any change they make is seen
    ''' by every lookup below.
    ''' </summary>
    Public ReadOnly Property ColDocType() As String(,)
        Get
            Return m_colDocType
        End Get
    End Property
#End Region

#Region "方法"

    '功能：初始化文档类型数据，把类型信息放入m_colDocType数组
    '      依次存放：0 id,1 name,2 datatype,3 template,4 父类型id,5 leaf,6 datavault,7 createsoft,8 counterID
    '参数：无
    '返回：无
    Public Sub InitDoctype()
        Dim mySql As String
        Dim mySub As Int16
        Dim DocType As BaseDataReader
        mySql = "select distinct oid,name,datatype,template,datavault,createsoft,counterID from pdmdoctype, FenmeNoClassHierachy where pdmsuperclassid='' and pdmclassid=oid and pdmtype='pdmdoctype' order by name"

        DocType = New BaseDataReader(mySql)
        If DocType.HasRows Then

            ' Starting with an empty column 0 keeps type rows 1-based. Because this ReDim has no
            ' Preserve, calling InitDoctype again discards the previous contents.
            ReDim m_colDocType(8, 0)

            Do While (DocType.Read())
                ' Each row is added by growing the last dimension by one, which is the only
                ' dimension ReDim Preserve may resize.
                mySub = UBound(m_colDocType, 2) + 1
                ReDim Preserve m_colDocType(8, mySub)

                m_colDocType(0, mySub) = Trim(DocType.Item("oid").ToString())
                m_colDocType(1, mySub) = Trim(DocType.Item("name").ToString())
                m_colDocType(2, mySub) = Trim(DocType.Item("DataType").ToString())
                m_colDocType(3, mySub) = Trim(DocType.Item("template").ToString())
                m_colDocType(4, mySub) = ""
                m_colDocType(6, mySub) = Trim(DocType.Item("datavault").ToString())
                ' Database nulls in createsoft and counterID are stored as empty strings.
                m_colDocType(7, mySub) = Trim(IIf(IsDBNull(DocType.Item("createsoft")), "", DocType.Item("createsoft")).ToString())
                m_colDocType(8, mySub) = Trim(IIf(IsDBNull(DocType.Item("counterID")), "", DocType.Item("counterID")).ToString())
                ' Recursing as soon as the row is filled places this type's whole subtree after
                ' it, before the next root is read.
                LoopDocType(m_colDocType(0, mySub))
            Loop

        Else
            ' With no root types only the empty row 0 exists, so each lookup's loop from 1 to 0
            ' runs zero times and returns its default.
            ReDim m_colDocType(8, 0)
        End If
        DocType.Close()
    End Sub

    ''' <summary>
    ''' Appends every descendant of superTypeId and marks superTypeId's own row as leaf when it has
    ''' no children.
    ''' </summary>
    Private Sub LoopDocType(ByVal superTypeId As String)
        Dim mySql As String
        Dim mySub As Int32
        Dim DocType As BaseDataReader

        ' Single quotes in the id are doubled so the value stays inside the SQL string literal.
        mySql = "select distinct oid,name,datatype,template,datavault,createsoft,counterID from pdmdoctype, FenmeNoClassHierachy where pdmsuperclassid='" & Replace(superTypeId, "'", "''") & "' and pdmclassid=oid and pdmtype='pdmdoctype' order by name"

        DocType = New BaseDataReader(mySql)
        ' The last row here is the one just appended for superTypeId, because the caller recursed
        ' immediately after filling it. Example: root A with childless children B and C gives rows
        ' 1 A, 2 B (leaf), 3 C (leaf), and A stays unmarked.
        mySub = UBound(m_colDocType, 2)
        If Not DocType.HasRows Then
            m_colDocType(5, mySub) = "leaf"
        End If

        Do While (DocType.Read())
            mySub = UBound(m_colDocType, 2) + 1
            ReDim Preserve m_colDocType(8, mySub)

            m_colDocType(0, mySub) = Trim(DocType.Item("oid").ToString())
            m_colDocType(1, mySub) = Trim(DocType.Item("name").ToString())
            m_colDocType(2, mySub) = Trim(DocType.Item("DataType").ToString())
            m_colDocType(3, mySub) = Trim(DocType.Item("template").ToString())
            ' Each child records the id it was queried by as its parent.
            m_colDocType(4, mySub) = superTypeId
            m_colDocType(6, mySub) = Trim(DocType.Item("datavault").ToString())
            m_colDocType(7, mySub) = Trim(IIf(IsDBNull(DocType.Item("createsoft")), "", DocType.Item("createsoft")).ToString())
            m_colDocType(8, mySub) = Trim(IIf(IsDBNull(DocType.Item("counterID")), "", DocType.Item("counterID")).ToString())

            LoopDocType(m_colDocType(0, mySub))
        Loop
        DocType.Close()
    End Sub

    '功能：根据类型ID获取类型的名称
    '参加：类型ID
    '返回：类型名称
    Public Function GetTypeName(ByVal typeId As String) As String
        ' The comparison is exact and case-sensitive, and the first match wins; an empty string is
        ' returned when nothing matches.
        GetTypeName = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If typeId = m_colDocType(0, i) Then
                GetTypeName = m_colDocType(1, i)
                Exit For
            End If
        Next
    End Function

    '功能：根据类型名称获取类型ID
    '参加：类型名称
    '返回：类型ID
    Public Function GetTypeId(ByVal typeName As String) As String
        ' Names are compared exactly, so the first type with that name wins.
        GetTypeId = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If typeName = m_colDocType(1, i) Then
                GetTypeId = m_colDocType(0, i)
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' 获取文档类型的属性。
    ''' </summary>
    ''' <param name="typeId"></param>
    ''' <returns>文档类型的属性值。如果没有找到文档类型则返回0。</returns>
    ''' <remarks></remarks>
    Public Function GetTypeAttr(ByVal typeId As String) As Integer
        ' Ids are compared case-insensitively. When nothing matches, the function ends without
        ' Return and yields the Integer default 0. Column 2 must hold an integer string for CInt.
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeId) = LCase(m_colDocType(0, i)) Then
                Return CInt(m_colDocType(2, i))
            End If
        Next
    End Function

    ''' <summary>
    ''' 根据文档类型名称获取文档类型的属性
    ''' </summary>
    ''' <param name="typeName">文档类型名称</param>
    ''' <returns>文档类型属性。如果没有找到相应的文档类型则返回0</returns>
    ''' <remarks></remarks> 
    Public Function GetTypeAttrFromName(ByVal typeName As String) As Integer
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeName) = LCase(m_colDocType(1, i)) Then
                Return CInt(m_colDocType(2, i))
            End If
        Next
    End Function

    ''' <summary>
    ''' The id is compared case-insensitively; no match gives an empty string.
    ''' </summary>
    Public Function GetTypeTemplate(ByVal typeid As String) As String
        GetTypeTemplate = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeid) = LCase(m_colDocType(0, i)) Then
                Return m_colDocType(3, i)
            End If
        Next
    End Function

    '功能：根据父类型ID获得子类型集合
    '参数：父类型ID（定制部件根节点类型ID,标准部件根节点类型ID， 
    '                 标准部件根节点类型ID,辅文档A根节点类型ID,辅文档B根节点类型ID ）
    '返回：子类型集合
    Public Function GetDocType(ByVal oid As String) As Collection
        Dim temp As String()
        ' Only direct children are returned. Passing an empty string returns the root types,
        ' because their column 4 is empty. Each item is a new array of id, name and datatype.
        GetDocType = New Collection
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If m_colDocType(4, i) = oid Then
                temp = New String(2) {}
                temp(0) = m_colDocType(0, i)
                temp(1) = m_colDocType(1, i)
                temp(2) = m_colDocType(2, i)
                GetDocType.Add(temp)
            End If
        Next
    End Function

    '功能：获得所有的叶节点部件类型的集合
    '参数：
    '返回：叶节点类型集合
    Public Function GetLeafDocType() As Collection
        Dim temp As String()
        GetLeafDocType = New Collection
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            ' Types marked leaf are returned in hierarchy order.
            If m_colDocType(5, i) = "leaf" Then
                temp = New String(2) {}
                temp(0) = m_colDocType(0, i)
                temp(1) = m_colDocType(1, i)
                temp(2) = m_colDocType(2, i)
                GetLeafDocType.Add(temp)
            End If
        Next
    End Function

    '功能：判断部件类型ID的部件是否为叶子节点
    '参数：部件类型ID
    '返回：是/否
    Public Function IsLeafDocType(ByVal typeId As String) As Boolean
        IsLeafDocType = False
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            ' The id is compared case-sensitively, and an unknown id gives False.
            If m_colDocType(5, i) = "leaf" And m_colDocType(0, i) = typeId Then
                Return True
            End If
        Next
    End Function

    '功能：获取部件类型在类型数组中的序号
    '参数：部件的TypeID
    '返回：序号，没有找到则返回0
    Public Function GetSuperDocType(ByVal typeId As String) As Integer
        ' Returns the row index. Because row 0 never holds a type, the default 0 unambiguously
        ' means not found.
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If m_colDocType(0, i) = typeId Then
                Return i
            End If
        Next
    End Function

    '功能：通过部件TypeID判断部件是否为3D部件
    '参数：部件的TypeID
    '返回：布尔值
    Public Function Is3DType(ByVal typeId As String) As Boolean
        Dim attr As Int16
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If m_colDocType(0, i) = typeId Then
                attr = CShort(m_colDocType(2, i))
                ' Tests bit 0x10 of datatype: 24 And 16 = 16 gives True, while 8 And 16 = 0 gives
                ' False. An unknown id falls through to the Boolean default False.
                If (attr And &H10) = &H10 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Next
    End Function

    '功能：根据类型ID获取定义的数据保存库
    '参数：类型ID
    '返回：类型文档的数据保存库
    Public Function GetTypeDataVault(ByVal typeId As String) As String
        ' Returns column 6, the datavault column; an unmatched id gives an empty string.
        GetTypeDataVault = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeId) = LCase(m_colDocType(0, i)) Then
                Return m_colDocType(6, i)
            End If
        Next
    End Function


    Public Function GetCounterID(ByVal typeId As String) As String
        ' Returns column 8; this is empty both for a database null and for an unmatched id.
        GetCounterID = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeId) = LCase(m_colDocType(0, i)) Then
                Return m_colDocType(8, i)
            End If
        Next
    End Function

    '功能：根据部件类型ID获得创建部件所用的命令
    '参数：部件类型ID
    '返回：创建命令

    Public Function GetCreateSoft(ByVal typeId As String) As String
        ' Returns column 7; this is empty both for a database null and for an unmatched id.
        GetCreateSoft = ""
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            If LCase(typeId) = LCase(m_colDocType(0, i)) Then
                Return m_colDocType(7, i)
            End If
        Next
    End Function

    '功能：获得指定创建命令的部件类型
    '参数：创建命令
    '返回：类型集合
    Public Function GetDocTypeByCreateSoft(ByVal createSoft As String) As Collection
        Dim temp As String()
        GetDocTypeByCreateSoft = New Collection
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            ' Only leaf types are considered, with an exact compare, so passing an empty string
            ' finds leaves whose createsoft was null or empty.
            If m_colDocType(5, i) = "leaf" And m_colDocType(7, i) = createSoft Then
                temp = New String(2) {}
                temp(0) = m_colDocType(0, i)
                temp(1) = m_colDocType(1, i)
                temp(2) = m_colDocType(2, i)
                GetDocTypeByCreateSoft.Add(temp)
            End If
        Next
    End Function

    '功能：判断部件是否为零件附件
    '参数：1.部件类型名称
    '      2.第一个参数是类型名称还是类型ID
    '返回：是/否
    Public Function IsPartAttachment(ByVal value As String, ByVal isTypeId As Boolean) As Boolean
        Dim docattr As Integer
        ' An unknown id or name makes the lookup return 0, so the result is False.
        If isTypeId Then
            docattr = GetTypeAttr(value)
        Else
            docattr = GetTypeAttrFromName(value)
        End If
        ' Tests bit 0x08: 24 And 8 = 8 gives True, while 16 And 8 = 0 gives False.
        If (docattr And &H8) = &H8 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' 获取所有零件附件类型
    ''' </summary>
    ''' <returns>零件附件类型集合</returns>
    ''' <remarks></remarks> 
    Public Function GetAllPartAttachmentType() As Collection

        Dim temp As String()
        GetAllPartAttachmentType = New Collection
        For i As Int32 = 1 To UBound(m_colDocType, 2)
            ' Uses the same bit as IsPartAttachment, restricted to leaf types. VB's And evaluates
            ' both sides, so CInt runs on every row, including non-leaf rows.
            If m_colDocType(5, i) = "leaf" And (CInt(m_colDocType(2, i)) And &H8) = &H8 Then
                temp = New String(2) {}
                temp(0) = m_colDocType(0, i)
                temp(1) = m_colDocType(1, i)
                temp(2) = m_colDocType(2, i)
                GetAllPartAttachmentType.Add(temp)
            End If
        Next
    End Function

#End Region

End Class
