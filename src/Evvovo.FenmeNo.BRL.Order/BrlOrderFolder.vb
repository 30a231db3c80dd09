' Manages the links between orders and documents in prdphotodocfolder through OrderFolder cursors,
' with viewtype partitioning each link set and defaulting to 1. Listing joins the links with
' pdmdocmaster and returns six-field string rows. Saving checks for an existing link with the same
' photoid, docoid and viewtype before inserting, and deleting removes links by those same three
' keys. Save and delete report the outcome as a Boolean and map exceptions to False.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Order
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class BrlOrderFolder

    ''' <summary>订单文档列表</summary>
    ''' <param name="bType">1:有文档 2：负责人</param>        
    Public Shared Function GetOrderDoc(ByVal orderId As String, ByVal bType As Integer, Optional ByVal viewType As Integer = 1) As Collection
        Dim retCol As New Collection

        Dim del As New OrderFolder
        ' The join matches each link's docoid to a master oid with an equal doctype, filtered by
        ' order, bType and viewType; the two integers are concatenated without quotes.
        del.DbSelectFullSql("select docoid,name,p.doctype,creater,createtime,currevision from pdmdocmaster m ,prdphotodocfolder p where photoid='" & Replace(orderId, "'", "''") & "' and btype=" & bType & _
                            " and viewtype=" & viewType & " and oid=docoid and m.doctype=p.doctype")

        Do Until del.EOF
            ' Six slots, 0 to 5: oid, name, doctype, creater, createtime and current revision.
            ' Declaring the array inside the loop makes each added row a distinct array.
            Dim row(5) As String

            row(0) = del.DocOid
            row(1) = del.CurrentDataRow("name").ToString
            row(2) = del.DocType
            row(3) = del.CurrentDataRow("creater").ToString
            row(4) = del.CurrentDataRow("createtime").ToString
            row(5) = del.CurrentDataRow("currevision").ToString
            retCol.Add(row)

            del.MoveNext()
        Loop

        Return retCol
    End Function

    ''' <summary>删除订单相关文件</summary>        
    Public Shared Function DeleteOrderDoc(ByVal orderId As String, ByVal docOid As String, Optional ByVal viewType As Integer = 1) As Boolean
        Try
            DeleteOrderDoc = False

            ' The delete targets the link matching viewtype, order and document together; the same
            ' document linked under another viewtype stays.
            Dim strWhere As String = " where viewtype=" & viewType & " and photoid='" & Replace(orderId, "'", "''") & "' and docoid='" & Replace(docOid, "'", "''") & "'"
            Dim del As New OrderFolder
            del.DbDelete(strWhere)

            del = Nothing
            DeleteOrderDoc = True
        Catch ex As Exception
            DeleteOrderDoc = False
        End Try
    End Function

    ''' <summary>添加订单文件</summary>        
    ''' <param name="bType">2010-1-5 新添加参数bType</param>        
    Public Shared Function SaveOrderDoc(ByVal orderId As String, ByVal docOid As String, ByVal docVersion As Integer, ByVal docType As String, ByVal bType As Integer, Optional ByVal Viewtype As Integer = 1) As Boolean
        Dim strSql As String
        Try
            SaveOrderDoc = False
            ' For the "sql" database type the ids are compared directly. For any other type both
            ' sides are upper-cased, so order ab1 matches a stored AB1.
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select * from prdphotodocfolder where photoid='" & Replace(orderId, "'", "''") & "' and docoid='" & Replace(docOid, "'", "''") & "' and " & _
                        "(viewtype=" & Viewtype & ")"
            Else
                strSql = "select * from prdphotodocfolder where upper(photoid)='" & Replace(UCase(orderId), "'", "''") & "' and upper(docoid)='" & Replace(UCase(docOid), "'", "''") & "' and " & _
                        "(viewtype=" & Viewtype & ")"
            End If

            Dim dr As New BaseDataReader(strSql)
            ' An existing link is shown to the user in a message box, and the function returns
            ' False without inserting.
            If dr.HasRows Then
                dr.Close()
                MsgBox(ResourceComm.GetResourceInfoReplace("M_TheTHadExist"), MsgBoxStyle.Information)
            Else
                dr.Close()
                Dim del As New OrderFolder
                ' The always-false filter gives an empty set so AddNew can append one row.
                del.DbSelect("where 1=2")

                del.AddNew()
                del.PhotoId = orderId
                del.DocOid = docOid
                del.DocVersion = docVersion
                del.DocType = docType
                del.BType = bType
                del.ViewType = Viewtype
                ' The stored ids keep the caller's casing, even when the check above compared them
                ' case-insensitively.
                del.Update()

                SaveOrderDoc = True
            End If

            dr.Close()
        Catch ex As Exception
            SaveOrderDoc = False
        End Try
    End Function

End Class
