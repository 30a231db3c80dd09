' Manages product records through literal SQL: it links products to parts in producttopart,
' resolves category names and top-level categories from productcategory, removes product-category
' links, and generates four-character base-36 internal codes. Adding a part link checks for a
' duplicate first, and removing one also clears the matching CfgPrdCondition rows. Every text
' value embedded in a query passes through SqlText. Where DatabaseType is "sql", ids are compared
' as given; otherwise both sides are upper-cased so the match ignores case. NewInnercode reads the
' current maximum code and passes it to GetNextInnercode to get the successor.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' product基础公共类
''' </summary>
Public Class ProductCommFunc

    ''' <summary>
    ''' Digit alphabet for internal codes: a character's zero-based position is its base-36 value,
    ''' so '0' is 0 and 'Z' is 35.
    ''' </summary>
    Const m_base36key As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    '添加零组件到产品
    Public Shared Sub AddPrdSub(ByVal prdId As String, ByVal subId As String, Optional ByVal Viewtype As Integer = 1)
        ' Raises the M_ThePartHadExist message when this product already has this part under the
        ' same view type; otherwise it inserts one link row. Viewtype defaults to 1.
        Dim mgrSql As String
        Dim myReader As Data.BaseDataReader

        '检查是否存在
        If AccessDatabase.DatabaseType = "sql" Then
            mgrSql = "select * from producttopart where prdid='" & SqlText(prdId) & "' and partid='" & SqlText(subId) _
                & "' and viewtype=" & Viewtype
        Else
            mgrSql = "select * from producttopart where upper(prdid)='" & SqlText(UCase(prdId)) & "' and upper(partid)='" & _
                SqlText(UCase(subId)) & "' and viewtype=" & Viewtype
        End If

        myReader = New Data.BaseDataReader(mgrSql)

        If myReader.HasRows Then
            '零件已经存在
            myReader.Close()
            Throw (New Exception(ResourceComm.GetResourceInfoReplace("M_ThePartHadExist")))
        End If
        myReader.Close()

        ' The ids are stored as given, not upper-cased, even on databases where the check above
        ' ignores case.
        mgrSql = "insert into producttopart(prdid,partid,viewtype) values('" & SqlText(prdId) & "','" & SqlText(subId) & "'," & Viewtype & ")"
        AccessDatabase.ExecuteNonQuery(mgrSql)
    End Sub

    '删除产品信息与部件的联系
    Public Shared Sub DelPrdPart(ByVal prdId As String, ByVal strPartid As String, Optional ByVal Viewtype As Integer = 1)
        Dim mgrSql As String

        ' These ids are matched exactly on every database type, unlike the lookups in AddPrdSub
        ' and GetPrdPart.
        mgrSql = "delete from producttopart where prdid='" & SqlText(prdId) & "' and partid='" & SqlText(strPartid) & "' and viewtype=" & Viewtype
        AccessDatabase.ExecuteNonQuery(mgrSql)

        ' Condition rows for the same product, part and view type are removed as well, so no
        ' conditions remain for a part that is no longer linked.
        mgrSql = "delete from CfgPrdCondition where prdid='" & SqlText(prdId) & "' and partid='" & SqlText(strPartid) & "' and viewtype=" & Viewtype
        AccessDatabase.ExecuteNonQuery(mgrSql)
    End Sub

    '获取与产品相关的零件
    Public Shared Function GetPrdPart(ByVal prdId As String, Optional ByVal Viewtype As Integer = 1) As Collection

        Dim myReader As Data.BaseDataReader
        Dim str As String
        Dim myCollection As New Collection

        If AccessDatabase.DatabaseType = "sql" Then
            str = "select * from producttopart where prdid='" & SqlText(prdId) & "' and viewtype=" & Viewtype
        Else
            str = "select * from producttopart where upper(prdid)='" & SqlText(UCase(prdId)) & "'  and viewtype=" & Viewtype
        End If

        myReader = New Data.BaseDataReader(str)
        While myReader.Read
            ' Part ids are trimmed and added in read order; a product with no links yields an
            ' empty collection.
            myCollection.Add(Trim(myReader("partid")))
        End While
        myReader.Close()
        Return myCollection
    End Function

    ''' <summary>
    ''' 获取方案分类的所属一级分类
    ''' </summary>
    Public Shared Function GetTopCategory(ByVal CategoryName As String) As String
        ' Follows pcategoryname upward, one query per level, until a row has an empty parent, and
        ' returns that category's name. For example, A with parent B, where B has no parent, gives
        ' B. Returns an empty string when the name or any ancestor has no row. The parent chain
        ' must end for the recursion to stop.
        Dim SQLStr As String
        Dim mySubReader As Data.BaseDataReader
        Dim ParentCategoryName As String
        SQLStr = "select * from productcategory where upper(categoryname)='" & SqlText(UCase(CategoryName)) & "'"
        mySubReader = New Data.BaseDataReader(SQLStr)
        If Not (mySubReader.Read) Then
            GetTopCategory = ""
            mySubReader.Close()
            Exit Function
        End If
        ParentCategoryName = Trim(mySubReader.Item("pcategoryname").ToString())
        mySubReader.Close()

        If ParentCategoryName = "" Then
            GetTopCategory = CategoryName
        Else
            GetTopCategory = GetTopCategory(ParentCategoryName)
        End If

    End Function

    ''' <summary>
    '''  获取产品目录的所属分类名
    ''' </summary>
    Public Shared Function GetCategoryName(ByVal subName As String) As String
        ' Looks up the category by case-insensitive name and returns its trimmed typename, or an
        ' empty string when no row matches.
        Dim mySubReader As Data.BaseDataReader
        Dim SQLStr As String
        SQLStr = "select * from productcategory where upper(categoryname)='" & SqlText(UCase(subName)) & "'"
        mySubReader = New Data.BaseDataReader(SQLStr)
        If Not (mySubReader.Read) Then

            GetCategoryName = ""

        Else

            GetCategoryName = (Trim(mySubReader.Item("typename").ToString()))

        End If
        mySubReader.Close()
    End Function

    ''' <summary>
    ''' 删除产品与目录的关系
    ''' </summary>
    Public Shared Function DeleteProductsInCategory(ByVal prdId As String, ByVal categoryName As String) As Boolean
        Dim mgrsql As String
        Try

            ' An empty categoryName removes every category link of the product.
            If categoryName = "" Then
                mgrsql = "delete from ProductsInCategory where ProductID = '" & SqlText(prdId) & "'"
            Else
                mgrsql = "delete from ProductsInCategory where ProductID = '" & SqlText(prdId) & "' and CategoryName = '" & SqlText(categoryName) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(mgrsql)
            Return True
        Catch ex As Exception
            ' Any failure is reported as False instead of being thrown.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 内部标识存在吗
    ''' </summary>
    Public Shared Function InnercodeExist(ByVal InnerCode As String) As Boolean

        ' Matches innercode exactly and is true when at least one row exists.
        Dim mySubReader As Data.BaseDataReader
        Dim SQLStr As String
        Dim Exist As Boolean = False
        SQLStr = "select innercode from product where innercode='" & SqlText(InnerCode) & "'"
        mySubReader = New Data.BaseDataReader(SQLStr)
        If mySubReader.HasRows Then
            Exist = True
        End If
        mySubReader.Close()
        Return Exist
    End Function

    ''' <summary>
    ''' 返回下一个编码
    ''' </summary>
    Public Shared Function GetNextInnercode(ByRef id As String) As String
        Dim tStr As String
        Dim b10Key As Integer, Base As Integer, b0key As Integer

        Dim intK As Integer = Len(m_base36key)

        b0key = intK * intK * intK
        Base = intK * intK

        ' Converts id to a number. The first three characters are weighted by 36^3, 36^2 and 36
        ' using zero-based positions. The last character (taken by Right) adds its one-based
        ' position, which builds in the +1. For example, '000Z' gives 36.
        b10Key = (InStr(1, m_base36key, Mid(id, 1, 1)) - 1) * b0key + (InStr(1, m_base36key, Mid(id, 2, 1)) - 1) * Base + (InStr(1, m_base36key, Mid(id, 3, 1)) - 1) * intK + InStr(1, m_base36key, Microsoft.VisualBasic.Right(id, 1))

        ' A successor below 36 has only its last digit nonzero: '0000' gives 1, so the result is
        ' '0001'.
        If b10Key \ intK = 0 Then

            tStr = "000" + Mid(m_base36key, b10Key Mod intK + 1, 1)
        Else
            ' Splits the number back into four base-36 digits by successive division and
            ' remainder. For example, 36 yields 0,0,1,0, so '000Z' becomes '0010', carrying as
            ' expected.
            tStr = Mid(m_base36key, b10Key \ b0key + 1, 1) & Mid(m_base36key, (b10Key - (b10Key \ b0key) * b0key) \ Base + 1, 1) & Mid(m_base36key, (b10Key - (b10Key \ b0key) * b0key - ((b10Key - (b10Key \ b0key) * b0key) \ Base) * Base) \ intK + 1, 1) & Mid(m_base36key, b10Key Mod intK + 1, 1)
        End If
        ' 'ZZZY' yields 'ZZZZ', the last code. The user is warned by a message box, but the code
        ' is still returned.
        If tStr = "ZZZZ" Then MsgBox(ResourceComm.GetResourceInfo("M_InternalCodeHadExhausted"))
        Return tStr
    End Function

    ''' <summary>
    ''' 创建产品标识
    ''' </summary>
    Public Shared Function NewInnercode() As String
        Dim mySubReader As Data.BaseDataReader
        Dim SQLStr As String
        ' The maximum follows the database's string ordering of innercode.
        SQLStr = "SELECT max(innercode) as a  FROM  product "
        mySubReader = New Data.BaseDataReader(SQLStr)
        If Not mySubReader.Read() Then
            ' With no products, or a null maximum, the first code is '0000' itself rather than its
            ' successor.
            NewInnercode = "0000"
        Else
            If Microsoft.VisualBasic.IsDBNull(mySubReader("a")) Then
                NewInnercode = "0000"
            Else
                NewInnercode = GetNextInnercode(mySubReader("a").ToString())
            End If
        End If
        mySubReader.Close()
    End Function

End Class
