' Reads product data through BaseDataReader queries built by string concatenation, with SqlText
' doubling single quotes in each string value placed into the SQL. Each method opens its own
' reader, copies the columns it needs with surrounding spaces trimmed, closes the reader and
' returns. Lookups that find nothing return an empty string, an empty collection or False rather
' than raising.
#Region "Imports"

Imports System.Security.Cryptography
Imports Microsoft.Win32.Registry

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Folder


#End Region

Public Class PDMProduct

    Private m_ProductId As String

    ''' <summary>
    ''' Doubles each single quote so that a value like it's becomes it''s inside a quoted SQL
    ''' literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Fills arrPrd as a table indexed from 1: arrPrd(1, n) holds the product ID and arrPrd(2, n)
    ''' its inner code for the n-th product in ID order, and row 0 and column 0 stay unused. With no
    ''' products, arrPrd is left as it was passed in and False is returned.
    ''' </summary>
    Public Function GetPrdId(ByRef arrPrd(,) As String) As Boolean
        Dim i As Integer
        Dim rs As BaseDataReader
        Dim strSql As String = "select productID,innercode from Product order by productid "

        rs = New BaseDataReader(strSql)
        GetPrdId = False

        If rs.HasRows = False Then
            rs.Close()
            Return False
        End If
        With rs
            Do While .Read()
                i = i + 1
                ' ReDim Preserve can only grow the last dimension, so each record adds a column
                ' rather than a row; after three records the bounds are (2, 3).
                ReDim Preserve arrPrd(2, i)
                arrPrd(1, i) = Trim(.Item("productID").ToString)
                arrPrd(2, i) = Trim(.Item("innercode").ToString)
            Loop
            .Close()
        End With
        Return True
    End Function
    ''' <summary>
    ''' Uses the same 1-based layout as GetPrdId, holding the class ID and name for classes whose
    ''' attr exceeds 2048.
    ''' </summary>
    Public Function GetPrdType(ByRef arrPrd(,) As String) As Boolean
        Dim i As Integer
        Dim rs As BaseDataReader
        Dim strSql As String = "select * from classes where attr >" & 2048

        rs = New BaseDataReader(strSql)
        GetPrdType = False
        If rs.HasRows = False Then
            rs.Close()
            Return False
        End If
        With rs
            Do While .Read()
                i = i + 1
                ReDim Preserve arrPrd(2, i)
                arrPrd(1, i) = Trim(.Item("ID").ToString)
                arrPrd(2, i) = Trim(.Item("Name").ToString)
            Loop
            .Close()
        End With
        Return True
    End Function
    ''' <summary>
    ''' Returns one three-element array per cfgstatus row (status ID, name, note), matched on the
    ''' inner code rather than the product ID; returns an empty Collection when nothing matches.
    ''' </summary>
    Public Function GetStatus(ByVal innerCode As String) As Collection
        Dim arrSts() As String
        Dim rs As BaseDataReader
        Dim strSql As String
        ' On SQL Server the raw value is compared; for other database types both sides are
        ' uppercased so the match ignores case.
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "select * from cfgstatus where productid='" & SqlText(innerCode) & "'"
        Else
            strSql = "select * from cfgstatus where upper(productid)='" & SqlText(UCase(innerCode)) & "'"
        End If

        Dim colStatus As New Collection

        rs = New BaseDataReader(strSql)
        While rs.Read()
            ReDim arrSts(2)
            arrSts(0) = rs.Item("statusID").ToString.Trim
            arrSts(1) = rs.Item("StatusName").ToString.Trim
            arrSts(2) = rs.Item("Note").ToString.Trim
            colStatus.Add(arrSts)
        End While
        rs.Close()


        Return colStatus
    End Function
    '子类
    Public Function GetSubCategory(ByVal prdId As String) As String
        Dim rs As BaseDataReader
        Dim strSql As String

        strSql = "select * from productsincategory where upper(productid)='" & SqlText(UCase(prdId)) & "'"
        rs = New BaseDataReader(strSql)
        If rs.Read() = False Then
            rs.Close()
            Return ""
        End If
        Dim subCat As String = Trim(rs.Item("categoryname").ToString)

        rs.Close()
        Return subCat

    End Function
    '一级分类
    Public Sub GetCategory(ByVal prdId As String, ByRef categoryId As String, ByRef categoryName As String)
        Dim rs As BaseDataReader
        Dim strSql As String

        ' Joins the product to its class through typename=name. The product ID is compared exactly
        ' here, unlike the uppercased lookups elsewhere in this class, and both outputs become
        ' empty strings when no row matches.
        strSql = "select id ,name from product,classes where productid='" & SqlText(prdId) & "' and typename=name"


        rs = New BaseDataReader(strSql)
        If rs.Read() = False Then
            categoryId = ""
            categoryName = ""
            rs.Close()
            Exit Sub
        End If

        categoryId = Trim(rs.Item("id").ToString)
        categoryName = Trim(rs.Item("name").ToString)


        rs.Close()

    End Sub

    Public Function GetInnerCode(ByVal prdId As String) As String
        Dim rs As BaseDataReader
        Dim strSql As String

        strSql = "select * from product where upper(productid)='" & SqlText(UCase(prdId)) & "'"
        rs = New BaseDataReader(strSql)
        If rs.Read() = False Then
            rs.Close()
            Return ""
        End If
        Dim innerCode As String = Trim(rs.Item("InnerCode").ToString)

        rs.Close()
        Return innerCode

    End Function


    Public Function GetTopSubCategory(ByVal ProductID As String) As String
        Dim strSql As String

        strSql = "select * from productsincategory where upper(productid)='" & SqlText(UCase(ProductID)) & "'"
        Dim rs As BaseDataReader = New BaseDataReader(strSql)
        If rs.Read() = False Then
            rs.Close()
            Return ""
        End If

        ' Only the first productsincategory row for the product is used, and its category name is
        ' passed to ProductCommFunc.GetTopCategory.
        Dim TopSubCategory As String = ProductCommFunc.GetTopCategory(Trim(rs.Item("categoryname").ToString))

        rs.Close()
        Return TopSubCategory
    End Function

End Class
