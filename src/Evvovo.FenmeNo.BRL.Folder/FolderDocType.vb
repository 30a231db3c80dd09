' Stores, per folder, which document types and part types may be created in it, as rows of
' FenmeNoFolderDocType keyed by folder id, with pdmremark tagging each row's kind ('doc' and
' 'PartMaster' in the bulk save). The read methods and the writers share this one table, and every
' string value passes through SqlText before it goes into the SQL text.
Imports System.Data.OleDb
Imports System.Globalization
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Public Class FolderDocType

    '功能：获取节点对应的可新建的文件类型
    '参数folderId int 节点的nodekey,type 文件类型 
    '返回:文件类型列表
    Public Function GetFolderType(ByVal folderId As Integer, ByVal type As String) As Collection
        Dim sSQL As String
        Dim Docid As String
        Dim DocTypeList As New Collection
        sSQL = "select DocTypeID from FenmeNoFolderDocType where  folderId = " & folderId & " and pdmremark='" & SqlText(type) & "'"
        Dim odr As New BaseDataReader(sSQL)
        Try
            While odr.Read
                ' Results come back in reader order. No rows gives an empty collection.
                Docid = odr.Item("DocTypeID").ToString()
                ' Keyed by the type id; an id listed twice for one folder is added only once.
                If Not DocTypeList.Contains(Docid) Then
                    DocTypeList.Add(Docid, Docid)
                End If
            End While
        Finally
            odr.Close()
        End Try
        Return DocTypeList
    End Function

    '功能删除某节点下的文件类型
    '参数：folderId int 节点的nodekey 
    Public Sub DeleteFolderType(ByVal folderId As Integer)
        ' Removes every row for the folder, whatever its pdmremark.
        Dim sSQL As String = "delete from FenmeNoFolderDocType where folderId=" & folderId
        AccessDatabase.ExecuteNonQuery(sSQL)
    End Sub

    '功能 为节点新增可新建的文件类型或零部件
    Public Sub SaveFolderType(ByVal folderId As Integer, ByVal typeId As String, ByVal type As String)
        Dim sSQL As String
        sSQL = "insert into FenmeNoFolderDocType(folderid,doctypeid,pdmremark) " & _
               " values(" & folderId & ",'" & SqlText(typeId) & "','" & SqlText(type) & "')"
        AccessDatabase.ExecuteNonQuery(sSQL)

    End Sub
    ' 编辑多个
    Public Sub SaveFolderType(ByVal folderIdCol As Collection, ByVal docType As Collection, ByVal partType As Collection)
        Dim sSQL_del, Folderids As String
        Dim folderIndex, typeIndex As Integer
        Dim str1 As New System.Text.StringBuilder("")
        Dim str2 As New System.Text.StringBuilder("")
        Try

            For folderIndex = 1 To folderIdCol.Count
                ' Mid drops the first seven characters and parses the rest as an integer, so
                ' "abcdefg42" gives "42". A remainder that is not an integer throws
                ' FormatException, which reaches the caller. Folders handled before the failure
                ' stay rewritten, since no transaction is started here.
                Folderids = Long.Parse(Mid(CStr(folderIdCol(folderIndex)), 8), NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
                ' Each folder's old rows are deleted before the new lists are inserted, so after
                ' the call the folder holds exactly docType plus partType.
                sSQL_del = "delete from FenmeNoFolderDocType where folderId in (" & Folderids & ")"
                AccessDatabase.ExecuteNonQuery(sSQL_del)
                For typeIndex = 1 To docType.Count
                    Dim strsql As String = " insert into FenmeNoFolderDocType(folderid,doctypeid,pdmremark) values(" & Folderids & ",'" & SqlText(CStr(docType(typeIndex))) & "','doc')"
                    AccessDatabase.ExecuteNonQuery(strsql)
                Next
                For typeIndex = 1 To partType.Count
                    Dim strsql As String = " insert into FenmeNoFolderDocType(folderid,doctypeid,pdmremark) values(" & Folderids & ",'" & SqlText(CStr(partType(typeIndex))) & "','PartMaster')"
                    AccessDatabase.ExecuteNonQuery(strsql)
                Next
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    '''' 功能 用于复制文件夹中的 四新类型字段
    Public Sub CopyFolderType(ByVal copyFolderId As Integer, ByVal newFolderId As Integer)
        Dim sSQL As String
        ' Copies all rows of the source folder under the new id. Rows the new folder already has
        ' are kept, so copying twice duplicates them.
        sSQL = "insert into FenmeNoFolderDocType(folderid,doctypeid,pdmremark) select " & newFolderId & ", doctypeid,pdmremark " & _
            " from  FenmeNoFolderDocType where folderId=" & copyFolderId
        AccessDatabase.ExecuteNonQuery(sSQL)
    End Sub

    '功能 根据类型id获取该类型建在哪些文件夹下
    Public Function GetFolderId(ByVal typeId As String, ByVal objClass As String) As Collection
        Dim sSQL As String
        Dim FolderIdList As New Collection
        ' Returns folder names from prdfolder, not ids.
        sSQL = "select p.folder_name from FenmeNoFolderDocType f,prdfolder p" & _
               " where f.folderid = p.folder_id  and f.doctypeid = '" & SqlText(typeId) & _
               "' and f.pdmremark = '" & SqlText(objClass) & "'"
        Dim odr As New BaseDataReader(sSQL)
        While odr.Read
            ' Items are added without keys, so a name that appears twice is kept twice.
            FolderIdList.Add(odr.Item(0).ToString())
        End While
        odr.Close()
        Return FolderIdList
    End Function

    '功能检查指定文件夹下是否存在指定文件类型
    '参数 folderid int 文件夹的id  
    '       type string 文件标识
    ' doctypeid文件类型中的id (filetype documenttype) 
    Public Shared Function FolderTypeIsExist(ByVal folderId As Integer, ByVal type As String, ByVal ElementID As String) As Boolean
        Dim sSQL As String
        Try
            sSQL = "select DocTypeID from FenmeNoFolderDocType where  folderId = " & folderId & " and pdmremark='" & SqlText(type) & "'and DocTypeID='" & SqlText(ElementID) & "'"
            Dim odr As New BaseDataReader(sSQL)
            ' Any row means the type exists. Any exception also yields False, so a database error
            ' looks like a missing type.
            If odr.HasRows Then
                FolderTypeIsExist = True
            Else
                FolderTypeIsExist = False
            End If
            odr.Close()
        Catch ex As Exception
            FolderTypeIsExist = False
        End Try
    End Function

    '功能:转义SQL字符串中的单引号
    Private Shared Function SqlText(ByVal value As String) As String
        ' Nothing becomes the empty literal ''.
        If value Is Nothing Then Return ""
        ' Doubling single quotes lets the value sit inside a quoted SQL literal, so O'Neil becomes
        ' O''Neil.
        Return value.Replace("'", "''")
    End Function

End Class
