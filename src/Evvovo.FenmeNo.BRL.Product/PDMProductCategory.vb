' Maintains the product subcategory tree kept in productcategory, where each row names its parent
' in pcategoryname, along with the productsincategory links between subcategories and products.
' Deleting a subcategory removes its whole subtree and linked products inside one connection
' transaction. DelProductCategory stores that transaction in a field so that the recursive
' DelCatTree can send every statement through it. Removing products clears their rows across
' several related tables under the global transaction of AccessDatabase. Renaming rewrites the
' name wherever it appears as a category, a parent or a link, and the two query methods read the
' subcategories or products belonging to the name set through CategoryName.
#Region " Imports"
Imports System.Security.Cryptography
Imports Microsoft.Win32.Registry

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Folder
#End Region

Public Class PDMProductCategory
    ''' <summary>
    ''' Holds the open transaction while DelProductCategory runs, so that DelCatTree and each of its
    ''' recursive calls pass every delete through it.
    ''' </summary>
    Private transaction As System.Data.Common.DbTransaction
    Private m_CategoryName As String

    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Public Property CategoryName() As String
        Get
            Return m_CategoryName
        End Get
        Set(ByVal value As String)
            If value = m_CategoryName Then
                Exit Property
            End If
            m_CategoryName = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only after the whole subtree is committed. The log entry is written after the
    ''' commit, so a failure at any level rolls back every level and writes no log entry.
    ''' </summary>
    Public Function DelProductCategory(ByVal catname As String) As Boolean
        Dim cn As System.Data.Common.DbConnection = AccessDatabase.CreateConnection
        transaction = Nothing
        Try
            cn.Open()
            transaction = cn.BeginTransaction()
            DelCatTree(catname)
            transaction.Commit()
            transaction.Dispose()
            transaction = Nothing
            cn.Close()
            BrlCommFunc.SaveToLog(catname, "", ResourceComm.GetResourceInfo("M_ProductSubclass"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_DelProductClass"), True, "")
            Return True
        Catch ex As Exception
            If transaction IsNot Nothing Then
                transaction.Rollback()
            End If
            cn.Close()
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Works depth-first: each child that names this category as its parent is deleted before this
    ''' category's own rows. For A with child B and grandchild C, the deletes run for C, then B,
    ''' then A.
    ''' </summary>
    Private Sub DelCatTree(ByVal catname As String)
        Dim rs As BaseDataReader
        Dim strSql As String
        strSql = "select * from productcategory where upper(pcategoryname)='" & SqlText(UCase(catname)) & "'"
        rs = New BaseDataReader(strSql)
        While rs.Read()
            DelCatTree(rs.Item("categoryname").ToString)
        End While
        rs.Close()


        ' Products must be deleted before the productsincategory rows, because this delete finds
        ' the products through those link rows.
        strSql = "delete product from productsincategory where upper(categoryname)='" & _
                 SqlText(UCase(catname)) & "' and product.productid=productsincategory.productid"
        AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)
        strSql = "delete from productcategory where upper(categoryname)='" & SqlText(UCase(catname)) & "'"
        AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)
        strSql = "delete from productsincategory where upper(categoryname)='" & SqlText(UCase(catname)) & "'"

        AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)
    End Sub


    ''' <summary>
    ''' Each entry of arr is split on "@": part 0 is the product ID and part 2 is the inner code, so
    ''' "P1@x@IC9" removes product P1 with inner code IC9, and part 1 is not used. Any failure rolls
    ''' back all entries and returns False, while an empty arr commits nothing and returns True.
    ''' </summary>
    Public Function RemovePrdFromCat(ByVal catName As String, ByVal arr() As String) As Boolean
        Dim arrItem() As String
        Dim folder As PDMFolder
        Dim folderID As Integer
        Dim i As Integer
        Dim strsql As String

        folder = New PDMFolder

        AccessDatabase.StartGlobalTransaction()

        Try
            For i = 0 To UBound(arr)
                arrItem = Split(arr(i), "@")
                strsql = "delete from productsincategory where upper(categoryname)='" & _
                            SqlText(UCase(catName)) & "' and upper(productid) ='" & SqlText(UCase(arrItem(0))) & _
                            "' and upper(innercode)='" & SqlText(UCase(arrItem(2))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))

                strsql = "delete from product where upper(productid) ='" & SqlText(UCase(arrItem(0))) & _
                            "' and upper(innercode)='" & SqlText(UCase(arrItem(2))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))

                strsql = "delete from producttopart where upper(prdid) ='" & SqlText(UCase(arrItem(0))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))

                '*****************2006-02-15************
                strsql = "delete from usercfgcode where upper(innercode)='" & SqlText(UCase(arrItem(2))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))

                '***************2006-3-17************
                strsql = "delete from cfgstatus where upper(productid)='" & SqlText(UCase(arrItem(2))) & "'"
                ' cfgstatus holds the inner code in its productid column, which matches how
                ' PDMProduct.GetStatus reads it.
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))
                ' Removes the rows whose objtype is "prd" followed by the product ID, in any case.
                strsql = "delete from funrolepower where lower(objtype) = 'prd" & SqlText(LCase(arrItem(0))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))
                strsql = "delete from cfgprdcondition where upper(prdid)='" & SqlText(UCase(arrItem(0))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))
                strsql = "delete from pdmfolder where upper(containerclsid)='" & SqlText(UCase(arrItem(0))) & "'"
                AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strsql))
                ' The folder type is set before looking up the product's root folder. An ID of 0
                ' means no folder was found, so nothing is deleted.
                folder.FolderType = 1
                folderID = folder.GetRootFolderId(arrItem(0), False)
                If folderID <> 0 Then
                    folder.DeleteFolder(folderID)
                End If
                BrlCommFunc.SaveToLog(catName, "", ResourceComm.GetResourceInfo("M_ProductSubclass"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_RemoveSubclassProduct") & " [" & arrItem(0) & "]", True, "")
            Next

            AccessDatabase.CommitGlobalTransaction()
            Return True
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The duplicate check trims and uppercases newName, so renaming "abc" to "ABC" is rejected
    ''' because the old row itself matches. In that case the user sees a message box and False is
    ''' returned.
    ''' </summary>
    Public Function UpdateProductCategory(ByVal oldName As String, ByVal newName As String) As Boolean

        Dim strSql As String
        strSql = "select categoryname from productcategory where upper(categoryname)='" & SqlText(UCase(Trim(newName))) & "'"
        Dim rs As BaseDataReader = New BaseDataReader(strSql)

        If rs.HasRows Then
            rs.Close()
            MsgBox(ResourceComm.GetResourceInfo("M_SubclassNameHadExistPReenter"), MsgBoxStyle.Information)
            Return False
        End If
        rs.Close()

        Dim cn As System.Data.Common.DbConnection = AccessDatabase.CreateConnection
        cn.Open()
        Dim transaction As System.Data.Common.DbTransaction = cn.BeginTransaction

        Try
            ' The three updates rename the category row, repoint its children's parent name and
            ' relink its products. They share one transaction, so a failure leaves every name
            ' unchanged.
            strSql = "update productcategory set categoryname='" & SqlText(Trim(newName)) & "' where upper(categoryname)='" & SqlText(UCase(oldName)) & "'"
            AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)

            strSql = "update productcategory set pcategoryname='" & SqlText(Trim(newName)) & "' where upper(pcategoryname)='" & SqlText(UCase(oldName)) & "'"
            AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)

            strSql = "update productsincategory set categoryname='" & SqlText(Trim(newName)) & "' where upper(categoryname)='" & SqlText(UCase(oldName)) & "'"
            AccessDatabase.ExecuteNonQuery(AccessDatabase.GetSqlStringCommand(strSql), transaction)

            BrlCommFunc.SaveToLog(oldName, ResourceComm.GetResourceInfo("M_ProductSubclass"), ResourceComm.GetResourceInfo("M_ProductSubclass"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_ModifyProductSubclassNameToBe") & newName, True, "")

            transaction.Commit()
            cn.Close()
            Return True
        Catch ex As Exception
            ' Returns False after the rollback and shows the error description to the user in a
            ' message box.
            UpdateProductCategory = False
            transaction.Rollback()
            cn.Close()
            MsgBox(ResourceComm.GetResourceInfo("M_ProductSubclassModifyErrorReason") & Err.Description, MsgBoxStyle.Information)
        End Try

    End Function

    ''' <summary>
    ''' With bClass True, returns the top-level subcategories of the class named by CategoryName,
    ''' which are marked by a parent name of a single space; otherwise returns the direct children
    ''' of that subcategory. Names are compared exactly here.
    ''' </summary>
    Public Function GetSubCategory(ByVal bClass As Boolean) As BaseDataSet
        Dim strFilter As String

        If bClass = True Then
            strFilter = "where typename='" & SqlText(m_CategoryName) & "' and pcategoryname=' '"
        Else
            strFilter = "where pcategoryname='" & SqlText(m_CategoryName) & "'"
        End If
        GetSubCategory = New BaseDataSet("productcategory")
        GetSubCategory.DbSelect(strFilter, BaseDataSet.SelectType.Normal)
    End Function

    ''' <summary>
    ''' With bClass True, returns the products whose typename is the CategoryName class; otherwise
    ''' returns the products linked to that subcategory through productsincategory, comparing names
    ''' exactly.
    ''' </summary>
    Public Function GetSubProduct(ByVal bClass As Boolean) As BaseDataSet
        Dim strFilter As String
        If bClass = True Then
            strFilter = "where typename='" & SqlText(m_CategoryName) & "'"
        Else
            strFilter = "where productid in (select productid from productsincategory where categoryname='" & SqlText(m_CategoryName) & "')"
        End If
        GetSubProduct = New BaseDataSet("product")
        GetSubProduct.DbSelect(strFilter, BaseDataSet.SelectType.Normal)
    End Function
End Class
