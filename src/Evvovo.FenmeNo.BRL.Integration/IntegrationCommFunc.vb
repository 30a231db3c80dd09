' Keeps each user's personal CAD workspace in the database and moves files between that workspace,
' the local disk and the document store. Folders are rows in prdfolder, files and their binary
' content are rows in cadpsnworkspace, and parent/child assembly links between file names are rows
' in FenmeNoPsnDocAssembly. A workspace row with pdmstatus 2 and a pdmmainfile value is handled as
' a dependent of that main file, so listing, paste, delete and download treat main files and
' dependents differently. The shared fields SoftUseStyle, DocTypeFileName, DocTypeId and
' PartIdSetting are read by the download, parameter and document-creation routines, so they must
' be set before those routines run. Check-in goes through DealWhitDocFile, which chooses ModifyDoc
' or CreateNewDoc and then uploads the main file and any attached view file.
Option Explicit On 

Imports System
Imports Evvovo.FenmeNo.DEL.Document
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common.DelCommFunc
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.FileService.FileLoadFromDB
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal


Public Class IntegrationCommFunc
    ''' <summary>
    ''' One listed workspace file as InitSysFileToCadwks reports it; the creation time is kept as
    ''' the text the reader column converts to, not as a date.
    ''' </summary>
    Public Structure PrivateFolderObject
        Public fileName As String '------當前客戶端選中節點傳回來的文件名
        ''' <summary>
        ''' Filled from cadcreatetime through CStr, so the format is whatever the current culture
        ''' produces for that column's value.
        ''' </summary>
        Public createTime As String
        Public remark As String
    End Structure
    '定义集成软件结构体
    Public Structure UseStyle
        ''' <summary>
        ''' Compared by IsStandard and GetSWPath against stored software names and the integration
        ''' folder name, so the exact spelling matters.
        ''' </summary>
        Public Soft As String      '--软件名称
        Public IsCatch As Boolean   '--软件是否有缓冲机制
        ''' <summary>
        ''' When true, DealDownloadFromWk fetches only the chosen file, and LoadParas writes
        ''' structure.mod beside the application instead of the three-dimensional parameter text
        ''' file.
        ''' </summary>
        Public IsTwoDimension As Boolean   '--是否存放二维文件（如果有必有三维的，如MDT）
        Public IsReCheckIn As Boolean  '--是否有回送检入操作
    End Structure
    '----生成的软件信息
    Public Shared SoftUseStyle As IntegrationCommFunc.UseStyle
    '添加图档入库相关
    Public Shared DocTypeFileName As String
    ''' <summary>
    ''' CreateNewDoc copies this straight into the new document's ClsId, while ModifyDoc looks its
    ''' type id up from DocTypeFileName instead, so the two fields should describe the same document
    ''' type.
    ''' </summary>
    Public Shared DocTypeId As String   '--输入的文档类型

    '增加零件编号设置
    Public Shared PartIdSetting As String

    ''' <summary>
    ''' StoreFile uses this both as the byte count of each UPDATETEXT block and as the step by which
    ''' its write offset advances.
    ''' </summary>
    Private Const ChunkSize As Short = 16384 ' 16K block size, used for READTEXT and UPDATETEXT Transact SQL ops; 以BLOB方式存放图档时每次进行传输的文件块的大小

    '将文本值中的单引号转义后用于SQL语句
    Private Shared Function SqlText(ByVal value As String) As String
        ' Doubles every single quote so the value can sit inside a quoted SQL literal; for example
        ' ab'c becomes ab''c, and text without quotes comes back unchanged.
        Return Replace(value, "'", "''")
    End Function

    '将数值文本转换为整数后用于SQL语句
    Private Shared Function SqlNumber(ByVal value As String) As String
        ' Trims, then parses as a 64-bit integer with the invariant culture and prints it again,
        ' so " 12 " becomes 12 and "+7" becomes 7; non-numeric or out-of-range text throws before
        ' any SQL is built.
        Return Long.Parse(Trim(value), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 检查本地文件是否为检出文件
    ''' </summary>
    ''' <param name="fileName">文件名</param>
    ''' <param name="docOid">返回的文档Oid</param>
    ''' <param name="docVer">返回的文档版本</param>
    ''' <param name="docTypeid">返回的文档类型</param>
    Public Shared Function IsCheckOutDoc(ByVal fileName As String, ByRef docOid As String, ByRef docVer As Integer, ByRef docTypeid As String) As Boolean
        Dim sql As String
        Dim reader As BaseDataReader
        Dim bisLocal As String
        ' InStrRev returns 0 when there is no backslash, so Mid then starts at position 1 and
        ' keeps the whole name; C:\w\a.prt becomes a.prt.
        Dim cadFileName As String = Mid(fileName, InStrRev(fileName, "\") + 1)
        ' The lookup uses the bare file name only and ignores user and folder, so the first
        ' workspace row with that name from any user decides the result.
        sql = "select * from cadpsnworkspace where cadfilename='" & SqlText(cadFileName) & "'"
        reader = New BaseDataReader(sql)
        If reader.Read = True Then
            ' A null pdmdocoid becomes an empty string rather than raising, and the type id is
            ' then looked up for that value.
            docOid = IIf(IsDBNull(reader("pdmdocoid")), "", reader("pdmdocoid")).ToString.Trim
            '根据文档Oid获得类型Id
            docTypeid = GetDocTypeId1(docOid)
        Else
            reader.Close()
            Return False
        End If
        reader.Close()
        ' A name with no workspace row has already returned False; otherwise the answer is
        ' whatever CheckObjEdit reports for the found oid.
        Return CheckObjEdit(docOid, CStr(docVer), bisLocal, Nothing, False)
    End Function
    '-----系统初始化（对系统参数，文档类型，零件属性，零件关系，文件类型，文件分类以及权限类目进行了初始化）
    Public Shared Function PDMSystemInit() As Boolean
        ' Each Define initializer runs in order, and the first one that throws skips all later
        ' ones, including the part-id setting load.
        Try
            ' Part and file types are loaded before users, rights, views, part properties,
            ' document types and dictionary, and the same order holds on every call.
            Define.InitPartType() '初始化零件类型
            Define.InitFileType() '初始化文件类型
            Define.InitPerson()  '初始化用户与组信息
            Define.InitRightClass()  'initial right class
            Define.InitViewType()  'initial view type
            Define.InitPartProp() ' 初始化零件属性
            Define.InitDocType()
            Define.InitDictionary()
            InitParaSetting()
            Return True
        Catch ex As Exception
            ' The exception is discarded, so callers learn only that some step failed, not which.
            Return False
        End Try
    End Function

    '对文件设置（增加零件id的前缀与后缀设置）的初始化
    Private Shared Sub InitParaSetting()
        '从数据库SystemOption中读取
        PartIdSetting = GetUserOption("system", "system", "PartIdSet")

    End Sub

    '--------默认层次方式下载文件到客户端工作目录
    Public Shared Function InitSysFileToCadwks(ByVal folderId As String) As Microsoft.VisualBasic.Collection
        ' Lists the current user's non-system files in one folder, leaving out dependents so each
        ' main file appears once.
        Dim sql As String
        Dim reader As BaseDataReader
        Dim colDocument As New Microsoft.VisualBasic.Collection
        Dim doc As New PrivateFolderObject
        ' The join to prdfolder keeps only rows whose folder still exists; a folderId that is not
        ' an integer throws inside SqlNumber before the query runs.
        sql = "select * from cadpsnworkspace c,prdfolder p where c.caduserid='" & g_PdmSystem.CurUser & "' and c.bsysfile='n'" & _
              " and c.pdmpsnfolder=p.folder_id  and p.folder_id=" & SqlNumber(folderId)
        reader = New BaseDataReader(sql)
        While reader.Read
            Dim pdmstatus As Object = reader("pdmstatus")
            ' A null status counts as a main file; OrElse keeps the comparison from running on
            ' DBNull.
            If IsDBNull(pdmstatus) OrElse pdmstatus <> 2 Then
                ' The structure is reused on every pass, but Collection.Add boxes a copy of it, so
                ' each item keeps the values it had when added.
                doc.fileName = CStr(reader("cadFilename"))
                doc.createTime = CStr(reader("cadcreatetime"))
                ' Only the remark is null-guarded; the file name and creation time are converted
                ' as they are.
                doc.remark = CStr(IIf(IsDBNull(reader("cadremark")), "", reader("cadremark")))
                colDocument.Add(doc)
            End If
        End While
        reader.Close()
        Return colDocument
    End Function

    ''' <summary>
    ''' Pastes one file name from source folder copyId into folderId, either as a copy (nCopyOrCut
    ''' 1) or as a move (nCopyOrCut 2); any other mode value changes nothing.
    ''' </summary>
    Public Shared Function DealCadPaste(ByVal folderId As Integer, ByVal colFileItemText As String, ByVal copyId As Integer, ByVal nCopyOrCut As Integer) As Object
        Dim sqlStr As String
        Dim reader As BaseDataReader
        Dim NewId As Object
        sqlStr = "select cadfilename from cadpsnworkspace where  caduserid = '" & g_PdmSystem.CurUser & _
                 "' AND cadfilename = '" & SqlText(colFileItemText) & "' and pdmpsnfolder=" & folderId

        reader = New BaseDataReader(sqlStr)
        ' The existing-name check covers only the current user and the target folder, so the same
        ' name in another folder does not trigger the prompt.
        If reader.HasRows Then
            ' Answering No leaves both folders unchanged.
            If MsgBox(ResourceComm.GetResourceInfo("M_Document") & " [" & colFileItemText & "] " & ResourceComm.GetResourceInfo("M_HadExistIfCover"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                '先删除此文件，再复制
                sqlStr = "delete from cadpsnworkspace where caduserid = '" & g_PdmSystem.CurUser & _
                  "' AND  cadfilename = '" & SqlText(colFileItemText) & "' and pdmpsnfolder=" & folderId
                ' Only the row with that exact name is removed; rows that list it as their main
                ' file stay in the target folder.
                AccessDatabase.ExecuteNonQuery(sqlStr)
                ' Overwrite deletes the target row, then pastes as into a folder without that
                ' name: a copy takes the file and its dependents, a cut moves them.
                DealCadPaste(folderId, colFileItemText, copyId, nCopyOrCut)
            End If
        Else
            ' The copy uses one INSERT ... SELECT, so content and metadata are copied in the
            ' database, and only cadcreatetime is reset to the server's GETDATE().
            If nCopyOrCut = 1 Then     '----如果是复制的话
                ' The source rows are the named file plus every row whose pdmmainfile names it,
                ' whatever their pdmstatus; for example, pasting a.asm copies a.asm and its a.drw
                ' dependent together.
                sqlStr = "INSERT INTO cadpsnworkspace(caduserid, cadfilename, cadcontent, cadremark, cadcreatetime, " & _
                      " pdmdocoid, bSysfile, pdmdocver, pdmstatus, pdmmainfile, pdmpsnfolder)" & _
                      " SELECT caduserid, cadfilename, cadcontent, cadremark, GETDATE(), pdmdocoid, bSysfile," & _
                      " pdmdocver, pdmstatus, pdmmainfile," & folderId & " From cadpsnworkspace WHERE caduserid = '" & g_PdmSystem.CurUser & _
                      "' AND  (cadfilename = '" & SqlText(colFileItemText) & "'" & " or pdmmainfile='" & SqlText(colFileItemText) & "') and pdmpsnfolder=" & copyId
                AccessDatabase.ExecuteNonQuery(sqlStr)
            ElseIf nCopyOrCut = 2 Then '-----如果是剪切的话
                ' The move is two updates: first the main row, then its dependents.
                AccessDatabase.ExecuteNonQuery("update cadpsnworkspace set pdmpsnfolder=" & folderId & " where caduserid='" & g_PdmSystem.CurUser & "' and cadfilename='" & SqlText(colFileItemText) & "' and pdmpsnfolder=" & copyId)
                ' Unlike the copy branch, dependents move only when pdmstatus is 2.
                AccessDatabase.ExecuteNonQuery("update cadpsnworkspace set pdmpsnfolder=" & folderId & " where caduserid='" & g_PdmSystem.CurUser & "' and pdmmainfile='" & SqlText(colFileItemText) & "' and pdmstatus=2 and pdmpsnfolder=" & copyId)
            End If
        End If
        reader.Close()
    End Function

    '对CAD工作目录中的文件进行搜索
    Public Shared Function DealCadSearch(ByVal fileName As String) As Microsoft.VisualBasic.Collection
        ' Returns the ids of the current user's folders holding at least one file whose name
        ' matches the pattern, keyed as "folder_" plus the id.
        Dim Reader As BaseDataReader
        Dim aCollection As Microsoft.VisualBasic.Collection
        Dim sqlStr As String, fFileName As String
        Dim Id As Object
        ' 将文件名中的模糊字符转换为SQL中对应的模糊字符，主要是“*”和“？”的转换
        If InStr(fileName, "*") = 0 And InStr(fileName, "?") = 0 Then
            ' With no wildcard the text is matched anywhere in the name, so gear becomes %gear%.
            fFileName = "%" & fileName & "%"
        Else
            ' Otherwise * and ? become the SQL wildcards % and _, and the pattern is anchored:
            ' g*r?.prt becomes g%r_.prt. A literal % or _ typed by the user still acts as a SQL
            ' wildcard.
            fFileName = Replace(fileName, "*", "%", , , CompareMethod.Text)
            fFileName = Replace(fFileName, "?", "_", , , CompareMethod.Text)
        End If
        aCollection = New Microsoft.VisualBasic.Collection
        ' DISTINCT matters because Collection.Add throws when a key repeats, and two matching
        ' files in one folder would otherwise give the same "folder_" key twice.
        sqlStr = "select distinct pdmpsnfolder from cadpsnworkspace where cadfilename like '" & SqlText(fFileName) & "' and caduserid = '" & g_PdmSystem.CurUser & "'"
        Reader = New BaseDataReader(sqlStr)

        While Reader.Read
            aCollection.Add((Reader("pdmpsnfolder")).ToString, "folder_" & (Reader("pdmpsnfolder")).ToString)
        End While
        Reader.Close()
        Return aCollection
    End Function

    '由docoid获得数据库中的doctype的typeid
    Public Shared Function GetDocTypeId1(ByVal docoid As String) As String
        ' Maps a document oid to its type id by reading pdmdocmaster.docType and passing it to
        ' g_DocType.GetTypeId; an oid with no master row yields an empty string.
        Dim sql As String
        Dim reader As BaseDataReader
        sql = "Select * from pdmdocmaster where oid='" & SqlText(docoid) & "'"
        reader = New BaseDataReader(sql)
        If reader.HasRows = False Then
            GetDocTypeId1 = ""
        Else
            reader.Read()
            GetDocTypeId1 = Define.g_DocType.GetTypeId(reader("docType"))
        End If
        reader.Close()
    End Function

    '单独删除客户端CAD文件，同时也判断其是否为客户端物理库中的文档
    Public Shared Function DealMnuDelCadPsn(ByVal cadFilename As String, ByVal folderId As String) As Object
        ' Deletes one workspace file for the current user. A system file row removes only that row
        ' after a prompt; any other row also takes its dependents and, where no copy of the name
        ' remains, its assembly links.
        Dim sqlStr As String
        Dim Reader As BaseDataReader
        Dim Id As Object
        ' The test is bsysfile <> 'n', so any value other than n, including other letters, counts
        ' as a system file.
        sqlStr = "select cadfilename from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and cadfilename='" & SqlText(cadFilename) & "' and pdmpsnfolder=" & SqlNumber(folderId) & " and bsysfile<>'n'"
        Reader = New BaseDataReader(sqlStr)
        ' The reader is closed before the prompt and the delete, so no open reader holds the rows
        ' being removed.
        If Reader.HasRows Then   '-----是系统物理库中的文档
            Reader.Close()
            ' Declining leaves the row in place and the method ends without further changes.
            If MsgBox(ResourceComm.GetResourceInfo("M_DocumentIsSystemDocumentIfDel"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                sqlStr = "delete from cadpsnworkspace where caduserid = '" & g_PdmSystem.CurUser & _
                         "' and cadfilename='" & SqlText(cadFilename) & "' and pdmpsnfolder=" & SqlNumber(folderId)
                AccessDatabase.ExecuteNonQuery(sqlStr)
            End If
        Else
            Reader.Close()
            '------删除文件的主文件
            sqlStr = "delete from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and cadFilename='" & SqlText(cadFilename) & "' and pdmpsnfolder=" & SqlNumber(folderId)
            ' The main row goes first, then any row naming it as main file with pdmstatus 2, both
            ' limited to this folder.
            AccessDatabase.ExecuteNonQuery(sqlStr)
            '----删除依附此主件的从件
            sqlStr = "delete from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and pdmmainfile='" & SqlText(cadFilename) & "' and pdmstatus=2 and pdmpsnfolder=" & SqlNumber(folderId)
            AccessDatabase.ExecuteNonQuery(sqlStr)

            '------删除对此文件的装配关系
            sqlStr = "select * from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and cadfilename='" & SqlText(cadFilename) & "'"
            ' Assembly links are stored by file name, not by folder, so they are kept while the
            ' same name still exists in any of the user's folders.
            Reader = New BaseDataReader(sqlStr)
            If Reader.HasRows = False Then
                ' Both directions are removed: links where the file is the parent, then links
                ' where it is the child.
                sqlStr = "delete from FenmeNoPsnDocAssembly where pdmuserid='" & g_PdmSystem.CurUser & "' and pdmsuperdoc='" & SqlText(cadFilename) & "'"
                AccessDatabase.ExecuteNonQuery(sqlStr)
                sqlStr = "delete from FenmeNoPsnDocAssembly where pdmuserid='" & g_PdmSystem.CurUser & "' and pdmsubdoc='" & SqlText(cadFilename) & "'"
                AccessDatabase.ExecuteNonQuery(sqlStr)
            End If
            Reader.Close()
        End If
    End Function

    ''' <summary>
    ''' Copies a workspace file to lpdir and returns the local path of the file first asked for, or
    ''' an empty string when the row is missing or the user declines an overwrite.
    ''' </summary>
    Public Shared Function DealDownloadFromWk(ByVal cadFilename As String, ByVal folderId As String, ByVal lpdir As String) As String
        Dim reader As BaseDataReader
        Dim sql As String
        Dim sLName As String
        Dim downloadfile As String
        Dim localFilePath As String
        Try
            ' The extra alias exposes the binary column as content alongside all other columns,
            ' and the open reader is handed to BinFile_DownLoad.
            sql = "select *, cadcontent as content from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and cadfilename='" & SqlText(cadFilename) & "' and pdmpsnfolder=" & SqlNumber(folderId)
            reader = New BaseDataReader(sql)
            ' A missing row is reported to the user and ends with an empty result before anything
            ' touches the disk.
            If Not reader.Read Then
                DealDownloadFromWk = ""
                reader.Close()
                MsgBox(ResourceComm.GetResourceInfo("M_NotFindSourceFile"), MsgBoxStyle.Information)
                Exit Function
            End If
            '若是客户端的工作目录则先检查客户端文件是否存在，若存在则提示
            If lpdir = g_PdmSystem.WorkFolder Then
                ' The path is joined with a backslash without checking for one already at the end
                ' of lpdir.
                localFilePath = lpdir & "\" & cadFilename
                ' Accepting deletes the existing local file first, so the download then writes
                ' into an empty place.
                If My.Computer.FileSystem.FileExists(localFilePath) Then
                    If MsgBox(ResourceComm.GetResourceInfo("M_WorkDirectoryHadFile") & " [" & localFilePath & "]，" & ResourceComm.GetResourceInfo("M_IfCover"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        My.Computer.FileSystem.DeleteFile(localFilePath)
                    Else
                        DealDownloadFromWk = ""
                        reader.Close()
                        Exit Function
                    End If
                End If
            End If
            '集成逻辑重新修改20080617
            'SoftUseStyle是二维，则只下载主工作目录下的单个文件，并装入对象。否则，要将主文件下的所有主从文件下载到引用目录用于装配。
            If SoftUseStyle.IsTwoDimension Then      '----如果是2维的话
                '2.只下载单个文件
                sLName = lpdir & IIf(Right(lpdir, 1) = "\", "", "\")
                ' For two-dimensional software only this single file is fetched; its dependents
                ' and assembly children are not.
                If BinFile_DownLoad(reader, cadFilename, lpdir) Then
                    ' If BinFile_DownLoad reports failure, downloadfile is never assigned and the
                    ' function returns Nothing.
                    downloadfile = sLName & cadFilename
                End If
                reader.Close()
                DealDownloadFromWk = downloadfile
                Exit Function
            End If
            '3.下载所有装载到引用目录
            reader.Close()
            ' For three-dimensional software the main file, its dependent and its whole assembly
            ' tree are fetched from the same folder.
            DealDownloadFromWk = DownAllFileFromPsnWk(cadFilename, folderId, lpdir)
        Catch ex As Exception
            ' Errors are shown and swallowed, so the caller gets Nothing back rather than an
            ' exception.
            MsgBox(ResourceComm.GetResourceInfo("M_LoadPersonFolderTFailedReason") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    '-------下载个人工作目录中主文件和所有从文件
    Private Shared Function DownAllFileFromPsnWk(ByVal fileName As String, ByVal folderId As Integer, Optional ByVal lpDir As String = "") As String
        ' Downloads fileName, then its first dependent, then recurses into each assembly child,
        ' and returns the local path of fileName alone.
        Dim Reader As BaseDataReader
        Dim sqlstr As String
        Dim resfile, subdocName As String
        Dim mainFilename As String
        Dim cadFileName As String

        ' Example: a.asm with dependent a.drw and children b.prt and c.prt gives a.asm, a.drw,
        ' then b.prt with its own dependent and children, then c.prt the same way.
        resfile = FileDownLoadFromPsnWk(fileName, folderId, lpDir)
        '对主文件，还要判断是否有对应的从文件
        sqlstr = "select cadfilename from cadPsnWorkspace where pdmmainfile='" & SqlText(fileName) & "' and caduserid='" & LCase(g_PdmSystem.CurUser) & "' and pdmstatus=2 and pdmpsnfolder=" & folderId
        ' Only the first matching dependent row is read, so a main file with several pdmstatus 2
        ' dependents gets just one of them.
        Reader = New BaseDataReader(sqlstr)
        ' The reader is closed before the download so a second reader is not open on the same
        ' query.
        If Reader.Read Then
            cadFileName = Trim((Reader("cadFilename")).ToString)
            Reader.Close()
            FileDownLoadFromPsnWk(cadFileName, folderId, lpDir)
        Else
            Reader.Close()
        End If
        ' Children are looked up by the parent's name only, but fetched from the same folderId, so
        ' a child that is not in that folder yields an empty result and the tree simply skips it.
        sqlstr = "select pdmsubdoc from FenmeNoPsnDocAssembly where pdmsuperdoc='" & SqlText(fileName) & "' and pdmuserid='" & LCase(g_PdmSystem.CurUser) & "'"
        Reader = New BaseDataReader(sqlstr)
        ' A file with no children returns here with its own path.
        If Reader.HasRows = False Then
            Reader.Close()
            Return resfile
        End If
        While Reader.Read
            subdocName = Trim((Reader("pdmsubdoc")).ToString)
            ' The reader over this file's children stays open while each child is downloaded
            ' recursively.
            DownAllFileFromPsnWk(subdocName, folderId, lpDir)
        End While
        Reader.Close()
        Return resfile

    End Function

    '从个人工作目录取出工作文件
    Private Shared Function FileDownLoadFromPsnWk(ByVal cadFilename As String, ByVal folderId As String, ByVal lpdir As String) As String
        ' Single-file download used by the recursive path: no overwrite prompt, and any failure,
        ' including a missing row, returns an empty string.
        Dim reader As BaseDataReader
        Dim sql As String
        Dim sLName As String
        Dim downloadfile As String
        Try
            ' Same query as DealDownloadFromWk; the content alias is what the downloaded bytes are
            ' taken from.
            sql = "select *, cadcontent as content from cadpsnworkspace where caduserid='" & g_PdmSystem.CurUser & "' and cadfilename='" & SqlText(cadFilename) & "' and pdmpsnfolder=" & SqlNumber(folderId)
            reader = New BaseDataReader(sql)
            If Not reader.Read Then
                FileDownLoadFromPsnWk = ""
                reader.Close()
                Exit Function
            End If
            ' Adds a trailing backslash only when missing: C:\wk becomes C:\wk\, while C:\wk\ is
            ' unchanged.
            sLName = lpdir & IIf(Right(lpdir, 1) = "\", "", "\")
            If BinFile_DownLoad(reader, cadFilename, lpdir) Then
                downloadfile = sLName & cadFilename
            End If
            reader.Close()
            ' Failure inside BinFile_DownLoad leaves the result Nothing rather than an empty
            ' string.
            FileDownLoadFromPsnWk = downloadfile
        Catch ex As Exception
            ' The message is shown per file, so one bad child in a tree produces its own message
            ' while the others continue.
            MsgBox(ResourceComm.GetResourceInfo("M_LoadTFailedReason") & ex.Message, MsgBoxStyle.Information)
            FileDownLoadFromPsnWk = ""
        End Try
    End Function

    '获得个人工作目录的根节点号
    Public Shared Function GetRootId() As Integer
        ' Returns the id of the current user's root workspace folder, named by the C_PWorkplace
        ' resource with super_id 0 and pdmstatus 2, and creates that folder on first use.
        Dim sqlStr As String
        Dim Reader As BaseDataReader
        Dim tempid As String
        Dim String1 As String

        ' The folder name comes from resources, so the lookup depends on the current resource
        ' language matching the one used when the folder was created.
        sqlStr = "select folder_id from prdfolder where folder_name='" & ResourceComm.GetResourceInfo("C_PWorkplace") & "' and super_id=0 and pdmstatus=2 and creator='" & g_PdmSystem.CurUser & "'"
        Reader = New BaseDataReader(sqlStr)
        ' When the root exists, its folder_id text is converted to the Integer result.
        If Reader.HasRows Then
            Reader.Read()
            GetRootId = Trim(CStr(Reader("folder_id")))
            Reader.Close()
        Else
            Reader.Close()
            ' Date.Now is placed in the SQL as text, so the stored time follows the current
            ' culture's date format.
            sqlStr = "insert into prdfolder(folder_name,super_id,creator,create_time,pdmstatus) values('" & ResourceComm.GetResourceInfo("C_PWorkplace") & "',0,'" & g_PdmSystem.CurUser & "','" & Date.Now & "',2)"
            ' For the "sql" database type the id is assigned by the database, so the row is
            ' inserted and then found again by the same name, parent, status and creator.
            If AccessDatabase.DatabaseType = "sql" Then
                AccessDatabase.ExecuteNonQuery(sqlStr)
                sqlStr = "select folder_id from prdfolder where folder_name='" & ResourceComm.GetResourceInfo("C_PWorkplace") & "' and super_id=0 and pdmstatus=2 and creator='" & g_PdmSystem.CurUser & "'"
                Reader = New BaseDataReader(sqlStr)
                If Reader.Read Then
                    GetRootId = Trim(CStr(Reader("folder_id")))
                End If
            Else
                ' For other database types the id is worked out here as the largest existing id
                ' plus one; for example, a maximum of 41 gives a new root with id 42.
                sqlStr = "select max(folder_id) from prdfolder"
                Reader = New BaseDataReader(sqlStr)
                If Reader.Read Then
                    ' The insert runs only when the max query returns a row; tempid is returned
                    ' either way.
                    tempid = CStr(Reader(0) + 1)
                    sqlStr = "insert into prdfolder (folder_id, folder_name,super_id,creator,create_time,pdmstatus) values (" & tempid & ",'" & ResourceComm.GetResourceInfo("C_PWorkplace") & "',0,'" & g_PdmSystem.CurUser & "','" & Date.Now & "',2)"
                    AccessDatabase.ExecuteNonQuery(sqlStr)
                End If
                GetRootId = tempid
            End If
            Reader.Close()
        End If
    End Function

    '-------删除个人工作目录节点
    Public Shared Function DealMnuPsnDel(ByVal folderId As String, ByVal folderName As String) As Boolean
        ' Deletes a workspace folder after a prompt, and returns True only when it was deleted.
        Dim sqlStr As Object
        ' The file check ignores the user and counts any workspace row in this folder.
        sqlStr = "select pdmpsnfolder from cadpsnworkspace where pdmpsnfolder=" & SqlNumber(folderId)
        Dim Reader As BaseDataReader
        Reader = New BaseDataReader(sqlStr)
        ' An empty folder gets a plain confirmation; a folder holding files gets a different
        ' warning before both the folder and its file rows go.
        If Reader.HasRows = False Then
            Reader.Close()
            If MsgBox(ResourceComm.GetResourceInfo("M_IfDelFolder") & " [" & folderName & "] " & ResourceComm.GetResourceInfo("M_ma") & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                sqlStr = "delete from prdfolder where folder_id=" & SqlNumber(folderId)
                AccessDatabase.ExecuteNonQuery(sqlStr)
                Return True
            Else
                Return False
            End If
        Else
            Reader.Close()
            If MsgBox(ResourceComm.GetResourceInfo("M_InFolderHaveFileIfDel"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                ' The folder row is removed before its files; child folders whose super_id is this
                ' folder are not touched.
                sqlStr = "delete from prdfolder where folder_id=" & SqlNumber(folderId)
                AccessDatabase.ExecuteNonQuery(sqlStr)
                sqlStr = "delete from cadpsnworkspace where pdmpsnfolder=" & SqlNumber(folderId)
                AccessDatabase.ExecuteNonQuery(sqlStr)
                Return True
            Else
                Return False
            End If
        End If
    End Function

    '-------重命名个人工作目录节点
    Public Shared Function DealMnuPsnEdit(ByVal folderName As String, ByVal SuperID As Integer, ByVal folderId As Integer) As Boolean
        ' Renames a folder only if no folder with the new name already sits under the same parent
        ' for this user.
        Dim sqlStr As Object
        Dim Reader As BaseDataReader
        ' The check does not exclude the folder being renamed, so renaming a folder to its current
        ' name finds itself and is rejected.
        sqlStr = "select folder_id from prdfolder where folder_name='" & SqlText(folderName) & "' and super_id=" & CStr(SuperID) & " and pdmstatus=2 and creator='" & g_PdmSystem.CurUser & "'"
        Reader = New BaseDataReader(sqlStr)
        If Reader.HasRows = False Then
            Reader.Close()
            ' The update is keyed on folder_id alone; creator and status are not checked again
            ' here.
            sqlStr = "update prdfolder set folder_name='" & SqlText(folderName) & "' where folder_id=" & folderId
            AccessDatabase.ExecuteNonQuery(sqlStr)
            Return True
        Else
            Reader.Close()
            MsgBox(ResourceComm.GetResourceInfo("M_NameHadExistPReenterNewFolderName"), MsgBoxStyle.Information)
            Return False
        End If
    End Function

    '-------创建新个人工作目录节点
    Public Shared Sub DealMnuPsnNewFolder(ByVal folderName As String, ByVal SuperID As Integer, ByRef folderId As Integer)
        ' Creates a folder under SuperID and returns its new id through folderId; a duplicate name
        ' or an error sets folderId to -1.
        Dim sqlStr As Object
        Dim Reader As BaseDataReader
        ' An empty name returns at once and leaves folderId as the caller passed it.
        If folderName = "" Then Exit Sub
        sqlStr = "select folder_id from prdfolder where folder_name='" & SqlText(folderName) & "' and super_id=" & CStr(SuperID) & " and pdmstatus=2 and creator='" & g_PdmSystem.CurUser & "'"
        ' This first reader opens outside the Try, so a failing query here reaches the caller
        ' rather than the message box below.
        Reader = New BaseDataReader(sqlStr)
        Try
            If Not Reader.HasRows Then
                Reader.Close()
                ' Unlike GetRootId, the insert never supplies folder_id, so the database is
                ' expected to assign it.
                sqlStr = "insert into prdfolder(folder_name,super_id,creator,create_time,pdmstatus) values('" & SqlText(folderName) & "'," & CStr(SuperID) & ",'" & g_PdmSystem.CurUser & "','" & Date.Now & "',2)"
                AccessDatabase.ExecuteNonQuery(sqlStr)
                ' The new id is read back by name, parent, status and creator, the same key that
                ' made the name unique above.
                sqlStr = "select folder_id from prdfolder where folder_name='" & SqlText(folderName) & "' and super_id=" & CStr(SuperID) & " and pdmstatus=2 and creator='" & g_PdmSystem.CurUser & "'"
                Reader = New BaseDataReader(sqlStr)
                If Reader.HasRows Then
                    Reader.Read()
                    ' If the row cannot be found again, folderId keeps its incoming value.
                    folderId = CInt((Reader("folder_id")).ToString)
                End If
                Reader.Close()
            Else
                Reader.Close()
                folderId = -1
                MsgBox(ResourceComm.GetResourceInfo("M_NameHadExistPReenterNewFolderName"), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_NewPersonFolderErrorReason") & ex.Message, MsgBoxStyle.Information)
            folderId = -1
        End Try
    End Sub

    '------把预入库文件转入客户端个人工作目录中形成工作文件
    Public Shared Function FileUploadFileToWk(ByVal fileName As String, ByVal tarFilename As String, ByVal status As Integer, ByVal strRemark As String, ByVal rootId As Integer, Optional ByVal mainFile As String = "", Optional ByRef bCancel As Boolean = False) As Boolean
        ' Moves a local file into a workspace folder as a new row and returns True only when the
        ' row was stored and the user did not cancel an overwrite.
        Dim res As Boolean
        Try
            res = False
            '进行压缩
            If compressFile(fileName) = False Then
                MsgBox(ResourceComm.GetResourceInfo("M_CompressionFailure"), MsgBoxStyle.Information)
            End If
            ' BinFile_Upload returns True with bCancel set when the user declines to overwrite, so
            ' both flags are checked to turn that case into False.
            If BinFile_Upload(fileName, tarFilename, status, strRemark, rootId, mainFile, bCancel) Then       '------装载到个人工作目录中
                If bCancel Then    '-----取消操作
                    FileUploadFileToWk = False
                    Exit Function
                End If
                FileUploadFileToWk = True
            Else
                FileUploadFileToWk = False
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_UploadToPersonFolderErrorReason") & ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' Stores one workspace file in a single transaction: an optional overwrite of the same name,
    ''' then an insert of the new row with its content.
    ''' </summary>
    Private Shared Function BinFile_Upload(ByVal LocalFile As String, ByVal tarFilename As String, ByVal status As Integer, ByVal strRemark As String, ByVal rootId As Integer, Optional ByVal mainFile As String = "", Optional ByRef bcancel As Boolean = False)
        Dim reader As BaseDataReader
        Dim cadFileName As String
        Dim ListFiles As ArrayList
        Dim infoString As String
        Dim sBinFile As String
        Dim nFileSize As Integer
        Dim i As Integer
        Dim strSQL As String
        Dim cmd As System.Data.Common.DbCommand
        Dim sqlConnection As System.Data.Common.DbConnection
        Dim sqlTransaction As System.Data.Common.DbTransaction
        Dim dataset As BaseDataSet
        Dim para As SqlParameter
        Try
            ' The result is an untyped Object, and every path sets it to True or False.
            BinFile_Upload = False
            sqlConnection = AccessDatabase.CreateConnection
            sqlConnection.Open()
            ' The existing-name delete and the insert share this transaction, so a failed insert
            ' also undoes the delete.
            sqlTransaction = sqlConnection.BeginTransaction
            dataset = New BaseDataSet("cadpsnworkspace")
            ' The existing-name check ignores case through lower() on both sides.
            ' The select joins the transaction, so the overwrite's delete below is rolled back with it.
            dataset.DbSelect("Where lower(cadfilename)='" & SqlText(LCase(tarFilename)) & "' and pdmpsnfolder = '" & Trim(CStr(rootId)) & "' and caduserid = '" & g_PdmSystem.CurUser & "'", sqlTransaction, BaseDataSet.SelectType.Normal)
            ' Any existing row with the same name in the target folder for this user triggers the
            ' overwrite prompt.
            If dataset.RecordCount > 0 Then
                If MsgBox(ResourceComm.GetResourceInfo("M_PersonWorkspaceFolderHadSameNameFile") & "【" & tarFilename & "】，" & ResourceComm.GetResourceInfo("M_IfCover"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    ' Deleting through the dataset inside the transaction means the old row is
                    ' removed only when the insert later commits.
                    dataset.DeleteCurrentDataRow()
                    dataset.Update()
                Else
                    ' Declining rolls back and reports success with bcancel set, so callers can
                    ' tell a user cancel from a failure.
                    sqlTransaction.Rollback()
                    sqlConnection.Close()
                    bcancel = True
                    BinFile_Upload = True
                    Exit Function
                End If
            End If

            ' The stored content is read from ~bigFile0.tmp in the temp folder. LocalFile
            ' itself is not opened here, so that temp file must already hold the content to
            ' store.
            sBinFile = g_PdmSystem.TempFolder & "\~bigFile0.tmp"
            ' The row is inserted with its content in one statement.
            strSQL = "insert into cadpsnworkspace(caduserid,cadfilename,cadcontent,cadcreatetime,bSysfile,pdmpsnfolder,cadremark,pdmstatus,pdmmainfile) values " & _
                     " (@caduserid,@cadfilename,@cadcontent,@cadcreatetime,@bSysfile,@pdmpsnfolder,@cadremark,@pdmstatus,@pdmmainfile)"
            ' The command is built on the same connection; the transaction is attached just before
            ' it runs.
            cmd = sqlConnection.CreateCommand
            cmd.CommandText = strSQL
            AccessDatabase.AddInParameter(cmd, "@cadfilename", DbType.String, CObj(Trim(tarFilename)))
            AccessDatabase.AddInParameter(cmd, "@caduserid", DbType.String, CObj(g_PdmSystem.CurUser))
            AccessDatabase.AddInParameter(cmd, "@cadcreatetime", DbType.DateTime, Date.Now)
            AccessDatabase.AddInParameter(cmd, "@bSysfile", DbType.String, CObj("n"))
            AccessDatabase.AddInParameter(cmd, "@cadremark", DbType.String, CObj(strRemark))
            AccessDatabase.AddInParameter(cmd, "@pdmstatus", DbType.Int32, status)
            ' The folder id is passed as DbType.Single rather than an integer type.
            AccessDatabase.AddInParameter(cmd, "@pdmpsnfolder", DbType.Single, rootId)
            AccessDatabase.AddInParameter(cmd, "@pdmmainfile", DbType.String, CObj(mainFile))
            ' ReadAllBytes loads the whole temp file into memory; a missing temp file throws here
            ' and the outer handler returns False.
            AccessDatabase.AddInParameter(cmd, "@cadcontent", DbType.Binary, File.ReadAllBytes(sBinFile))

            Try
                ' Binding the command to the transaction is required, because a command on a
                ' connection with an open transaction must join it.
                cmd.Connection = sqlConnection
                cmd.Transaction = sqlTransaction
                cmd.ExecuteNonQuery()
                ' Commit comes before Close; only this path reports True from the insert.
                sqlTransaction.Commit()
                sqlConnection.Close()
                BinFile_Upload = True
                Exit Function
            Catch ex As Exception
                ' A failed insert rolls back both the insert and any overwrite delete, leaving the
                ' old row in place.
                sqlTransaction.Rollback()
                BinFile_Upload = False
            End Try

        Catch ex As Exception
            BinFile_Upload = False
        End Try
    End Function

    ''' <summary>
    ''' Writes a file into an existing cadcontent value through its 16-byte text pointer, in
    ''' ChunkSize blocks, inside the caller's transaction.
    ''' </summary>
    Private Shared Sub StoreFile(ByVal fileName As String, ByVal pointer() As Byte, ByVal transaction As SqlTransaction)
        Dim stream As System.IO.FileStream
        Dim reader As System.IO.BinaryReader
        Dim buffer() As Byte
        Dim offset As Integer
        ' The first block replaces the one-byte placeholder (delete length 1). Later blocks use
        ' a delete length of 0, so UPDATETEXT inserts each block at @Offset without removing
        ' existing bytes.
        Dim cm As New SqlCommand("UPDATETEXT cadpsnworkspace.cadcontent @Pointer @Offset @Delete @Bytes")
        ' Each block is at most ChunkSize bytes, and the offset advances by that same amount.
        Dim size As Integer = ChunkSize
        Dim offsetParameter, bytesParameter, deleteParameter As SqlParameter
        Dim para As SqlParameter
        ' The text pointer is passed as a 16-byte binary value, the size UPDATETEXT expects.
        para = cm.Parameters.Add("@Pointer", SqlDbType.Binary, 16)
        para.Value = pointer
        bytesParameter = cm.Parameters.Add("@Bytes", SqlDbType.Image, size)
        offsetParameter = cm.Parameters.Add("@Offset", SqlDbType.Int, 8)
        offsetParameter.Value = 0
        deleteParameter = cm.Parameters.Add("@Delete", SqlDbType.Int, 4)
        ' A delete length of 1 on the first block removes the one-byte placeholder the row held
        ' before writing.
        deleteParameter.Value = 1
        Try
            ' The file is opened read-only and read sequentially through BinaryReader.
            stream = New FileStream(fileName, FileMode.Open, FileAccess.Read)
            reader = New BinaryReader(stream)  ' Open the disk file.
            ' ReadBytes returns fewer bytes only at the end of the stream and an empty array after
            ' it, which is what ends the loop.
            buffer = reader.ReadBytes(size)
            offset = 0
            ' Example: a 40,000-byte file is written as 16,384 bytes at offset 0, 16,384 at
            ' 16,384, then 7,232 at 32,768.
            Do While (buffer.Length > 0)
                bytesParameter.Value = buffer
                cm.Connection = transaction.Connection
                cm.Transaction = transaction
                cm.ExecuteNonQuery()
                ' After the first block nothing more is removed, so each later block is inserted
                ' at the new offset.
                deleteParameter.Value = 0
                ' Advancing by the fixed size is correct because every block except the last is
                ' full.
                offset = offset + size
                offsetParameter.Value = offset
                buffer = reader.ReadBytes(size)
            Loop
            reader.Close()
            stream.Close()
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_FileStorageErrorReason") & ex.Message, MsgBoxStyle.Information)
            ' The error is shown and then rethrown, so the caller can roll back the transaction.
            Throw

        End Try
    End Sub

    '-----向个人工作目录中添加new文件或save as文件对应的主从关系
    '--增加“相同的主从关系不插入TiPDMPsnDocAssembly表中”的逻辑判断
    Public Shared Function InsertPsnDocAssembly(ByVal superDocname As String, ByVal subDocname As String) As Boolean
        ' Records a parent/child link between two file names for the current user and returns True
        ' only when a new row was inserted.
        Dim reader As BaseDataReader
        Dim sqlstr As String
        Try
            ' An existing identical link returns False without inserting, so repeated calls do not
            ' create duplicate rows.
            sqlstr = "select * from FenmeNoPsnDocAssembly where pdmsuperdoc='" & SqlText(superDocname) & "' and pdmsubdoc='" & SqlText(subDocname) & "' and pdmuserid='" & g_PdmSystem.CurUser & "'"
            reader = New BaseDataReader(sqlstr)
            If reader.HasRows Then
                reader.Close()
                Return False
            End If
            reader.Close()
            ' The link stores names, not oids or folders, so it applies to that file name in every
            ' folder of the user.
            sqlstr = "insert into FenmeNoPsnDocAssembly (pdmsuperdoc,pdmsubdoc,pdmuserid) values('" & SqlText(superDocname) & "','" & SqlText(subDocname) & "','" & g_PdmSystem.CurUser & "')"
            AccessDatabase.ExecuteNonQuery(sqlstr)
            Return True
        Catch ex As Exception
            ' Errors are swallowed and reported only as False, the same result as a duplicate.
            Return False
        End Try
    End Function

    '------清除客户工作目录中图档的装配关系
    '---去掉了order by pdmsubdoc asc，否则的话，下载的装配文件节点因为没有orderid而不同，对于update顺序比较后就会有问题
    Public Shared Sub CleanPsnDocAssembly(ByVal superFilename As String)
        ' Removes every link in which the file is the parent for the current user; links where it
        ' is a child are kept, and errors are ignored.
        Dim sqlstr As String
        Dim reader As BaseDataReader
        Try
            '-------清除文件对应的主从关系
            sqlstr = "select * from  FenmeNoPsnDocAssembly where pdmsuperdoc = '" & SqlText(superFilename) & "' and pdmuserid = '" & g_PdmSystem.CurUser & "'"
            ' The select only decides whether the delete is issued; the delete itself uses the
            ' same condition.
            reader = New BaseDataReader(sqlstr)
            If reader.HasRows Then
                reader.Close()
                sqlstr = "delete from  FenmeNoPsnDocAssembly where  pdmsuperdoc='" & SqlText(superFilename) & "' and pdmuserid = '" & g_PdmSystem.CurUser & "'"
                AccessDatabase.ExecuteNonQuery(sqlstr)
            Else
                reader.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    '获得pro/e与系统的关系，返回drw的文件名
    Public Shared Function GetProeDrw(ByVal mainFile As String) As String
        ' Finds the newest versioned drawing file beside a versioned model file and returns its
        ' full path, or an empty string when none exists.
        Dim docoid, docVer As String
        Dim proedrw, drwFile As String
        Dim rightversion, lastVersion As Integer
        ' An empty name or a name without a dot leaves the function with no assigned result, so it
        ' returns Nothing.
        If (mainFile) = "" Or InStrRev(mainFile, ".") <= 0 Then
            Exit Function
        End If
        ' Keeps everything up to and including the last dot, dropping the version number after it.
        docoid = Left(mainFile, InStrRev(mainFile, ".")) '含小数点（文档中的所有文档）
        ' Removes four characters, which assumes a three-letter extension plus a dot:
        ' C:\m\part.prt.3 becomes C:\m\part.prt., then C:\m\part.drw.
        proedrw = Left(docoid, Len(docoid) - 4) & "drw."
        ' Dir with a wildcard returns the first matching name without its directory; each call to
        ' Dir() with no argument continues the same search.
        drwFile = Dir(proedrw & "*")
        If drwFile <> "" Then
            ' The text after the last dot is converted to an Integer, so a drawing whose suffix is
            ' not numeric throws.
            rightversion = Right(drwFile, Len(drwFile) - InStrRev(drwFile, "."))
            lastVersion = rightversion
            ' Versions are compared as numbers, not text, so version 10 beats version 9.
            drwFile = Dir()
            Do While drwFile <> ""
                rightversion = Right(drwFile, Len(drwFile) - InStrRev(drwFile, "."))
                If rightversion > lastVersion Then
                    lastVersion = rightversion
                End If
                drwFile = Dir()
            Loop
            ' Example: part.drw.1 and part.drw.4 on disk give C:\m\part.drw.4.
            Return proedrw & lastVersion
        Else
            Return ""
        End If
    End Function

    '---判断是否是标准件
    Public Shared Function IsStandard(ByVal PartID As String, ByRef docID As String) As Boolean
        ' Reports whether a part id is registered as a standard part for the current software, and
        ' returns its document id through docID.
        Dim sqlstr As String
        Dim Reader As BaseDataReader
        IsStandard = False
        ' The match needs both the part id and SoftUseStyle.Soft, so the same part under another
        ' software name is not standard here.
        sqlstr = "select * from pdmstandard where partid='" & SqlText(PartID) & "' and softwarename='" & SqlText(SoftUseStyle.Soft) & "'"
        Reader = New BaseDataReader(sqlstr)
        If Reader.Read Then
            IsStandard = True
            ' docID is set only when a row is found; otherwise the caller's value is left as it
            ' was.
            docID = Trim(CStr(IIf(IsDBNull(Reader("docid")), "", Reader("docid"))))
        End If
        Reader.Close()
    End Function

    '获得客户端所装载的三维软件的安装路径
    Public Shared Function GetSWPath() As String
        ' Builds the folder of the client's integration files from the application path saved in
        ' the registry.
        Dim docPath As String
        Dim index As Integer
        ' Registry.GetValue gives the supplied default when the value name is missing, and Nothing
        ' when the key itself does not exist.
        docPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\software\pdms\PDM2008", "APPLICATIONPATH", "c:\zenrovia\client\")
        ' The path is cut at the first \client; a path without it, including Nothing, gives an
        ' empty result.
        index = InStr(docPath, "\client")
        If index <> 0 Then
            docPath = Mid(docPath, 1, index - 1)
            ' One software name gets a nested startup folder; every other name uses a folder named
            ' after the software itself, for example D:\app\client\ becomes D:\app\integrate\ plus
            ' the name.
            If SoftUseStyle.Soft = "UNIGRAPHICS" Then
                GetSWPath = docPath & "\integrate\unigraphics\ugmenu\startup"
            Else
                GetSWPath = docPath & "\integrate\" & SoftUseStyle.Soft
            End If

        Else
            GetSWPath = ""
        End If
    End Function

    '向cadpsnworkspace中插入记录用于复制功能
    Public Shared Sub CopyDoc(ByVal fileName As String, ByVal remark As String, ByVal docoid As String, ByVal docVer As String, ByVal mainFile As String, ByVal status As Integer, ByVal RootId As Integer)
        ' Adds a workspace row for the current user by copying stored content from binaryfiles for
        ' one document oid and revision into folder RootId.
        Dim sqlstr As String
        Dim Reader As BaseDataReader
        Dim FolderId As Integer
        FolderId = RootId
        ' The same file name in the same folder triggers an overwrite prompt; declining ends the
        ' method with nothing copied.
        sqlstr = "SELECT * from cadpsnworkspace where cadfilename = '" & SqlText(fileName) & "' and caduserid = '" & g_PdmSystem.CurUser & "' and pdmpsnfolder=" & FolderId
        Reader = New BaseDataReader(sqlstr)
        If Reader.Read Then
            ' Accepting deletes the old row before the insert, so if binaryfiles holds no matching
            ' content the file ends up removed with nothing in its place.
            If MsgBox(ResourceComm.GetResourceInfo("M_PersonFolderHadExistT") & " [" & fileName & "] " & ResourceComm.GetResourceInfo("M_IfCover"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                sqlstr = "delete from cadpsnworkspace where cadfilename = '" & SqlText(fileName) & "' and caduserid = '" & g_PdmSystem.CurUser & "' and pdmpsnfolder=" & FolderId
                AccessDatabase.ExecuteNonQuery(sqlstr)
            Else
                Reader.Close()
                Exit Sub
            End If
        End If
        ' INSERT ... SELECT copies the content inside the database; a docoid and revision with no
        ' binaryfiles row inserts nothing and raises no error.
        sqlstr = "INSERT INTO cadpsnworkspace(caduserid, cadfilename, cadcontent, cadremark, cadcreatetime, " & _
                 " pdmdocoid, bSysfile, pdmdocver, pdmstatus, pdmmainfile, pdmpsnfolder) " & _
                 " SELECT '" & g_PdmSystem.CurUser & "','" & SqlText(fileName) & "', content,'" & SqlText(remark) & "', GETDATE(),'" & SqlText(docoid) & _
                 "','n','" & SqlText(docVer) & "'," & CStr(status) & ",'" & SqlText(mainFile) & "'," & FolderId & " From binaryfiles WHERE filename = '" & SqlText(docoid) & _
                 "' AND  docrevision='" & SqlText(docVer) & "'"
        ' The row always gets bSysfile 'n', so it is treated as a user file by delete and listing.
        AccessDatabase.ExecuteNonQuery(sqlstr)
        Reader.Close()

    End Sub

    '复制solidworks的其装配文件
    Public Shared Sub SWCopyDoc(ByVal fileName As String, ByVal docoid As String, ByVal docVer As String, ByVal remark As String, ByVal RootId As Integer)
        ' Walks a stored assembly downward from one document version, copying each child, and each
        ' child's own drawing, into folder RootId and recording the links by file name.
        Dim Reader As BaseDataReader
        Dim strsql, drwfile, subDocOId, SubDocVer, subdocName As String
        ' The join to binaryfiles supplies each child's original file name, and a child with no
        ' stored content for its version is skipped.
        strsql = "select s.*,b.orgname from SWDocAssembly s, binaryfiles b where s.superDocOID='" & SqlText(docoid) & "' and s.superDocVer='" & SqlText(docVer) & "' and s.subDocOid=b.filename and s.SubDocVer=b.docrevision"
        Reader = New BaseDataReader(strsql)
        If Reader.HasRows = False Then
            Reader.Close()
            Exit Sub
        End If
        While Reader.Read
            ' Each child is copied as a main file with status 1 and a single-space main-file
            ' value.
            subDocOId = Trim(CStr(Reader("subDocOid")))
            SubDocVer = Trim(CStr(Reader("subdocver")))
            subdocName = Trim(CStr(Reader("orgName")))
            ' Example: an assembly with children b and c copies b, then b's drawing and b's
            ' subtree, before moving on to c.
            CopyDoc(subdocName, remark, subDocOId, SubDocVer, " ", 1, RootId)
            '增加有自己绘制的工程图的处理
            drwfile = GetDrwFile(subDocOId & "_drw", SubDocVer, "")
            ' A child's drawing is stored under the child oid plus _drw and is copied as a status
            ' 2 dependent of the child's name.
            If drwfile <> "" Then
                CopyDoc(drwfile, remark, subDocOId & "_drw", SubDocVer, subdocName, 2, RootId)
            End If

            ' The link is recorded under the parent file name passed in, so links match the names
            ' of the copied workspace files.
            InsertPsnDocAssembly(fileName, subdocName)
            ' The recursion goes depth-first through the whole tree while the current reader stays
            ' open.
            SWCopyDoc(subdocName, subDocOId, SubDocVer, remark, RootId)
        End While
        Reader.Close()
    End Sub

    ''' <summary>
    ''' Adds an assembly link between two document oids if that pair is not stored yet, and returns
    ''' True whether it was added or already there.
    ''' </summary>
    Public Shared Function DealWithDocToSWDoc(ByVal strSubID As String, ByVal strSuperID As String, ByVal isReverse As Integer) As Boolean
        Dim reader As BaseDataReader
        Dim sql, docType As String
        ' Every link written here gets the doc type inventor.
        docType = "inventor"
        DealWithDocToSWDoc = False
        sql = "select * from SWDocAssembly where superDocOID='" & SqlText(strSuperID) & "' and  subDocOid= '" & SqlText(strSubID) & "' "
        reader = New BaseDataReader(sql)
        ' The existing-pair check ignores versions, so a pair stored under any version counts as
        ' present.
        If reader.HasRows = False Then
            ' Both versions are always written as 1, and isReverse is stored as its text.
            sql = "INSERT INTO SWDocAssembly(SuperDocOID, SuperDocVer, SubDocOID, SubDocVer, DocTypeID, ISREVERSED) " & "values('" & SqlText(strSuperID) & "','" & CStr(1) & "','" & SqlText(strSubID) & "','" & CStr(1) & "','" & docType & "','" & CStr(isReverse) & "')"
            AccessDatabase.ExecuteNonQuery(sql)
            DealWithDocToSWDoc = True
            reader.Close()
        Else
            DealWithDocToSWDoc = True
            reader.Close()
        End If
    End Function

    '---新建一个图形浏览器访问的文档
    Public Shared Function CreateNewDoc(ByVal strDocID As String, ByVal strFileName As String) As Boolean
        ' Creates a new document object for strDocID, adds it to the user's workspace and uploads
        ' the local file as version 1.
        CreateNewDoc = False
        Dim Doc As PdmDocFactories
        Dim workspace As PdmWorkSpace
        Dim i As Integer
        Dim fileTyp As pdmfileType
        Dim ext As String
        Dim strTypeID As String
        Dim index As Integer
        Try
            Doc = New PdmDocFactories
            index = strFileName.LastIndexOf("\")
            ' LastIndexOf returns -1 when there is no dot, so the test passes and Substring(0)
            ' returns the whole string; a.prt gives prt, while a name without a dot is used whole.
            If Not strFileName.LastIndexOf(".") = 0 Then
                ext = strFileName.Substring(strFileName.LastIndexOf(".") + 1)
            End If
            ext = LCase(ext)
            fileTyp = Define.g_FileType.GetFileType(ext, "ext")
            '-----设置零件的类型
            strTypeID = Define.g_DocType.GetTypeId(DocTypeFileName)
            ' The class id comes from DocTypeId, not from the type id just looked up from
            ' DocTypeFileName.
            Doc.ClsId = DocTypeId
            Doc.ClassName = DocTypeFileName
            Doc.ClassprosInitialize("")
            ' NewObj has to follow ClassprosInitialize, since the attribute values below are set
            ' on the fields that initialization creates.
            Doc.NewObj()
            Doc("createtime").Value = DatNow
            Doc("CreateTime").Frozen()
            Doc("creater").Value = g_PdmSystem.CurUser
            Doc("creater").Frozen()
            ' Each attribute is given its value and then frozen; status is also given attribute 1
            ' before its value.
            Doc("status").Attrib = 1
            Doc("status").Value = 1
            Doc("status").Frozen()
            Doc("version").Value = 1
            Doc("version").Frozen()
            Doc("securitylevel").Value = 3
            Doc("securitylevel").Frozen()
            ' The same id is written as both oid and EvvovoObjectId.
            Doc("oid").Value = strDocID
            Doc("EvvovoObjectId").Value = strDocID
            Doc("filetype").Value = "inventor"
            i = InStrRev(strFileName, "\")
            ' The stored file name and display name are the part after the last backslash, or the
            ' whole string when there is none.
            Doc("filename").Value = Trim(CStr(IIf(i = 0, strFileName, Mid(strFileName, i + 1))))
            Doc("name").Value = Trim(CStr(IIf(i = 0, strFileName, Mid(strFileName, i + 1))))
            ' If AddNewDoc fails, the result stays False and no message is shown.
            If AddNewDoc(Doc, True) Then
                workspace = New PdmWorkSpace
                ' The workspace record is created before the upload, so a failed upload leaves the
                ' document and its workspace entry in place while the method reports False.
                workspace.AddNew(CStr(Doc("oid").Value), CStr(Doc("version").Value), Doc.ClassName, CStr(Doc("name").Value), g_PdmSystem.CurUser, "", False)
                ' The upload always uses version 1 and the type id looked up from DocTypeFileName.
                If Not UpLoadFile(strFileName, strDocID, "1", strTypeID) Then
                    CreateNewDoc = False
                    MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") & " 【" & strFileName & "】 " & ResourceComm.GetResourceInfo("M_fail") & "。")
                    Exit Function
                End If
                CreateNewDoc = True
            End If
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_FdTFailRsn") & Err.Description)
            CreateNewDoc = False
        End Try
    End Function
    '判断表单中的图文件路径与文件名是否在数据库中存在，
    '若存在，则判断其是否已被检出；若未被检出，则检出文件。
    '将本地的文档文件上传到暂存区
    '若不存在相同的文档，则在数据库中新建此零件与文档的对应关系，并将文档加入数据库
    '包括文档与附属文件（如由ProE生成的drw）的更新
    '只处理文档，包括文件的入库，检出等。
    Public Shared Function DealWhitDocFile(ByVal strDocID As String, ByVal strFlieName As String, Optional ByRef bDocExist As Boolean = False) As Boolean
        ' Checks in one local file for a document id: it updates and re-uploads an existing
        ' document or creates a new one, then uploads the attached view file when the software has
        ' one.
        Dim Doc As PdmDocFactories
        Dim docVer As Integer
        Dim typeId As String
        Dim softFileType As pdmfileType
        Dim strTypeID As String
        Dim attachfileName As String
        Dim sFileName As String
        Dim attachFileOid As String
        ' The type id is looked up once here for the upload of the main file.
        strTypeID = Define.g_DocType.GetTypeId(DocTypeFileName)
        ' GetDocNewVer returns the version to work on and, through bDocExist, whether the document
        ' already exists.
        docVer = GetDocNewVer(strDocID, bDocExist)
        If bDocExist Then
            ' When CheckObjEdit refuses, the method returns True without uploading, so a document
            ' that cannot be edited counts as nothing to do.
            If CheckObjEdit(strDocID, docVer, "doc", 1) Then
                ' The attributes are updated before the file upload; a failed upload reports the
                ' document id and returns False.
                If ModifyDoc(strDocID, strFlieName, docVer, 1) Then
                    '编辑用modifydoc时，用户添加的新属性不能实时的体现在后台（直到检入才更新），即其他用户及时地获取不到此用户的设置
                    If Not UpLoadFile(strFlieName, strDocID, docVer, strTypeID) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_UpLdT") & " [" & strDocID & "] " & ResourceComm.GetResourceInfo("M_SourceFileFailure"), MsgBoxStyle.Information)
                        DealWhitDocFile = False
                        Exit Function
                    End If
                Else
                    MsgBox(ResourceComm.GetResourceInfo("M_CgT") & " [" & strDocID & "] " & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                    DealWhitDocFile = False
                    Exit Function
                End If
            Else
                ' This path also skips the attached-view upload below.
                DealWhitDocFile = True
                Exit Function
            End If
        Else
            ' A new document is uploaded by CreateNewDoc, which always uses version 1.
            If Not CreateNewDoc(strDocID, strFlieName) Then
                MsgBox(ResourceComm.GetResourceInfo("C_newimgdoc") & " [" & strDocID & "] " & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                DealWhitDocFile = False
                Exit Function
            End If
        End If
        '若产品对应的软件有轻量型的文件，则对此文件进行处理。
        '并上传到对象后台。（==只负责单文档的轻量化文件，不负责产品的轻量化）
        softFileType = Define.g_FileType.GetFileType(SoftUseStyle.Soft, "createsoft")
        ' An empty attachView means the software has no attached view file, and the step is
        ' skipped.
        If softFileType.attachView <> "" Then
            '附属文件的oid和Ver
            attachFileOid = strDocID & "__" & softFileType.attachView
            '附属文件的本地文件名
            attachfileName = Left(strFlieName, InStrRev(strFlieName, ".")) & softFileType.attachView
            ' Example: C:\w\a.prt with view extension v gives the local file C:\w\a.v and the oid
            ' id__v; a missing local file is skipped without a message.
            If My.Computer.FileSystem.FileExists(attachfileName) Then
                ' The view file is uploaded under the same version as the main document.
                If Not UpLoadFile(attachfileName, attachFileOid, docVer, Define.g_DocType.GetTypeId(DocTypeFileName)) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [" & strDocID & "] " & ResourceComm.GetResourceInfo("M_LigrhtweightTUploadFailed"), MsgBoxStyle.Information)
                    DealWhitDocFile = False
                    Exit Function
                End If
            End If
        End If
        DealWhitDocFile = True
    End Function

    '修改现有的文档
    Public Shared Function ModifyDoc(ByVal strDocID As String, ByVal strFileName As String, ByVal docVer As Integer, ByVal ver As Integer) As Boolean
        ' Loads an existing document by oid and version, resets its fixed attributes to the same
        ' values CreateNewDoc uses, and saves it through UpdateDoc.
        Dim Doc As PdmDocFactories
        Dim i As Integer
        Dim fileTyp As pdmfileType
        Dim ext As String
        Dim strTypeId As String
        Dim whereStr As String
        Dim docTypeid As String

        ' This backslash position is overwritten further down before it is used.
        i = strFileName.LastIndexOf("\")
        If Not strFileName.LastIndexOf(".") = 0 Then
            ext = strFileName.Substring(strFileName.LastIndexOf(".") + 1)
        End If
        ext = LCase(ext)
        docTypeid = Define.g_DocType.GetTypeId(DocTypeFileName)
        ' This is the document record itself, loaded by GetObjWhere, and not the workspace row.
        Doc = New PdmDocFactories     '--此为具体的文档，而非工作空间中的相应记录
        Doc.ClsId = docTypeid
        Doc.ClassName = DocTypeFileName
        Doc.ClassprosInitialize("")
        ' The where clause uses the quoted oid and the numeric version exactly as received.
        whereStr = "oid ='" & SqlText(strDocID) & "' and version = " & CStr(docVer) & ""
        Doc.GetObjWhere(whereStr)
        Doc("createtime").Value = DatNow
        Doc("CreateTime").Frozen()
        Doc("creater").Value = g_PdmSystem.CurUser
        Doc("creater").Frozen()
        Doc("status").Attrib = 1
        Doc("status").Value = 1
        Doc("status").Frozen()
        ' The version attribute is set to 1 whatever docVer was.
        Doc("version").Value = 1
        Doc("version").Frozen()
        Doc("securitylevel").Value = 3
        Doc("securitylevel").Frozen()
        i = InStrRev(strFileName, "\")
        Doc("filename").Value = Trim(CStr(IIf(i = 0, strFileName, Mid(strFileName, i + 1))))
        Doc("name").Value = Trim(CStr(IIf(i = 0, strFileName, Mid(strFileName, i + 1))))
        ' The result is simply UpdateDoc's answer.
        If UpdateDoc(Doc, True) Then
            ModifyDoc = True
        Else
            ModifyDoc = False
        End If
    End Function

    '装入Default 文档挂接参数到客户端 mod文件
    Public Shared Function LoadParas(ByVal docFileType As String, ByVal docTypeId As String) As Boolean
        ' Downloads the parameter template for a document type onto the client, falling back to a
        ' default template when the type has none.
        Dim docId As String
        LoadParas = False
        ' An empty file type stops with a prompt before any lookup.
        If docFileType = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_PSlctLdTType") & "。")
            Exit Function
        End If
        Dim drwFileName As String
        Dim docclass, localFileName, localPath As String
        Dim modFile As String
        ' The template is stored under the type id plus _structure, at the fixed revision 1111.
        docId = docTypeId & "_structure"
        drwFileName = GetDrwFile(docId, "1111", "")
        ' An empty result from GetDrwFile means the type has no template, so the default template
        ' id is used instead.
        If drwFileName = "" Then
            docId = "default_docclass_structure"
            drwFileName = GetDrwFile(docId, "1111", "")
        End If
        docclass = Mid(drwFileName, InStrRev(drwFileName, ".") + 1)

        ' Two-dimensional software gets structure.mod in the application folder; three-dimensional
        ' software gets a resource-named .txt file in the integration folder, the file GetParaName
        ' later reads.
        If SoftUseStyle.IsTwoDimension Then     '----二维的东西
            localPath = My.Application.Info.DirectoryPath
            localFileName = "structure.mod"
        Else                            '---三维的东西
            localPath = GetSWPath()
            localFileName = ResourceComm.GetResourceInfo("M_Three") & ".txt"
        End If
        ' The result is True only when GetFileToLocal succeeds.
        If GetFileToLocal(docId, localFileName, "1111", False, "", localPath) Then
            LoadParas = True
        End If
    End Function

    ''' <summary>
    ''' Returns, through its ByRef arguments, the instance name, document id and document type of
    ''' the first standard part matching partId.
    ''' </summary>
    Public Shared Sub GetStandardPartInstance(ByVal partId As String, ByRef instanceName As String, ByRef docId As String, ByRef docTypeName As String)
        Dim reader As BaseDataReader
        Dim sqlStr As String
        ' The join ties pdmstandard.docid to pdmdocmaster.oid, and unlike IsStandard the software
        ' name is not checked.
        sqlStr = "select instancename,docid ,doctype from pdmstandard,pdmdocmaster where partid='" & SqlText(partId) & "' and docid=oid"
        reader = New BaseDataReader(sqlStr)
        ' With no match all three outputs keep their incoming values.
        If reader.Read Then
            instanceName = CStr(reader("instancename"))
            docId = CStr(reader("docid"))
            docTypeName = CStr(reader("doctype"))

        End If
        reader.Close()
    End Sub
    '-----从客户端的mod文件中提取参数
    Public Shared Sub GetParaName(ByRef paraName() As String, ByRef docIdIndex As Integer, ByRef paraNum As Integer)
        ' Reads parameter names from the three-dimensional template file into paraName, reporting
        ' how many there are and where the document-property names begin.
        Dim fileNumber As Integer
        Dim line As String
        Dim index As Integer
        ' FreeFile supplies an unused file number for the classic FileOpen, LineInput and
        ' FileClose calls.
        fileNumber = FreeFile()
        ' This is the same folder and name that LoadParas uses for three-dimensional software.
        Dim mdlFile As String = IntegrationCommFunc.GetSWPath() & "\" & ResourceComm.GetResourceInfo("M_Three") & ".txt"
        ' Opening happens before the Try, so a missing file throws to the caller and the Finally
        ' close does not run.
        FileOpen(fileNumber, mdlFile, OpenMode.Input)

        Try
            index = 0
            ' Lines are read until the first known section header; whichever section comes first
            ' is the only one read.
            Do While Not EOF(fileNumber)

                line = Trim(LineInput(fileNumber))

                Select Case line

                    ' Part-property section: every non-empty line up to the end marker goes into
                    ' paraName, in file order.
                    Case "<" & ResourceComm.GetResourceInfoReplace("M_partProperty") & ">"  '"<零件属性>":

                        ' The end test sits at the top of the loop, after the store, so the end
                        ' marker line itself is written into the slot after the last name.
                        Do While line <> "<" & ResourceComm.GetResourceInfo("C_end") & ">"  '"<结束>"

                            line = Trim(LineInput(fileNumber))

                            ' The document-property marker is replaced by the line after it, and
                            ' docIdIndex records that name's position.
                            If line = "<" & ResourceComm.GetResourceInfo("C_tupro") & ">" Then  '"<图档属性>"

                                line = Trim(LineInput(fileNumber))
                                ' Example: p1, the marker, d1, end gives paraName p1, d1, the end
                                ' marker, with docIdIndex 1.
                                docIdIndex = index
                            End If

                            ' Blank lines are skipped and take no slot.
                            If line <> "" Then
                                ' paraName must already be large enough; writing past its bound
                                ' throws and is rethrown.
                                paraName(index) = line
                                index += 1
                            End If
                        Loop
                        ' Subtracting one leaves out the stored end marker: the example above
                        ' gives index 3 and paraNum 2.
                        paraNum = index - 1
                        Exit Do
                    ' Detail section: each line is split on commas and only the second field is
                    ' kept.
                    Case "<" & ResourceComm.GetResourceInfo("C_detailpro") & ">"  '"<明细属性>"
                        line = Trim(LineInput(fileNumber))
                        ' Here the end marker is tested before anything is stored, so it never
                        ' enters paraName.
                        Do While line <> "<" & ResourceComm.GetResourceInfo("C_end") & ">"  '"<结束>"

                            If line <> "" Then

                                ' A line such as a,Len,x stores Len; a non-empty line without a
                                ' comma has no second field and throws.
                                paraName(index) = Split(line, ",")(1)
                                index += 1
                            End If

                            line = Trim(LineInput(fileNumber))
                        Loop
                        ' paraNum is the plain count in this section, unlike the part-property
                        ' section.
                        paraNum = index
                        Exit Do
                End Select

            Loop

        Catch ex As Exception
            ' Any error, including reaching the end of the file inside a section, goes back to the
            ' caller.
            Throw ex

        Finally
            ' The file number is released here on every path once the file is open.
            FileClose(fileNumber)

        End Try

    End Sub

End Class
