' Builds and queries a Lucene full-text index kept in the relative folder "IndexDirectory", and
' copies search hits into a per-user result table. GetIndexDoc reads document master rows and
' turns each into a four-item entry whose first item is a "%%%%"-joined key. CreatedIndex extracts
' text from a local file through FilterReader and hands it to AddDocument, which replaces any
' entry with the same key. Search returns "&&&&"-joined strings of key, title and flag, and
' resultToDb splits them again, so both separators must match across these methods.
Imports Evvovo.FenmeNo.BRL.Lucene.Net
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports System.IO
Imports Evvovo.FenmeNo.DEL.Common
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.IFilter

Public Class FullTxtSearchCommFunc

    ''' <summary>
    ''' 获取所有要生成索引的文件
    ''' </summary>
    ''' <returns>索引文件的数据</returns>
    Public Shared Function GetIndexDoc(Optional ByVal startTime As String = "", Optional ByVal endTime As String = "") As Collection
        Try
            dim dr As BaseDataReader
            Dim isPart As Boolean

            Dim docType As String
            Dim docID As String
            Dim docVer As String

            Dim strCon As String
            ' Picks the date filter. With a start date only, it matches from that day's 00:00:00
            ' on. With an end date only, it matches up to that day's 23:59:59. With both, it spans
            ' whole days at each end. With neither, there is no where clause and every row is
            ' read.
            If startTime <> "" Then
                If endTime = "" Then
                    strCon = " where createtime >= '" & QuoteSql(startTime) & " 00:00:00'"
                Else
                    strCon = " where createtime between '" & QuoteSql(startTime) & " 00:00:00' and '" & QuoteSql(endTime) & " 23:59:59'"
                End If
            Else
                If endTime <> "" Then
                    strCon = " where createtime <= '" & QuoteSql(endTime) & " 23:59:59'"
                Else
                    strCon = ""
                End If
            End If

            Dim sqlstr1 As String
            sqlstr1 = "select * from pdmDocmaster" + strCon
            dr = New BaseDataReader(sqlstr1)

            GetIndexDoc = New Collection
            While dr.Read()
                Dim indexItem As New Collection
                docType = Trim(dr.Item("doctype").ToString)
                docID = Trim(dr.Item("oid").ToString)
                docVer = Trim(dr.Item("currevision").ToString)

                ' This flag decides whether the entry is keyed by its linked part or by the
                ' document itself.
                isPart = Define.g_DocType.IsPartAttachment(docType, False)

                ' Each entry holds the key, the version, a flag of "1" for a part or "0" for a
                ' document, and the document ID. Search and resultToDb rely on the flag being
                ' exactly one of these two strings.
                If isPart Then
                    indexItem.Add(GetPartIDbyDocIDVer(docID, docVer))
                    indexItem.Add(docVer)
                    indexItem.Add("1")
                    indexItem.Add(docID)
                Else
                    indexItem.Add(docID & "%%%%" & Trim(dr.Item("EvvovoObjectId").ToString))
                    indexItem.Add(docVer)
                    indexItem.Add("0")
                    indexItem.Add(docID)
                End If
                GetIndexDoc.Add(indexItem)

            End While

            dr.Close()
        Catch
            MsgBox(Err.Description & "      错误号是:" & Err.Number)
        End Try

    End Function

    ''' <summary>
    ''' 根据文件ID和Ver获取零件ID
    ''' </summary>
    ''' <param name="docID">文件ID</param>
    ''' <param name="curVer">文件版本</param>
    ''' <returns>零件ID</returns>
    Public Shared Function GetPartIDbyDocIDVer(ByVal docID As String, ByVal curVer As String) As String
        Dim dr As BaseDataReader
        Dim partID, sqlstr As String
        sqlstr = "select distinct partid,thitobjectID from PartTodoc,partrevision where PartTodoc.partid=partrevision.id " _
                & "and docid='" & QuoteSql(docID) & "' and docVersion='" & QuoteSql(curVer) & "'"
        dr = New BaseDataReader(sqlstr)
        ' Each row overwrites the return value, so when several parts link to the document the
        ' last row read wins. With no rows the function returns Nothing, which VB compares equal
        ' to "", so CreatedIndex logs that key and skips it.
        While dr.Read()
            partID = Trim(dr.Item("PartID").ToString)
            GetPartIDbyDocIDVer = partID & "%%%%" & Trim(dr.Item("thitobjectID").ToString)
        End While
        dr.Close()
    End Function

    ''' <summary>
    ''' 清空所有索引
    ''' </summary>
    Public Shared Sub ClearAllIndex()
        Dim anlyzer As Analysis.Analyzer = New Analysis.Standard.StandardAnalyzer()
        ' Passing True creates a new empty index and discards every existing entry. The relative
        ' path resolves against the current working directory.
        Dim writer As New Index.IndexWriter("IndexDirectory", anlyzer, True)
        writer.Optimize()
        writer.Close()

    End Sub

    ''' <summary>
    ''' 清空指定文件ID的索引
    ''' </summary>
    ''' <param name="id">文件ID</param>
    Public Shared Sub ClearIndexByID(ByVal id As String)
        Dim anlyzer As Analysis.Analyzer = New Analysis.Standard.StandardAnalyzer()
        Dim writer As New Index.IndexWriter("IndexDirectory", anlyzer, False)
        ' "key" is indexed without analysis, so this removes only entries whose whole key equals
        ' id.
        writer.DeleteDocuments(New Index.Term("key", id))
        writer.Optimize()
        writer.Close()
    End Sub

    ''' <summary>
    ''' 生成索引
    ''' </summary>
    ''' <param name="partID">零件ID</param>
    ''' <param name="picPath">零件本地路径</param>
    Public Shared Sub CreatedIndex(ByVal partId As String, ByVal picPath As String, ByVal isPart As String)
        Dim isCreator As Boolean
        ' The index is created only on the first run. Later calls open it with create set to False
        ' so existing entries are kept.
        If Not (Index.IndexReader.IndexExists("IndexDirectory")) Then
            isCreator = True
        Else
            isCreator = False
        End If

        If partId = "" Then
            Dim logMsg As String = "该文件流水号出错，创建索引失败!"
            WriteLog(logMsg)
            Exit Sub
        End If

        Dim curPartCode As String
        ' Takes the text after "%%%%" for the log messages; "P1%%%%X9" gives "X9". A key without
        ' the separator throws here, before the writer opens.
        curPartCode = Split(partId, "%%%%")(1)

        Dim anlyzer As Analysis.Analyzer = New Analysis.Standard.StandardAnalyzer()
        Dim writer As New Index.IndexWriter("IndexDirectory", anlyzer, isCreator)
        Dim content As String
        Try
            ' Text extraction or AddDocument can fail inside this block. That failure is only
            ' logged; the writer is still optimized and closed afterwards.
            Using ifReader As TextReader = New FilterReader(picPath)
                content = ifReader.ReadToEnd()
            End Using
            FullTxtSearchCommFunc.AddDocument(writer, partId, picPath, content, isPart)
            Dim logMsg As String = "代号是:" & curPartCode & "的文件<" & picPath & ">建立索引成功!"
            WriteLog(logMsg)
        Catch
            Dim logMsg As String = "代号是:" & curPartCode & "的文件<" & picPath & ">建立索引失败!"
            WriteLog(logMsg)
        End Try

        writer.Optimize()
        writer.Close()
        ' The local file is deleted whenever execution reaches this point, even after a failed
        ' extraction.
        Kill(picPath)
    End Sub

    ''' <summary>
    ''' 添加文件
    ''' </summary>
    ''' <param name="partID">零件ID</param>
    ''' <param name="title">零件图号</param>
    ''' <param name="content">零件IFiler内容</param>
    Public Shared Sub AddDocument(ByVal writer As Index.IndexWriter, ByVal partID As String, ByVal title As String, ByVal content As String, ByVal isPart As String)
        Try
            Dim doc As Evvovo.FenmeNo.BRL.Lucene.Net.Documents.Document = New Evvovo.FenmeNo.BRL.Lucene.Net.Documents.Document()
            ' Removing the old entry first means re-indexing the same key replaces it instead of
            ' adding a duplicate.
            writer.DeleteDocuments(New Index.Term("key", partID))

            ' partid is split into words for search, so the whole key is kept in key as well to
            ' find the entry again by it.
            doc.Add(New Documents.Field("key", partID, Documents.Field.Store.YES, Documents.Field.Index.NOT_ANALYZED))
            doc.Add(New Documents.Field("partid", partID, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
            doc.Add(New Documents.Field("title", title, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
            doc.Add(New Documents.Field("content", content, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))
            ' The flag is stored so that Search can return it with each hit.
            doc.Add(New Documents.Field("ispart", isPart, Documents.Field.Store.YES, Documents.Field.Index.ANALYZED))

            writer.AddDocument(doc)
        Catch
            MsgBox(Err.Description & "      错误号是:" & Err.Number)
            Throw
        End Try
        Return
    End Sub


    ''' <summary>
    ''' 按内容检索
    ''' </summary>
    ''' <param name="searchConditions">检索条件</param>
    Public Shared Function Search(ByVal searchConditions As String) As Collection
        Dim searcher As Search.IndexSearcher = Nothing
        Try
            Dim anlyzer As Analysis.Analyzer = New Analysis.Standard.StandardAnalyzer()
            searcher = New Search.IndexSearcher("IndexDirectory", True)

            ' Only these three fields are searched; "key" and "ispart" are stored but not queried.
            Dim fields(2) As String
            fields(0) = "partid"
            fields(1) = "title"
            fields(2) = "content"

            Search = New Collection

            Dim qp As New QueryParsers.MultiFieldQueryParser(fields, anlyzer)
            ' An empty condition returns an empty collection without querying.
            If (searchConditions = "") Then

            Else

                Dim query As Search.Query = qp.Parse(searchConditions)
                Dim hits As Search.Hits = searcher.Search(query)
                Dim doc As Evvovo.FenmeNo.BRL.Lucene.Net.Documents.Document
                For j As Integer = 0 To hits.Length() - 1 Step 1
                    doc = hits.Doc(j)
                    ' The format is "key&&&&title&&&&flag". The title is the local path
                    ' CreatedIndex passed in.
                    Search.Add(doc.Get("partid") & "&&&&" & doc.Get("title") & "&&&&" & doc.Get("ispart"))
                Next
            End If


        Catch
            ' Parse errors or a missing index show a message. Whatever hits were already added are
            ' still returned, and Finally closes the searcher.
            MsgBox(Err.Description & "      错误号是:" & Err.Number)
        Finally
            If searcher IsNot Nothing Then
                searcher.Close()
            End If
        End Try
        Return Search
    End Function
    Public Shared Sub resultToDb(ByVal searchResult As Collection, ByVal curUser As String, ByVal folderID As String)


        ' This must run before the inserts, which read FenmeNoFolderExpandTemp filtered by this user
        ' and leaf folder.
        StorageProcess.Sp_Folder_Expand(curUser, folderID)

        ' Clears this user's earlier results. This runs outside the transaction, so a later
        ' rollback does not restore them.
        AccessDatabase.ExecuteNonQuery("delete from FenmeNoFullTextSearchResult where userid ='" & QuoteSql(curUser) & "'", 0)

        AccessDatabase.StartGlobalTransaction()
        Try
            Dim sql As String

            ' Collection indexes start at 1.
            For i As Integer = 1 To searchResult.Count
                Dim isPartFlag As String
                Dim searchStr As String
                Dim objectKey As String
                Dim PID As String

                searchStr = searchResult.Item(i).ToString
                ' For "P1%%%%X9&&&&a.doc&&&&1", the flag is "1", objectKey is "P1%%%%X9" and PID
                ' is "P1".
                isPartFlag = Split(searchStr, "&&&&")(2)
                objectKey = Split(searchStr, "&&&&")(0)
                PID = Split(objectKey, "%%%%")(0)

                ' Flags other than 0 or 1 are skipped. A non-numeric flag makes CDbl throw, which
                ' rolls back every insert done so far.
                If CDbl(isPartFlag) = 1 Then        '零件
                    ' "if not exists" keeps one row per object and user when the same object is
                    ' hit twice. Rows come only from folders that Sp_Folder_Expand listed under
                    ' folderID, and only the part's highest revision is used.
                    sql = "if not exists (select id from  FenmeNoFullTextSearchResult where id='" & QuoteSql(PID) & "' and userid='" & QuoteSql(curUser) & "') " _
                          & "insert into  FenmeNoFullTextSearchResult( id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier,filename,createsoft) " _
                          & "select  p.goodsoid,r.version,r.type,r.name,r.creater,r.createtime,r.status,m.holder,m.allcustomprop,replace(f.leafnamepath,'*#$&','\')" _
                          & ",p.goodsclsid,isshortcut,'" _
                          & QuoteSql(curUser) & "',f.folderid,r.EvvovoObjectId,r.supplier,'',''  from pdmfolder p, partrevision r,pmaster m,FenmeNoFolderExpandTemp f " _
                          & "where p.containerid = f.folderid and  " _
                          & "f.leafid = '" & QuoteSql(folderID) & "' and f.userid = '" & QuoteSql(curUser) & "' and p.goodsoid=r.id and p.goodsclsid='partmaster' " _
                          & " and m.id=r.id  " _
                          & " and r.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid and id='" & QuoteSql(PID) & "') "

                    AccessDatabase.ExecuteNonQuery(sql, 0)
                ElseIf CDbl(isPartFlag) = 0 Then       '文件
                    ' Documents take createsoft from their document type and exclude partmaster
                    ' rows. Supplier is filled with the constant '0'.
                    sql = "if not exists (select id from  FenmeNoFullTextSearchResult where id='" & QuoteSql(PID) & "' and userid='" & QuoteSql(curUser) & "') " _
                    & "insert into FenmeNoFullTextSearchResult(id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier,filename,createsoft) " _
                    & "select p.goodsoid,d.currevision,d.doctype,d.name,d.creater,d.createtime,d.status,d.holder,d.allcustomprop,replace(f.leafnamepath,'*#$&','\'),p.goodsclsid,isshortcut " _
                    & ",'" & QuoteSql(curUser) & "',f.folderid,d.EvvovoObjectId,'0',d.filename,t.createsoft from pdmfolder p, pdmdocmaster d,FenmeNoFolderExpandTemp f,pdmdoctype t " _
                    & "where p.containerid =f.folderid and  " _
                    & "f.leafid = '" & QuoteSql(folderID) & "' and f.userid = '" & QuoteSql(curUser) & "' and p.goodsoid=d.oid and d.doctype=t.name  and p.goodsclsid<>'partmaster'" _
                    & " and d.oid='" & QuoteSql(PID) & "'"

                    AccessDatabase.ExecuteNonQuery(sql, 0)
                End If

            Next

            AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            ' Undoes every insert of this call before passing the error on.
            AccessDatabase.RollbackGlobalTransaction()
            Throw ex
        End Try
    End Sub

    Public Shared Function GetSearchResult() As Collection
        Dim dr As BaseDataReader
        Dim sqlStr As String
        ' Each item is a two-element collection of filename then orgname, read from
        ' FulTxtSearchResult.
        sqlStr = "select filename,orgname from FulTxtSearchResult"
        dr = New BaseDataReader(sqlStr)
        GetSearchResult = New Collection
        Dim cSearchResult As Collection
        While dr.Read()
            cSearchResult = New Collection
            cSearchResult.Add(Trim(dr.Item("filename").ToString))
            cSearchResult.Add(Trim(dr.Item("orgname").ToString))
            GetSearchResult.Add(cSearchResult)
        End While
        dr.Close()

    End Function

    Public Shared Sub WriteLog(ByVal logStr As String)
        ' Appends to FullSearch.txt in the application start folder. The current time is appended
        ' directly after the message with no separator.
        Dim sw As New StreamWriter(Application.StartupPath + "\FullSearch.txt", True)
        sw.WriteLine(logStr & Now)
        sw.Flush()
        sw.Close()
        sw = Nothing
    End Sub

    Private Shared Function QuoteSql(ByVal value As String) As String
        ' Doubles single quotes so the value can sit inside the '...' literals that every query
        ' here builds by concatenation.
        Return Replace(value, "'", "''")
    End Function
End Class
