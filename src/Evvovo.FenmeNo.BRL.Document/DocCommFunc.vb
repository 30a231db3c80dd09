' Shared helpers that sit between the document screens and the database and file vaults. They
' create and update document records through the master and version business objects, copy files
' between local folders and a vault, and read or write the link tables that join documents to
' parts, other documents, assemblies, favourites and the notice board. Most file operations first
' work out the vault from the document type: an empty type id or an empty configured vault falls
' back to the database vault, which the database file service handles, while any other vault name
' goes to the FTP service. Shared state comes from Define: the current user, the work and temp
' folders, the type registry, the views and the feature flags. Several methods show message boxes
' themselves, so callers should not show them a second time.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' 文档公用地方法
''' </summary>
''' <remarks></remarks>
Public Class DocCommFunc


#Region "  增加文档对象 "
  ''' <summary>
  ''' Creates the master record first and the version record only after that succeeds, and returns
  ''' True only when both AddNew calls return True. If the version insert fails, the master insert
  ''' is not undone here. isShowMessage reaches only the version object; the master object keeps its
  ''' own setting.
  ''' </summary>
  Public Shared Function AddNewDoc(ByVal objMain As PdmDocFactories, ByVal isShowMessage As Boolean) As Boolean
    Dim objBrl As New Evvovo.FenmeNo.BRL.Document.PdmDocMaster
    Dim objBrlVersion As New Evvovo.FenmeNo.BRL.Document.PdmDocVersion
    Dim isOk As Boolean = False
    If objBrl.AddNew(objMain) Then
      objBrlVersion.IsShowMessage = isShowMessage
      If objBrlVersion.AddNew(objMain) Then
        isOk = True
      End If
    End If
    Return isOk
  End Function
  ''' <summary>
  ''' Same two-step master-then-version creation as the overload above, for callers that hold a
  ''' property collection instead of a document factory collection.
  ''' </summary>
  Public Shared Function AddNewDoc(ByVal objMain As Evvovo.FenmeNo.DEL.ClassProp.ColProperties, ByVal isShowMessage As Boolean) As Boolean
    Dim objBrl As New Evvovo.FenmeNo.BRL.Document.PdmDocMaster
    Dim objBrlVersion As New Evvovo.FenmeNo.BRL.Document.PdmDocVersion
    Dim isOk As Boolean = False
    If objBrl.AddNew(objMain) Then
      objBrlVersion.IsShowMessage = isShowMessage
      If objBrlVersion.AddNew(objMain) Then
        isOk = True
      End If
    End If
    Return isOk
  End Function
#End Region

#Region "  更新文档 "
  ''' <summary>
  ''' Updates the master record, then the version record, and stops after the first False; the
  ''' result is True only when both succeed. As in AddNewDoc, a master update that succeeded stays
  ''' applied if the version update fails, and only the version object receives isShowMessage.
  ''' </summary>
  Public Shared Function UpdateDoc(ByVal objMain As PdmDocFactories, ByVal isShowMessage As Boolean) As Boolean
    Dim objPdmDoc As New PdmDocMaster
    Dim objPdmDocVer As New PdmDocVersion
    Dim isOK As Boolean

    isOK = False
    If objPdmDoc.Update(objMain) Then
      objPdmDocVer.IsShowMessage = isShowMessage
      If objPdmDocVer.Update(objMain) = True Then
        isOK = True
      End If
    End If

    Return isOK
  End Function
  ''' <summary>
  ''' Property-collection overload of the same master-then-version update.
  ''' </summary>
  Public Shared Function UpdateDoc(ByVal objMain As Evvovo.FenmeNo.DEL.ClassProp.ColProperties, ByVal isShowMessage As Boolean) As Boolean
    Dim objPdmDoc As New PdmDocMaster
    Dim objPdmDocVer As New PdmDocVersion
    Dim isOK As Boolean

    isOK = False
    If objPdmDoc.Update(objMain) Then
      objPdmDocVer.IsShowMessage = isShowMessage
      If objPdmDocVer.Update(objMain) = True Then
        isOK = True
      End If
    End If

    Return isOK
  End Function
#End Region

#Region " 获取文件到本地  "
  ''' <summary>
  ''' 获取文件到本地   --2007.8.7
  ''' </summary>
  ''' <param name="docOid"></param>
  ''' <param name="localfilename"></param>
  ''' <param name="verion"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetFileToLocal(ByVal docOid As String, Optional ByRef localfilename As String = "", Optional ByVal verion As String = "1", Optional ByVal isWorkFolder As Boolean = False, Optional ByVal viewExt As String = "", Optional ByVal downPath As String = "", Optional ByVal docTypeId As String = "") As Boolean
    ' Downloads one stored file of a document into a local folder and returns the download
    ' service's result. localfilename is ByRef and the service fills it. The target folder is
    ' downPath when one is given; otherwise isWorkFolder chooses between the work folder and the
    ' temp folder.
    Dim strDisk As String = "pdmBinVault"
    Dim ret As Boolean
    Dim strDir As String
    Dim strFileName As String

    If downPath = "" Then
      ' IIf returns Object, hence the ToString; both folder properties are read whatever
      ' isWorkFolder says.
      strDir = IIf(isWorkFolder, Define.g_PdmSystem.WorkFolder, Define.g_PdmSystem.TempFolder).ToString
    Else
      strDir = downPath
    End If
    ' With no folder configured, a message says which folder is missing (work or temp) and the
    ' method returns False before any lookup.
    If strDir = "" Then
      Dim strMessageDetail As String = IIf(isWorkFolder, ResourceComm.GetResourceInfo("M_NotSetWorkPathPSetFirst"), ResourceComm.GetResourceInfo("M_TemporaryPathError")).ToString
      MsgBox(strMessageDetail, MsgBoxStyle.Information)
      Return False
    End If

    ' A view extension selects a derived file stored as docOid & "__" & viewExt; for example
    ' docOid "D1" with viewExt "pdf" fetches "D1__pdf". Without one, the main file stored under
    ' the bare id is fetched.
    If viewExt = "" Then
      strFileName = docOid
    Else
      strFileName = docOid & "__" & viewExt
    End If

    ' Vault resolution used throughout this class: no type id means the database vault; otherwise
    ' the type registry maps the type to a vault name, and an empty mapping also falls back to the
    ' database vault.
    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If
    ' The database vault is served by the file-in-database service; every other vault name goes to
    ' the FTP service together with the type id.
    If strDisk = "pdmBinVault" Then
      ret = Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(strFileName, localfilename, strDir, verion)
    Else
      ' When FTP synchronisation is switched on, Exit Function returns the default False,
      ' downloads nothing and leaves localfilename unchanged.
      If Define.g_PdmSystem.IsFTPAutomaticSynchronization Then Exit Function
      ret = Brl.FileService.FtpCommfunc.DownLoadTran(strDisk, docTypeId, strFileName, verion, strDir, localfilename)
    End If

    Return ret
  End Function
#End Region

#Region "记录文档和装配之间的关系"
  ''' <summary>
  ''' 记录文档和装配之间的关系
  ''' </summary>
  ''' <param name="partID">部件ID</param>
  ''' <param name="partVer">部件版本</param>
  ''' <param name="oid">文档ID</param>
  ''' <param name="version">文档版本</param>
  ''' <param name="docTypeName">文档类型名</param>
  ''' <param name="creater">文档创建者</param>
  ''' <param name="strDocName">文档名称</param>
  ''' <param name="viewtype">视图类型值</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function PartRelatedDoc(ByVal partID As String, ByVal partVer As String, ByVal oid As String, ByVal version As String, ByVal docTypeName As String, ByVal creater As String, ByVal strDocName As String, Optional ByVal viewtype As Integer = 1) As Boolean
    Dim strSql As String
    Dim dbrConn As BaseDataReader
    Dim cmd As System.Data.Common.DbCommand
    Dim oVw As Collection
    Dim i As Integer
    Try

      ' Links a part version to a document version for one view type and then, when views are
      ' enabled, for each automatic view type derived from it. A link is inserted only if no row
      ' with the same part, part version, document, document version and view type exists, so
      ' repeated calls add no duplicates. The lookup passes both versions through Val, so the text
      ' "2" matches the number 2.
      strSql = "select * from parttodoc where partid='" & partID & "' and partversion =" & Val(partVer) & " and docid='" & oid & "' and DocVersion=" & Val(version) & " and viewtype=" & viewtype
      dbrConn = New BaseDataReader(strSql)

      ' The reader is closed on both branches before anything else runs, so no reader stays open
      ' while the insert executes.
      If Not dbrConn.HasRows Then
        dbrConn.Close()
        ' Text values go in as parameters, but the two versions and the view type are joined in as
        ' literals, so partVer and version must be numeric text.
        strSql = "insert into parttodoc(PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) " & " values(@PartID," & partVer & ",@docID," & version & ",@typename,@doccreater,@docName," & viewtype & ")"
        cmd = AccessDatabase.GetSqlStringCommand(strSql)
        AccessDatabase.AddInParameter(cmd, "@PartID", DbType.String, CObj(partID))
        AccessDatabase.AddInParameter(cmd, "@docID", DbType.String, CObj(oid))
        AccessDatabase.AddInParameter(cmd, "@typename", DbType.String, CObj(docTypeName))
        AccessDatabase.AddInParameter(cmd, "@doccreater", DbType.String, CObj(creater))
        AccessDatabase.AddInParameter(cmd, "@docName", DbType.String, CObj(strDocName))
        ' Joins the shared transaction when one is open, so the link commits or rolls back with
        ' the caller's work; otherwise the insert runs on its own.
        If AccessDatabase.IsExistGlobalTransaction() Then AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction) Else AccessDatabase.ExecuteNonQuery(cmd)
      Else
        dbrConn.Close()
      End If
      ' With views enabled, GetAutoViewtypeCol1 returns further view types for the given one. Each
      ' element is converted with CInt and gets the same check-then-insert, so the document is
      ' linked in every derived view as well.
      If Define.g_FunctionConfig.HasView Then
        oVw = Define.g_View.GetAutoViewtypeCol1(viewtype)
        For i = 1 To oVw.Count
          strSql = "select * from parttodoc where partid='" & partID & "' and partversion =" & Val(partVer) & " and docid='" & oid & "' and DocVersion=" & Val(version) & " and viewtype=" & CInt(oVw(i))
          dbrConn = New BaseDataReader(strSql)

          If Not dbrConn.HasRows Then
            dbrConn.Close()
            strSql = "insert into parttodoc(PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) " & " values(@PartID," & partVer & ",@docID," & version & ",@typename,@doccreater,@docName," & CInt(oVw(i)) & ")"
            cmd = AccessDatabase.GetSqlStringCommand(strSql)
            AccessDatabase.AddInParameter(cmd, "@PartID", DbType.String, CObj(partID))
            AccessDatabase.AddInParameter(cmd, "@docID", DbType.String, CObj(oid))
            AccessDatabase.AddInParameter(cmd, "@typename", DbType.String, CObj(docTypeName))
            AccessDatabase.AddInParameter(cmd, "@doccreater", DbType.String, CObj(creater))
            AccessDatabase.AddInParameter(cmd, "@docName", DbType.String, CObj(strDocName))
            If AccessDatabase.IsExistGlobalTransaction() Then AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction) Else AccessDatabase.ExecuteNonQuery(cmd)
          Else
            dbrConn.Close()
          End If
        Next
      End If
      PartRelatedDoc = True
      Exit Function
    Catch Err As Exception
      PartRelatedDoc = False
      Exit Function
    End Try
  End Function
#End Region

#Region "我的文件夹相关函数"
  ''' <summary>
  ''' Returns the current user's personal-folder rows, filtered on psnid only.
  ''' </summary>
  Public Shared Function GetMyFolderDoc() As BaseDataSet
    Dim objBds As New BaseDataSet("pdmprivatefolder")
    objBds.DbSelect("where psnid='" & Define.g_PdmSystem.CurUser & "'", BaseDataSet.SelectType.Search)
    Return objBds
  End Function
  ''' <summary>
  ''' 增加到个人文件夹
  ''' </summary>
  ''' <param name="stroid">文档ID</param>
  ''' <param name="strVer">文档版本</param>
  ''' <param name="strTypeName">文档类型名</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function AddToMyfolder(ByVal stroid As String, ByVal strVer As String, ByVal strTypeName As String) As Boolean
    Dim strSql As String
    Dim bds As BaseDataSet
    Dim drw As DataRow
    Try
      ' A favourite is unique per document id, version, type name and current user; this select
      ' looks for an existing entry with that combination.
      strSql = "select * from pdmprivatefolder where oid='" & stroid & "' and version=" & Val(strVer) & " and typename='" & strTypeName & "' and psnid='" & Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser & "'"

      bds = New BaseDataSet("pdmprivatefolder")
      bds.DbSelectFullSql(strSql, BaseDataSet.SelectType.Search)

      ' A row is added and written back by Update only when none exists; colltime takes its value
      ' from DelCommFunc.DatNow. An existing entry instead shows a notice and returns False
      ' without logging.
      If bds.Tables("pdmprivatefolder").Rows.Count = 0 Then
        drw = bds.Tables("pdmprivatefolder").Rows.Add()
        drw("oid") = stroid
        drw("version") = strVer
        drw("typename") = strTypeName
        drw("colltime") = DelCommFunc.DatNow
        drw("PsnId") = Define.g_PdmSystem.CurUser
        bds.Update()
        AddToMyfolder = True
      Else
        MsgBox(ResourceComm.GetResourceInfo("M_HadTAddToPersonalFavorites"), MsgBoxStyle.Information)
        AddToMyfolder = False
        Exit Function
      End If

      ' Logging and the success message run only after Update has saved the row; the document id
      ' is passed for both of the first two SaveToLog arguments.
      BrlCommFunc.SaveToLog(stroid, stroid, strTypeName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_TFavorites"), True, "")

      MsgBox(ResourceComm.GetResourceInfo("M_Document") & " [ " & stroid & " ] " & ResourceComm.GetResourceInfo("M_AddToPersonalFavoritesSuccess"), MsgBoxStyle.Information)

    Catch Err As Exception
      ' A failure in the select, the update, the logging or the message shows the failure text and
      ' returns False.
      MsgBox(ResourceComm.GetResourceInfo("M_TAddToPersonalFavoritesFailure"), MsgBoxStyle.Information)
      AddToMyfolder = False
    End Try
  End Function
  ''' <summary>
  ''' 删除我的文件夹
  ''' </summary>
  ''' <param name="strOid"></param>
  ''' <param name="strVer"></param>
  ''' <param name="strTypeName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function DeleteMyFolder(ByVal strOid As String, ByVal strVer As String, ByVal strTypeName As String) As Boolean
    Dim strSql As String
    Try
      ' Removes the current user's favourite entry for this document version. Deleting an entry
      ' that does not exist raises no error, so that case is still logged and still returns True.
      strSql = "delete from pdmprivatefolder where oid='" & strOid & "' and version=" & Val(strVer) & " and typename='" & strTypeName & "' and psnid='" & Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.CurUser & "'"
      AccessDatabase.ExecuteNonQuery(strSql)
      BrlCommFunc.SaveToLog(strOid, strOid, strTypeName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_DelFavoritesT"), True, "")

      DeleteMyFolder = True
    Catch Err As Exception
      DeleteMyFolder = False
    End Try
  End Function

#End Region

#Region "电子公告栏"

  ''' <summary>
  ''' 获得公告栏中的文档
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetBroadcastDoc() As BaseDataSet
    ' The where clause is empty, so every notice-board row is returned, for all users.
    Dim objBds As New BaseDataSet("pdmbroadcast")
    objBds.DbSelect("", BaseDataSet.SelectType.Search)
    Return objBds
  End Function

  ''' <summary>
  ''' 将文档增加到广播栏中
  ''' </summary>
  ''' <param name="strOid">文档ID</param>
  ''' <param name="strVer">文档版本</param>
  ''' <param name="strTypeName">文档类型名</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function BroadcastDoc(ByVal strOid As String, ByVal strVer As String, ByVal strTypeName As String) As Boolean
    Dim strSql As String
    Dim bds As BaseDataSet
    Dim drw As DataRow
    Dim Result As Boolean = False
    Dim strTemp As String
    Try
      ' A document version can appear on the board only once, whoever posted it. Unlike
      ' favourites, the duplicate check does not include the user.
      strSql = "select * from pdmbroadcast where oid='" & strOid & "' and version=" & Val(strVer) & " and typename='" & strTypeName & "'"

      bds = New BaseDataSet("pdmbroadcast")
      bds.DbSelectFullSql(strSql, BaseDataSet.SelectType.Search)

      ' New rows record the poster and the date. Result becomes True only after Update succeeds.
      If bds.Tables("pdmbroadcast").Rows.Count = 0 Then
        drw = bds.Tables("pdmbroadcast").Rows.Add()
        drw("oid") = strOid
        drw("version") = strVer
        drw("typename") = strTypeName
        drw("broaddate") = DelCommFunc.DatNow
        drw("broader") = Define.g_PdmSystem.CurUser
        bds.Update()
        Result = True
      Else
        ' When the version is already posted, the message names the earlier poster and date taken
        ' from the existing row, and Exit Function returns False.
        strTemp = ResourceComm.GetResourceInfo("M_TheTHadBe") & bds.Tables("pdmbroadcast").Rows(0)("broader").ToString & ResourceComm.GetResourceInfo("M_yu") & CStr(bds.Tables("pdmbroadcast").Rows(0)("broaddate")) & ResourceComm.GetResourceInfo("M_ThisNoticeIsInvalid")
        MsgBox(strTemp, MsgBoxStyle.Information)
        '已经发布过了
        Exit Function
      End If

      BrlCommFunc.SaveToLog(strOid, strOid, strTypeName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_NoticeDocument"), True, "")

      MsgBox(ResourceComm.GetResourceInfo("M_Document") & " [ " & strOid & " ] " & ResourceComm.GetResourceInfo("M_AddToElectroniceNoticeBoardSuccess"), MsgBoxStyle.Information)
    Catch Err As Exception
      ' Any exception shows the failure messages and falls through to Return Result. Result stays
      ' False unless the failure came after Update, for example during logging, in which case True
      ' is returned.
      MsgBox(ResourceComm.GetResourceInfo("M_OneTOnlyNoticeOneVersionPCheck") & vbCrLf & ResourceComm.GetResourceInfo("M_AddToElectroniceNoticeBoardFailure"), MsgBoxStyle.Information)
    End Try
    Return Result
  End Function

  ''' <summary>
  ''' 删除文档的广播栏
  ''' </summary>
  ''' <param name="strOid">文档ID</param>
  ''' <param name="strVer">文档版本</param>
  ''' <param name="strTypeName">文档类型名</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function DeleteBroadcast(ByVal strOid As String, ByVal strVer As String, ByVal strTypeName As String) As Boolean
    Dim strSql As String
    Try
      ' Deletes the board entry for one version. The log key joins the id and the version with
      ' "<ver>", for example "D1<ver>2".
      strSql = "delete from pdmbroadcast where oid='" & strOid & "' and version=" & Val(strVer) & " and typename='" & strTypeName & "'"
      AccessDatabase.ExecuteNonQuery(strSql)
      BrlCommFunc.SaveToLog(strOid & "<ver>" & strVer, strOid, strTypeName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_DelNoticeDocument"), True, "")

      DeleteBroadcast = True
    Catch Err As Exception
      DeleteBroadcast = False
    End Try

  End Function

#End Region

#Region " 取得文档已被哪个人签的出的 "
  ''' <summary>
  ''' Returns the trimmed holder of the document, matched on id and type. A missing row gives
  ''' Nothing and so "". A NULL holder comes back as DBNull, which CStr cannot convert; the
  ''' exception is caught and "" is returned as well.
  ''' </summary>
  Public Shared Function GetDocHolder(ByVal strOid As String, ByVal strTypeName As String) As String
    Try
      Dim strSql As String
      Dim objstr As Object

      strSql = "select holder from pdmdocmaster where oid='" & strOid & "' and doctype='" & strTypeName & "'"
      objstr = AccessDatabase.ExecuteScalar(strSql)
      If objstr Is Nothing Then
        Return ""
      Else
        Return Trim(CStr(objstr))
      End If
    Catch
      Return ""
    End Try
  End Function

#End Region

#Region "  文档是否为能编辑相关文档 "
  ''' <summary>
  ''' Editable only when someone holds the document and that holder is the current user; an empty
  ''' holder is always rejected.
  ''' </summary>
  Public Shared Function DocIsEditForAttachment(ByVal oid As String, ByVal typeName As String) As Boolean
    Dim isOk As Boolean
    Dim strHolder As String
    strHolder = GetDocHolder(oid, typeName)
    If strHolder = "" Or strHolder <> Define.g_PdmSystem.CurUser Then
      isOk = False
    Else
      isOk = True
    End If
    Return isOk
  End Function
#End Region

#Region " 根据id获得文档名称  "
  ''' <summary>
  ''' Same lookup shape as GetDocHolder: a missing row, a NULL name or any error returns "".
  ''' </summary>
  Public Shared Function GetDocName(ByVal oid As String) As String
    Try
      Dim strSql As String
      Dim objstr As Object
      strSql = "select name from PdmDocmaster where oid = '" & oid & "'"
      objstr = AccessDatabase.ExecuteScalar(strSql)
      If objstr Is Nothing Then
        Return ""
      Else
        Return Trim(CStr(objstr))
      End If
    Catch
      Return ""
    End Try
  End Function
#End Region

#Region " 下载下来文档的所有相关文件  "
  ''' <summary>
  ''' 下载下来文档的所有相关文件
  ''' </summary>
  ''' <param name="docID"></param>
  ''' <param name="docVer"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function DownAllFileToLocal(ByVal docID As String, ByVal docVer As String, ByVal IsWorkDir As Boolean, ByVal HasDrw As Boolean, Optional ByVal viewExt As String = "", Optional ByVal downPath As String = "", Optional ByVal isHighest As Boolean = False, Optional ByVal isLoop As Boolean = True, Optional ByVal docTypeId As String = "") As String
    ' Downloads a document version and, when isLoop is set, every sub-document recorded for it in
    ' SWDocAssembly, recursing through the whole assembly tree. It returns only the local name of
    ' the top document's main file; the drawing and sub-document files are downloaded but their
    ' names are not returned. Folder and vault resolution mirror GetFileToLocal, except that an
    ' empty folder is not checked here.
    Dim strdisk, strDir As String
    Dim strFile As String = ""

    Dim strMainFile As String
    If downPath = "" Then
      If IsWorkDir = True Then
        strDir = Define.g_PdmSystem.WorkFolder
      Else
        strDir = Define.g_PdmSystem.TempFolder
      End If
    Else
      strDir = downPath
    End If
    If docTypeId = "" Then
      strdisk = "pdmBinVault"
    Else
      strdisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strdisk = "" Then
      strdisk = "pdmBinVault"
    End If
    ' With HasDrw, the drawing file docID & "_drw" is fetched first, and docID & "_drw_zip" too
    ' when a view extension is given. strFile receives these names but is cleared next, so they
    ' never become the result.
    If HasDrw Then
      If strdisk = "pdmBinVault" Then
        Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(docID & "_drw", strFile, strDir, docVer)
        If viewExt <> "" Then
          Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(docID & "_drw_zip", strFile, strDir, docVer)
        End If
      Else

        Brl.FileService.FtpCommfunc.DownLoadTran(strdisk, docTypeId, docID & "_drw", docVer, strDir, strFile)
        If viewExt <> "" Then
          Brl.FileService.FtpCommfunc.DownLoadTran(strdisk, docTypeId, docID & "_drw_zip", docVer, strDir, strFile)
        End If
      End If
    End If
    strFile = ""
    Dim strFileTemp As String
    ' The main file name follows the same rule as in GetFileToLocal: the bare id, or id & "__" &
    ' viewExt.
    If viewExt = "" Then
      strFileTemp = docID
    Else
      strFileTemp = docID & "__" & viewExt
    End If
    If strdisk = "pdmBinVault" Then
      Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(strFileTemp, strFile, strDir, docVer)
    Else
      Brl.FileService.FtpCommfunc.DownLoadTran(strdisk, docTypeId, strFileTemp, docVer, strDir, strFile)
    End If
    ' Captured at this point, so the return value is this document's main file even when
    ' sub-documents are downloaded afterwards.
    strMainFile = strFile

    If isLoop Then
      Dim strSql As String
      Dim dbrConn, dbr2 As BaseDataReader
      ' Sub-documents are read from the assembly link table, keyed by parent id and parent
      ' version. Each child is processed fully, its own children included, before the next row is
      ' read, and this reader stays open meanwhile.
      strSql = "select * from SWDocAssembly where superDocOID='" & docID & "' and superDocVer='" & docVer & "'"
      dbrConn = New BaseDataReader(strSql)

      If dbrConn.HasRows Then
        Do While dbrConn.Read
          Dim strLoopDocId, strLoopDocVer As String
          strLoopDocId = Trim(CStr(dbrConn.Item("subDocOid")))
          strLoopDocVer = Trim(CStr(dbrConn.Item("subDocVer")))
          ' With isHighest, the stored child version is replaced by a value from the master
          ' record. currevision is used when status is "8", or when status is "1" and filename is
          ' not empty, because VB's And binds tighter than Or; otherwise currevision minus one is
          ' used. For example, currevision "3" with status "2" gives version "2".
          If isHighest Then
            strSql = "select currevision,status,filename from pdmdocmaster where OID='" & strLoopDocId & "'"
            dbr2 = New BaseDataReader(strSql)
            If dbr2.Read Then
              If Trim(CStr(dbr2.Item("status"))) = "8" Or Trim(CStr(dbr2.Item("status"))) = "1" And Trim(CStr(dbr2.Item("filename"))) <> "" Then
                strLoopDocVer = Trim(CStr(dbr2.Item("currevision")))
              Else
                strLoopDocVer = CStr(CInt(Trim(CStr(dbr2.Item("currevision")))) - 1)
              End If
            End If
            dbr2.Close()
          End If
          ' The recursive call passes strDir as downPath, so every child lands in the parent's
          ' folder. It also passes the parent's docTypeId, so children are read from the parent's
          ' vault.
          DownAllFileToLocal(strLoopDocId, strLoopDocVer, IsWorkDir, HasDrw, viewExt, strDir, isHighest, isLoop, docTypeId)
        Loop
      End If
      dbrConn.Close()
    End If
    Return strMainFile

  End Function

  ''' <summary>
  ''' 下载文档到本地
  ''' </summary>
  ''' <param name="strOid">文档ID</param>
  ''' <param name="strName">文档名称</param>
  ''' <param name="strVer">文档版本</param>
  ''' <param name="strTypeid">文档类型名</param>
  ''' <param name="strFileName">下载到本地的文件名（侯被设置，包括路径）</param>
  ''' <param name="downPath">下载到本地的路径（设置为空则默认工作目录）</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function DownLoadDoc(ByVal strOid As String, ByVal strName As String, ByVal strVer As String, ByVal strTypeid As String, ByRef strFileName As String, Optional ByVal downPath As String = "", Optional ByVal viewExt As String = "") As Boolean

    ' Any exception from either path returns False.
    Try
      ' 3D types go through the assembly-aware download into the work folder, with drawings,
      ' highest versions and recursion all switched on; an empty main-file name counts as failure,
      ' and strFileName is set only on success. Other types fetch a single file with isWorkFolder
      ' True, and GetFileToLocal fills strFileName through its ByRef parameter.
      If Define.g_DocType.Is3DType(strTypeid) = True Then
        Dim strFile As String
        strFile = DownAllFileToLocal(strOid, strVer, True, True, viewExt, downPath, True, True, strTypeid)
        If strFile = "" Then
          Return False
        Else
          strFileName = strFile
        End If
      Else
        If GetFileToLocal(strOid, strFileName, strVer, True, viewExt, downPath, strTypeid) = False Then
          Return False
        End If
      End If

      Return True
    Catch Err As Exception
      Return False
    End Try
  End Function

#End Region

#Region " 获取文件的图纸   "
  ''' <summary>
  ''' 获取文件的图纸   --2007.8.7
  ''' </summary>
  ''' <param name="oid"></param>
  ''' <param name="version"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDrwFile(ByVal oid As String, ByVal version As String, Optional ByVal docTypeId As String = "") As String
    Dim strDisk As String
    Dim objstr As Object
    Dim strDrwName As String
    Dim strSql As String
    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If

    ' In the database vault, the name is the orgname of the binaryfiles row stored under the bare
    ' id and this revision; a missing row gives "". No "_drw" suffix is added to the id here.
    If strDisk = "pdmBinVault" Then
      strSql = "select orgname from binaryfiles where filename='" & oid & "' and docrevision='" & version & "'"
      objstr = AccessDatabase.ExecuteScalar(strSql)
      If Not IsNothing(objstr) Then
        strDrwName = Trim(CStr(objstr))
      Else
        strDrwName = ""
      End If
    Else
      Dim strTemp() As String
      If Brl.FileService.FtpCommfunc.GetDetailFile(docTypeId, oid, strDisk, version, strTemp, "", "") Then
        strDrwName = strTemp(0)
        strDrwName = Left(strDrwName, Len(strDrwName) - 4)
        strDrwName = Split(strDrwName, "$_@")(2)
      Else
        strDrwName = ""
      End If
    End If
    Return strDrwName
  End Function
#End Region

#Region " 上载文件  "
  Public Shared Function UpLoadFile(ByVal strFileName As String, ByVal stroid As String, ByVal version As String, Optional ByVal docTypeId As String = "") As Boolean
    Dim ret As Boolean
    Dim strdisk As String

    If docTypeId = "" Then
      strdisk = "pdmBinVault"
    Else
      strdisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strdisk = "" Then
      strdisk = "pdmBinVault"
    End If
    ' The database vault uploads through File_UpLoadtoDB with True as its last argument; other
    ' vaults upload by FTP with an empty final argument. When FTP synchronisation is on, Exit
    ' Function returns False before any upload.
    If strdisk = "pdmBinVault" Then
      ret = Brl.FileService.FileLoadFromDB.File_UpLoadtoDB(strFileName, stroid, version, True)
    Else
      If Define.g_PdmSystem.IsFTPAutomaticSynchronization Then Exit Function
      ret = Brl.FileService.FtpCommfunc.UpLoadTrans(strdisk, docTypeId, stroid, version, strFileName, "")
    End If

    If ret = True Then
      Return True
    Else
      Return False
    End If
  End Function

#End Region

#Region " 获取源文件名及其扩展名  "
  Public Shared Sub GetDocIDSouFile(ByVal strTypeid As String, ByVal stroid As String, ByVal strVer As String, ByRef souFileName As String, ByRef strExt As String)
    Dim strFileName As String
    Dim i As Integer
    Dim strSql As String
    Dim dbrConn As BaseDataReader
    ' The type id is used as the name of the table that holds per-version rows. The version goes
    ' through Val, so "2" and "2.0" both match version 2.
    strSql = "select filename from  " & strTypeid & " where oid='" & stroid & "' and version=" & Val(strVer)
    dbrConn = New BaseDataReader(strSql)
    If dbrConn.Read Then
      strFileName = Trim(dbrConn.Item("filename").ToString)
    Else
      strFileName = ""
    End If
    ' Splits at the last dot: "a.b.txt" gives strExt "txt" and leaves souFileName as the full
    ' "a.b.txt". A name without a dot, or a missing row, clears both outputs.
    i = InStrRev(strFileName, ".")
    If i = 0 Then
      souFileName = ""
      strExt = ""
    Else
      souFileName = strFileName
      strExt = Mid(strFileName, i + 1)
    End If
    dbrConn.Close()
  End Sub
#End Region

#Region " 获取文档属性  "
  ''' <summary>
  ''' 获取文档属性
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDocProperty() As Collection
    ' Builds a fixed list of six column descriptors for the part-to-document link columns. Every
    ' alias comes from resources except the first, which is a fixed text. The order of the Add
    ' calls is the order callers see.
    Dim colProp As New Collection
    Dim objClsProp As ClassProperty

    objClsProp = New ClassProperty
    objClsProp.Name = "docid"
    objClsProp.PdmAlias = "图档内部流水号"
    colProp.Add(objClsProp)

    objClsProp = New ClassProperty
    objClsProp.Name = "EvvovoObjectId"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_imgdocumentid")
    colProp.Add(objClsProp)

    objClsProp = New ClassProperty
    objClsProp.Name = "docversion"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_rev")
    colProp.Add(objClsProp)

    objClsProp = New ClassProperty
    objClsProp.Name = "docname"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_name")
    colProp.Add(objClsProp)

    objClsProp = New ClassProperty
    objClsProp.Name = "typename"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("M_imgdoctype")
    colProp.Add(objClsProp)

    objClsProp = New ClassProperty
    objClsProp.Name = "doccreater"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_founder")
    colProp.Add(objClsProp)

    Return colProp
  End Function

#End Region

#Region " 获取所有属性  "
  Public Shared Function GetAllProperty() As ColProperties
    Dim objAllProp As New ColProperties
    Dim colCache As New Collection
    Dim objClsProp As ClassProperty
    Dim sql As String
    Dim dbr As BaseDataReader
    ' Collects every property defined on any document type whose attr value has bit 1 clear, after
    ' a leading "oid" entry. DISTINCT applies to the prop and name pair, so the same prop with
    ' different names on different types can still arrive twice; colCache keeps only the first
    ' one.
    sql = "SELECT DISTINCT c.Prop AS prop, c.Name AS name FROM pdmdoctype   b ,ClassProps c  where b.oid=c.class and  ((c.attr band 1)<>1)"
    dbr = New BaseDataReader(sql)
    objClsProp = New ClassProperty
    objClsProp.Name = "oid"
    objClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_imgdocumentid")
    objAllProp.Add(objClsProp)
    Do While dbr.Read
      objClsProp = New ClassProperty
      objClsProp.Name = CStr(dbr.Item("prop")).Trim
      objClsProp.PdmAlias = CStr(dbr.Item("name")).Trim
      ' Collection.Contains checks keys, which is why the name is also passed as the key on Add.
      If Not colCache.Contains(objClsProp.Name) Then
        colCache.Add(objClsProp.Name, objClsProp.Name)
        objAllProp.Add(objClsProp)
      End If
    Loop
    dbr.Close()
    Return objAllProp
  End Function
#End Region

#Region " 判断文档是否已经注册  "
  ''' <summary>
  ''' 判断文档是否已经注册
  ''' </summary>
  ''' <param name="docOid">文档id</param>
  ''' <returns>true图档已注册ScanDocNew</returns>
  ''' <remarks></remarks>
  Public Shared Function DocIsExisted(ByVal docOid As String) As Boolean
    Dim isExited As Boolean
    Dim strSql As String
    Dim dbrConn As BaseDataReader
    ' True when any master row has this id, whatever its type or status.
    strSql = "select oid from pdmdocmaster where oid='" & docOid & "'"
    dbrConn = New BaseDataReader(strSql)
    If dbrConn.HasRows = False Then
      isExited = False
    Else
      isExited = True
    End If
    dbrConn.Close()
    Return isExited
  End Function
#End Region

#Region " 获得文档的最新版本  "
  ''' <summary>
  ''' 获得文档的最新版本
  ''' </summary>
  ''' <param name="docID">文档id</param>
  ''' <param name="bExist">是否已经注册</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDocNewVer(ByVal docID As String, Optional ByRef bExist As Boolean = True) As Integer
    ' Returns the master record's currevision. When no row exists, bExist becomes False and 1 is
    ' returned, so a new document starts at version 1.
    Dim strSql As String = "select currevision from pdmdocmaster where oid='" & docID & "'"
    Dim rcNewVer As Object
    Dim newVer As Integer
    rcNewVer = AccessDatabase.ExecuteScalar(strSql)
    If IsNothing(rcNewVer) Then
      bExist = False
      newVer = 1
    Else
      bExist = True
      newVer = CInt(rcNewVer)
    End If
    Return newVer
  End Function
#End Region
#Region "获取文件的所有版本"
  ''' <summary>
  ''' 获取文件的所有版本
  ''' </summary>
  ''' <param name="docId">图档id</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDocAllVer(ByVal docId As String, ByVal clsId As String) As BaseDataSet
    Dim strSql As String
    Dim bds As BaseDataSet
    ' clsId is the type table name; rows come newest version first, in a data set whose table is
    ' named "doc".
    strSql = "select * from " & clsId & "  where oid = '" & docId & "' order by version desc"
    bds = New BaseDataSet("doc")
    bds.DbSelectFullSql(strSql, BaseDataSet.SelectType.Search)
    Return bds
  End Function
#End Region

#Region " 检查部件是否使用此文档  "
  ''' <summary>
  ''' 检查部件是否使用此文档
  ''' </summary>
  ''' <param name="docOid">文档ID</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function IsPartUsed(ByVal docOid As String) As Boolean
    Dim IsUsed As Boolean
    Dim strSql As String
    Dim dbrConn As BaseDataReader

    ' Any link in PartToDoc counts, for any document version and any view type.
    strSql = "select partid from PartToDoc where docid='" & docOid & "'"
    dbrConn = New BaseDataReader(strSql)

    If Not dbrConn.HasRows Then '如果没有相关部件 
      IsUsed = False
    Else
      IsUsed = True
    End If
    dbrConn.Close()

    Return IsUsed
  End Function
#End Region

#Region " 文档关联部件  "
  ''' <summary>
  ''' 文档关联部件
  ''' </summary>
  ''' <param name="docOid"></param>
  ''' <returns></returns>
  ''' <remarks>返回结果 {partID,partVer,partName,DoVer}</remarks>
  Public Shared Function GetUsedPart(ByVal docOid As String, ByVal viewtypeValue As Integer) As Collection
    Dim sql As String
    Dim strPartProp() As String
    Dim objReader As BaseDataReader

    Dim colPartFile As New Collection


    ' Joins links to part revisions for every version of the document in the given view. Each
    ' element is a four-string array: object id, part version, document name, document version.
    sql = "select p.EvvovoObjectId,d.partversion,d.docName,d.docVersion From parttodoc d ,partrevision p where d.partid = p.id and d.partversion = p.version and  d.docid='" & docOid & "' and d.viewtype=" & viewtypeValue
    objReader = New BaseDataReader(sql)

    Do While objReader.Read
      strPartProp = {objReader.Item("EvvovoObjectId").ToString, objReader.Item("partversion").ToString, objReader.Item("docName").ToString, objReader.Item("DocVersion").ToString}
      colPartFile.Add(strPartProp)
    Loop

    objReader.Close()

    Return colPartFile
  End Function
#End Region

#Region " 文档关联部件  "
  ''' <summary>
  ''' 文档关联部件
  ''' </summary>
  ''' <param name="docOid"></param>
  ''' <param name="docVer"></param>
  ''' <returns></returns>
  ''' <remarks>返回结果 {partID,partVer,partType}</remarks>
  Public Shared Function GetUsedPart(ByVal docOid As String, ByVal docVer As String) As Collection
    ' Defaults to view type 1.
    Return GetUsedPart(docOid, docVer, 1)
  End Function
  Public Shared Function GetUsedPart(ByVal docOid As String, ByVal docVer As String, ByVal viewtypeValue As Integer) As Collection
    Dim sql As String
    Dim strPartProp() As String
    Dim objReader As BaseDataReader
    Dim colPartFile As New Collection
    ' Unlike the overload above, this one filters by document version and returns arrays of part
    ' id, part version and part type, highest part version first. docVer is joined in unquoted, so
    ' it must be numeric text.
    sql = "select p.id,p.type,d.partversion  From parttodoc d ,partrevision p where d.partid = p.id and d.partversion = p.version and  d.docid='" & docOid & "' and d.docversion = " & docVer & "  and d.viewtype=" & viewtypeValue & " order by p.version desc"

    objReader = New BaseDataReader(sql)
    Do While objReader.Read
      strPartProp = {objReader.Item("id").ToString, objReader.Item("partversion").ToString, objReader.Item("type").ToString}
      colPartFile.Add(strPartProp)
    Loop
    objReader.Close()
    Return colPartFile
  End Function

#End Region

#Region " 获得关联文档  "
  Public Shared Function GetRelationDocs(ByVal docOid As String, ByVal docVer As Integer, ByVal viewtypeValue As Integer) As Collection
    Dim strSql As String
    Dim reader As BaseDataReader
    Dim Creader As BaseDataReader
    Dim colDocs As New Collection
    Dim Doc As Collection

    ' Finds sibling documents: for each part linked to this document version in the view, every
    ' other document linked to the same part version in that view. The sibling query does not
    ' filter on document version, so every linked version of a sibling appears, and a sibling
    ' shared by several parts appears once per part. Each element is a keyed collection with "id",
    ' "ver" and "typeName".
    strSql = "select partid,partversion from PartToDoc where docid='" & docOid & "' and docversion = " & docVer & " and viewtype=" & viewtypeValue
    reader = New BaseDataReader(strSql)

    While reader.Read
      strSql = "select docid,docversion,typename from parttodoc where " & "partid='" & CStr(reader("partid")) & "' and partversion=" & CStr(reader("partversion")) & " and docid <> '" & docOid & "' and viewtype=" & viewtypeValue
      Creader = New BaseDataReader(strSql)
      If Creader.HasRows = True Then
        While Creader.Read
          Doc = New Collection
          Doc.Add(Trim(Creader.Item("docid").ToString), "id")
          Doc.Add(Trim(Creader.Item("docversion").ToString), "ver")
          Doc.Add(Trim(Creader.Item("typename").ToString), "typeName")

          colDocs.Add(Doc)
        End While
        Creader.Close()
      End If
    End While
    reader.Close()
    Return colDocs
  End Function
#End Region

#Region "  获取关联的系统文档 "
  Public Shared Function GetRelatedSystemDoc(ByVal objID As String, ByVal intVer As Integer, ByVal clsid As String, ByVal clsname As String) As Collection
    Dim strSql As String
    Dim dbrConn As BaseDataReader
    Dim colAllDoc As New Collection
    Dim strDoc() As String
    ' Starts with the documents related to the given object through pdmrelationship, matched on
    ' target id, version and type name.
    strSql = "select oid, name,soutypename as doctype, creater, createtime from pdmrelationship,pdmdocmaster where target='" & objID & "' and tarver=" & intVer & " and tartypename='" & clsname & "' and source=oid"

    ' With workflow enabled, documents issued for the object through putoutinfo are added with
    ' UNION ALL, so a document reached both ways appears twice. Parts match objtype 'part' and a
    ' department text taken from resources; other classes match the class id, objtype 'doc' and a
    ' fixed department literal. objver is compared as text here, while tarver above is compared as
    ' a number.
    If Define.g_FunctionConfig.HasWorkFlow Then
      If LCase(clsid) = "partmaster" Then '部件按当时设置的部分条件发放
        strSql = strSql & " union all select oid, name,doctype, creater, createtime from putoutinfo,pdmdocmaster where " & "objid='" & objID & "' and " & "objver='" & intVer & "' and " & "objtype='part' and " & "departmentid='" & ResourceComm.GetResourceInfo("M_Give") & "'" & " and id=oid"
      Else
        strSql = strSql & " union all select oid, name,doctype, creater, createtime from putoutinfo,pdmdocmaster where " & "objid='" & objID & "' and " & "objver='" & intVer & "' and " & "objtypeid='" & clsid & "' and " & "objtype='doc' and " & "departmentid='发放' and id=oid"
      End If
    End If
    dbrConn = New BaseDataReader(strSql)
    ' Each element is a string array of oid, name, document type, creater and createtime.
    Do While dbrConn.Read
      strDoc = New String() {dbrConn.Item("oid").ToString, dbrConn.Item("name").ToString, dbrConn.Item("DocType").ToString, dbrConn.Item("Creater").ToString, dbrConn.Item("createtime").ToString}
      colAllDoc.Add(strDoc)
    Loop
    dbrConn.Close()
    Return colAllDoc
  End Function
#End Region

#Region " 清除文档装配  "
  ''' <summary>
  ''' 清除文档装配
  ''' </summary>
  ''' <param name="superDocid"></param>
  ''' <param name="SuperDocVer"></param>
  ''' <param name="docTypeid"></param>
  ''' <remarks></remarks>
  Public Shared Sub ClearDocAssembly(ByVal superDocid As String, ByVal SuperDocVer As String, ByVal docTypeid As String)
    Dim strSql As String
    Dim dbrConn As BaseDataReader

    ' Deletes every assembly child of one parent version and type. The select only decides whether
    ' the delete runs at all, so an absent parent costs one read and no write.
    strSql = "select * from swdocassembly where superdocoid='" & superDocid & "' and superdocver='" & SuperDocVer & "' and doctypeid='" & docTypeid & "'"

    dbrConn = New BaseDataReader(strSql)

    If dbrConn.HasRows Then
      dbrConn.Close()
      strSql = "delete from SWdocAssembly where " & " superdocoid='" & superDocid & "' and superdocver='" & SuperDocVer & "' and doctypeid='" & docTypeid & "'"
      AccessDatabase.ExecuteNonQuery(strSql)
    Else
      dbrConn.Close()
    End If
  End Sub
#End Region

#Region " 插入文档装配  "
  ''' <summary>
  ''' 插入文档装配
  ''' </summary>
  ''' <param name="superDocid"></param>
  ''' <param name="superDocVer"></param>
  ''' <param name="subDocID"></param>
  ''' <param name="subDocVer"></param>
  ''' <param name="docTypeid"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function SaveDocAssembly(ByVal superDocid As String, ByVal superDocVer As String, ByVal subDocID As String, ByVal subDocVer As String, ByVal docTypeid As String) As Boolean
    Dim strSql As String
    Dim dbrConn As BaseDataReader

    Try
      ' A row with the same parent, child and type already present returns True without a second
      ' insert. Versions are stored and compared as quoted text in this table.
      strSql = "select * from swdocassembly where " & "superdocoid='" & superDocid & "' and " & "superdocver='" & superDocVer & "' and " & "subdocoid='" & subDocID & "' and " & "subdocver='" & subDocVer & "' and " & "doctypeid='" & docTypeid & "'"
      dbrConn = New BaseDataReader(strSql)
      If dbrConn.HasRows Then '已经加入
        dbrConn.Close()
        Return True
      Else
        dbrConn.Close()
        strSql = "insert into SWDocAssembly " & "(superdocoid,superdocver,subdocoid,subdocver,doctypeid) values('" & superDocid & "','" & superDocVer & "','" & subDocID & "','" & subDocVer & "','" & docTypeid & "')"

        AccessDatabase.ExecuteNonQuery(strSql)
        Return True
      End If
    Catch ex As Exception
      ' Any database error returns False, with no further detail for the caller.
      Return False
    End Try
  End Function
#End Region

#Region " 指定目录下产生最新的模板   "
  Public Shared Function FormFileDownLoadFromDB(ByVal strOid As String, ByVal strVer As String, ByVal strTypeid As String, ByVal strDir As String, Optional ByRef strFile As String = "") As Boolean
    ' Produces a filled form for one document version. It downloads the type's template into
    ' strDir, renames it after the document id, then writes each form-mapped attribute value into
    ' it through the office signing routines. strFile returns the output path. It returns False
    ' with a message when no folder is given, the type has no template, the template download
    ' fails, or any step throws.
    Dim oAttr() As PDMGlobal.pdmDict
    Dim strOld() As String
    Dim objValue As Object
    Dim strOutFile As String
    Dim isRepeat, flagSign As Boolean
    Dim strSourceFile As String
    Dim strNewName, strNewFile As String
    Dim IloopRepeat, IloopCol, k, iLoopOld As Integer
    Dim gridname As String
    Dim strGridValue As String
    Dim objPdmDocs As PdmDocFactories
    Dim Value As String
    Dim strDataType, strOutDir As String
    Dim strSql As String
    Dim dbrConn As BaseDataReader

    Try
      k = 0
      ' strOld remembers the grid names already written. Slot 0 stays Nothing and k counts the
      ' used slots, so the first grid goes into slot 1.
      ReDim Preserve strOld(0)
      isRepeat = True
      '检查目标目录是否存在
      If strDir = "" Then
        MsgBox(ResourceComm.GetResourceInfo("M_PSelectOutputPath"), MsgBoxStyle.Information)
        Return False
      Else
        strOutDir = Trim(strDir)
      End If

      ' The value "none" from the type registry means the type has no template; that case ends in
      ' the message in the Else branch.
      strSourceFile = Define.g_DocType.GetTypeTemplate(strTypeid)
      If strSourceFile <> "none" Then

        ' 把模板文件下载到本地目录
        Brl.FileService.FileLoadFromDB.File_DownLoadFromDB(strTypeid & "__template", strNewFile, strOutDir, "1111")
        If strNewFile = "" Then
          MsgBox(ResourceComm.GetResourceInfo("M_SLdFailSa"), MsgBoxStyle.Information)
          Return False
        End If

        ' Loads this id and version's attribute values from the type table into objPdmDocs, which
        ' supplies the values, data types and grid names used below.
        objPdmDocs = New PdmDocFactories
        objPdmDocs.ClsId = strTypeid
        objPdmDocs.ClassName = Define.g_DocType.GetTypeName(strTypeid)
        objPdmDocs.ClassprosInitialize("")
        objPdmDocs.GetObjWhere("oid='" & strOid & "' and version='" & strVer & "'", False)

        ' With an id, the template is copied to strDir\ plus the oid plus the last four characters
        ' of the downloaded name, and the download is deleted: "C:\tmp\x.doc" with oid "D1"
        ' becomes strDir\D1.doc. Without an id, the downloaded file is filled in place.
        If strOid <> "" Then
          strOutDir = strOutDir & IIf(Microsoft.VisualBasic.Right((strOutDir), 1) = "\", "", "\").ToString
          strOutFile = strOutDir & strOid & Microsoft.VisualBasic.Right((strNewFile), 4)
          strFile = strOutFile
          My.Computer.FileSystem.CopyFile(strNewFile, strOutFile, True)
          My.Computer.FileSystem.DeleteFile(strNewFile)
        Else
          strOutFile = strNewFile
          strFile = strOutFile

        End If

        ' Only attributes with a non-empty system name and type "11" are written, each matched to
        ' its loaded value by system name.
        If Brl.Common.BrlCommFunc.NewInitPDMDict(strTypeid, oAttr, True, "", True, False) Then
          For IloopCol = 1 To UBound(oAttr)
            If oAttr(IloopCol).systemName <> "" And oAttr(IloopCol).type.ToString.Trim = "11" Then
              For IloopRepeat = 1 To objPdmDocs.Count
                If objPdmDocs(IloopRepeat).Name = oAttr(IloopCol).systemName Then
                  gridname = Trim(objPdmDocs(oAttr(IloopCol).systemName).GridName)
                  ' An attribute that belongs to a grid is written as a whole column: every row's
                  ' value from the table named type id & grid name, each followed by "<$$>".
                  ' isRepeat is passed as True only for the first column met from each grid, and
                  ' as False for later columns of the same grid.
                  If gridname <> "" Then
                    isRepeat = True
                    For iLoopOld = 0 To strOld.Length - 1
                      If strOld(iLoopOld) = gridname Then
                        isRepeat = False
                        Exit For
                      End If
                    Next
                    If isRepeat Then '还没有插入过此明细表
                      k = k + 1
                      ReDim Preserve strOld(k)
                      strOld(k) = gridname
                    End If
                    '得到明细表的每行的属性组成放入宏需要的格式
                    strSql = "select " & oAttr(IloopCol).systemName & " from " & strTypeid & gridname & " where oid = '" & strOid & "'"
                    dbrConn = New BaseDataReader(strSql)
                    strGridValue = ""
                    While dbrConn.Read
                      strGridValue = strGridValue & (CStr(dbrConn.Item(oAttr(IloopCol).systemName))) & "<$$>"
                    End While
                    Call Evvovo.FenmeNo.BRL.OfficeSign.SignProcess.OfficeFormGridSignForNet(strOutFile, isRepeat, strGridValue, oAttr(IloopCol).customerName, strNewName, objValue, False)
                  Else
                    ' Plain attributes: DBNull or Nothing become "", dates are reformatted to
                    ' yyyy-MM-dd, and booleans map "1" to "√" and anything else to "×". OfficeSign
                    ' then writes the value into the field named by customerName.
                    If Not IsDBNull(objPdmDocs.Item(oAttr(IloopCol).systemName).Value) And objPdmDocs.Item(oAttr(IloopCol).systemName).Value Is Nothing = False Then
                      Value = Trim(CStr(objPdmDocs.Item(oAttr(IloopCol).systemName).Value))
                    Else
                      Value = ""
                    End If
                    strDataType = Trim(objPdmDocs.Item(oAttr(IloopCol).systemName).DataType)
                    If strDataType = "datetime" Then Value = VB6.Format(Value, "yyyy-MM-dd")
                    If strDataType = "bool" Then
                      If Value = "1" Then
                        Value = "√"
                      Else
                        Value = "×"
                      End If
                    End If
                    flagSign = True
                    Call Evvovo.FenmeNo.BRL.OfficeSign.SignProcess.OfficeSign(strOutFile, Value, oAttr(IloopCol).customerName, strNewName, objValue, False)
                  End If
                End If
              Next
            End If
          Next
          ' After all attributes, one more call with an empty value, the field name "@@@@@" and
          ' True as its last argument; every earlier call passed False there.
          Call Evvovo.FenmeNo.BRL.OfficeSign.SignProcess.OfficeSign(strOutFile, "", "@@@@@", strNewName, objValue, True)
        End If
      Else '如果没有模板
        MsgBox(ResourceComm.GetResourceInfo("M_TTypeNRS"), MsgBoxStyle.Information)
        Return False
      End If
      Return True
    Catch ex As Exception
      ' Any exception shows the output-failure text followed by the exception message.
      MsgBox(ResourceComm.GetResourceInfo("M_OutputFailure") & ex.Message, MsgBoxStyle.OkOnly)
      Return False
    End Try
  End Function

#End Region

#Region " 获得网格数据  "
  Public Shared Function GetGridData(ByVal docTypeId As String, ByVal gridName As String, ByVal oid As String) As BaseDataSet
    Dim sql As String
    Dim bds As BaseDataSet
    ' Grid rows live in a table named by joining the type id and the grid name: type "T1" with
    ' grid "G" reads table "T1G", filtered by document id.
    sql = "select * from " & docTypeId & gridName & " where oid = '" & oid & "'"
    bds = New BaseDataSet(docTypeId & gridName)
    bds.DbSelectFullSql(sql, BaseDataSet.SelectType.Search)
    Return bds
  End Function

#End Region

#Region " 删除文档的所有网格  "
  ''' <summary>
  ''' 删除文档的所有网格
  ''' </summary>
  ''' <param name="docTypeId"></param>
  ''' <param name="gridName"></param>
  ''' <param name="oid"></param>
  ''' <remarks></remarks>
  Public Shared Sub DeleteGridData(ByVal docTypeId As String, ByVal gridName As String, ByVal oid As String)
    Dim slqDelete As String
    ' Removes every row of the grid for this document id; grid tables are keyed by oid alone, so
    ' no version is involved.
    slqDelete = "delete from " & docTypeId & gridName & " where oid = '" & oid & "'"
    AccessDatabase.ExecuteNonQuery(slqDelete)
  End Sub

#End Region

#Region " 插入所有的网格数据  "
  ''' <summary>
  ''' 插入所有的网格数据
  ''' </summary>
  ''' <param name="docTypeId"></param>
  ''' <param name="gridName"></param>
  ''' <param name="oid"></param>
  ''' <param name="insertValue"></param>
  ''' <param name="columnsValue"></param>
  ''' <remarks></remarks>
  Public Shared Sub InsertGridData(ByVal docTypeId As String, ByVal gridName As String, ByVal oid As String, ByVal insertValue As String, ByVal columnsValue As String)
    Dim sqlInsert As String
    ' columnsValue and insertValue must each start with a comma. For example, columnsValue
    ' ",qty,name" with insertValue ",3,'x'" builds insert into T1G(oid,qty,name) values
    ' ('D1',3,'x').
    sqlInsert = "insert into " & docTypeId & gridName & "(oid" & columnsValue & ") values ('" & oid & "'" & insertValue & ")"
    AccessDatabase.ExecuteNonQuery(sqlInsert)
  End Sub

#End Region

#Region " 获得范围的附件 "
  Public Shared Function GetAttachFile(ByVal oid As String, ByVal version As String, ByVal docTypeId As String) As Collection
    Dim strDisk As String
    Dim colAttachFile As New Collection
    Dim attachInfo() As String
    Dim oReader As BaseDataReader
    Dim sql As String

    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If

    If strDisk = "pdmBinVault" Then
      ' In the database vault, the attachments are the binaryfiles rows of this revision whose
      ' filename begins with oid & "__attachfile"; each element holds the stored filename and the
      ' original name.
      sql = "select filename,orgname from binaryfiles where filename like '" & oid & "__attachfile%' and docrevision='" & version & "'"
      oReader = New BaseDataReader(sql)

      While oReader.Read
        attachInfo = {CStr(oReader.Item("filename")).ToString, CStr(oReader.Item("orgname")).ToString}

        colAttachFile.Add(attachInfo)
      End While

      oReader.Close()
    Else
      Dim strTemp() As String
      If Brl.FileService.FtpCommfunc.GetDetailFile(docTypeId, oid, strDisk, version, strTemp, "", "") Then

      End If
    End If
    Return colAttachFile
  End Function
#End Region

#Region " 更新文档的另存为  "

  Public Shared Sub UpdateBinaryFiles(ByVal oid As String, ByVal newOid As String, ByVal version As String, ByVal docTypeId As String)
    Dim strSql, strDisk As String
    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If
    ' Renames the stored file of one revision to the new id, so its content follows a save-as.
    ' Other vaults are left untouched.
    If strDisk = "pdmBinVault" Then
      strSql = "update binaryfiles set filename='" & newOid & "' where filename='" & oid & "' and docrevision='" & version & "'"
      AccessDatabase.ExecuteNonQuery(strSql)
    End If
  End Sub
#End Region

#Region " 删除文档的所有二进制文件  "
  Public Shared Sub DeleteBinaryFiles(ByVal oid As String, ByVal version As String, ByVal docTypeId As String)
    Dim strSql, strDisk As String
    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If
    ' Removes the stored main file of one revision: a binaryfiles row in the database vault, or
    ' the FTP file through DelFtpFile otherwise. Only the row named exactly oid is deleted, not
    ' drawings or attachments.
    If strDisk = "pdmBinVault" Then
      strSql = "delete from binaryfiles where filename='" & oid & "'and docrevision='" & version & "'"
      AccessDatabase.ExecuteNonQuery(strSql)
    Else
      Brl.FileService.FtpCommfunc.DelFtpFile(strDisk, docTypeId, oid, version)
    End If
  End Sub
#End Region

#Region " 获取文档的文件类型  "
  ''' <summary>
  ''' 获取文档的文件类型
  ''' </summary>
  ''' <param name="strTypeid"></param>
  ''' <param name="stroid"></param>
  ''' <param name="strVer"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDocFiletype(ByVal strTypeid As String, ByVal stroid As String, ByVal strVer As String) As String
    Dim strFiletype As String
    Dim dbrConn As BaseDataReader
    Dim strSql As String
    ' strVer is joined in unquoted. A missing row or a NULL filetype gives "".
    strSql = "select filetype from  " & strTypeid & " where oid='" & stroid & "' and version=" & strVer
    dbrConn = New BaseDataReader(strSql)
    If dbrConn.Read Then
      strFiletype = Trim(IIf(IsDBNull(dbrConn.Item("filetype")), "", dbrConn.Item("filetype")).ToString)
    Else
      strFiletype = ""
    End If
    dbrConn.Close()
    Return strFiletype
  End Function
#End Region

#Region " 获得对象数目  "
  Public Shared Function GetDocNumber() As Integer
    Dim intCount As Integer
    Dim strSql As String
    ' Counts every master row. COUNT always yields exactly one row, which is why the result of
    ' Read is not checked.
    strSql = "select count(oid) from pdmdocmaster"
    Dim dbr As New BaseDataReader(strSql)
    dbr.Read()
    intCount = CType(dbr(0), Integer)
    dbr.Close()
    Return intCount
  End Function
#End Region

#Region " 获得文件定制属性  "
  Public Shared Function GetCustomProp(ByVal objRev As PdmDocFactories) As String
    Dim strProp As String
    Dim Attr As PdmDocFactory
    strProp = ""
    ' Joins alias:value pairs of the non-predefined attributes, skipping "name", separated by ";";
    ' DBNull values become empty. Color=red and Size=NULL give "Color:red;Size:" once the trailing
    ' ";" is cut.
    For Each Attr In objRev
      ' GoTo jumps straight to Next, skipping the predefined check for "name".
      If Attr.Name = "name" Then GoTo NextAttr
      If Not Attr.IsPredefined() Then
        strProp = strProp & Attr.PdmAlias & ":" & CStr(IIf(IsDBNull((Attr.Value)), "", Attr.Value)) & ";"
      End If
NextAttr:
    Next
    If strProp.Length > 0 Then
      strProp = Mid(strProp, 1, strProp.Length - 1)
    End If
    Return strProp
  End Function
#End Region

#Region " 获得标记文件信息  "
  Public Shared Function GetMarkFileInfo(ByVal wkfInsId As String, ByVal docTypeId As String, ByVal docId As String) As Collection
    Dim sql As String
    Dim obr As BaseDataReader
    Dim markFileName As String
    Dim pos As Integer
    Dim colMarkFile As New Collection

    ' Mark files are binaryfiles rows at revision "9999" whose name contains the workflow instance
    ' id and, later on, the type id, "@" and the document id.
    sql = "select filename from BinaryFiles where filename like '%" & wkfInsId & "%" & docTypeId & "@" & docId & "%' and docrevision='9999'"
    obr = New BaseDataReader(sql)

    While obr.Read
      markFileName = Trim(CStr(obr.Item("filename")))

      ' Keeps the part of each name before the first type id & "@": "abcT1@D9" with type "T1"
      ' gives "abc".
      pos = InStr(markFileName, docTypeId + "@")

      colMarkFile.Add(Mid(markFileName, 1, pos - 1))
    End While
    obr.Close()

    Return colMarkFile
  End Function

#End Region

#Region " 清除文档下的文档  "
  Public Shared Sub ClearDocToDoc(ByVal superOid As String, ByVal superVer As Integer, ByVal superTypeId As String)
    Dim sqlDeleteDocToDoc As String
    ' Deletes every child link of one parent version and type in the document-to-document table.
    sqlDeleteDocToDoc = "delete from FenmeNoDocToDoc where superdocid='" & superOid & "'and superdocVer=" & superVer & " and " & "superdoctype='" & superTypeId & "'"

    AccessDatabase.ExecuteNonQuery(sqlDeleteDocToDoc)
  End Sub
#End Region

#Region " 插入一个文档到文档的关系  "
  Public Shared Function NewDocToDoc(ByVal superOid As String, ByVal superVer As Integer, ByVal superTypeId As String, ByVal subOid As String, ByVal subVer As Integer, ByVal subTypeId As String) As Boolean
    Dim sqlInsert As String
    Try
      ' Inserts without checking for an existing row, unlike SaveDocAssembly; versions are numbers
      ' in this table. Any database error returns False.
      sqlInsert = "insert into FenmeNoDocToDoc (superdocid,superdocver,superdoctype,subdocid,subdocver,subdoctype) values('" & superOid & "'," & superVer & ",'" & superTypeId & "','" & subOid & "'," & subVer & ",'" & subTypeId & "')"
      AccessDatabase.ExecuteNonQuery(sqlInsert)
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function
#End Region

#Region " 文档下文档  "
  ''' <summary>
  ''' 文档下文档
  ''' </summary>
  ''' <param name="superOid"></param>
  ''' <param name="superVer"></param>
  ''' <param name="superTypeId"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetDocToDoc(ByVal superOid As String, ByVal superVer As Integer, ByVal superTypeId As String) As Collection
    Dim sql As String
    Dim strObject() As String
    Dim objReader As BaseDataReader
    ' Children are joined to their master rows, so a child without a master row is dropped. Each
    ' element is sub id, sub version, name, document type, creater, sub type and object id.
    sql = "select subdocid,subdocver,name,doctype,creater,subdoctype,EvvovoObjectId  from FenmeNoDocToDoc,pdmdocmaster  where subdocid=oid and superdocid='" & superOid & "' and superdocver=" & superVer & " and superdoctype='" & superTypeId & "'"
    objReader = New BaseDataReader(sql)
    Dim colObject As New Collection
    Do While objReader.Read
      strObject = {objReader.Item("subdocid").ToString, objReader.Item("subdocver").ToString, objReader.Item("name").ToString, objReader.Item("doctype").ToString, objReader.Item("creater").ToString, objReader.Item("subdoctype").ToString, objReader.Item("EvvovoObjectId").ToString}
      colObject.Add(strObject)
    Loop
    objReader.Close()
    Return colObject
  End Function
#End Region

#Region " 文档的所有使用对象  "
  ''' <summary>
  ''' 文档的所有使用对象
  ''' </summary>
  ''' <param name="subOid"></param>
  ''' <param name="subVer"></param>
  ''' <param name="subTypeId"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetUsedDocToDoc(ByVal subOid As String, ByVal subVer As Integer, ByVal subTypeId As String) As Collection
    Dim sql As String
    Dim superOid, superVer, superTypeId As String
    Dim strObject() As String
    Dim colObject As New Collection
    Dim bds As BaseDataSet
    Dim i As Integer
    Dim objReader As BaseDataReader

    ' Lists the parents of one child version and type; a parent can be a document or a part.
    sql = "select superdocid,superdocver,superdoctype from FenmeNoDocToDoc where subdocid='" & subOid & "' and subdocver=" & subVer & " and subdoctype='" & subTypeId & "'"
    bds = New BaseDataSet("FenmeNoDocToDoc")
    bds.DbSelectFullSql(sql, BaseDataSet.SelectType.Search)

    ' The data set is walked with CurrentDataRow and MoveNext, one step for each record counted.
    For i = 0 To bds.RecordCount - 1
      superOid = CStr(bds.CurrentDataRow("superdocid"))
      superVer = CStr(bds.CurrentDataRow("superdocver"))
      superTypeId = CStr(bds.CurrentDataRow("superdoctype"))

      ' A parent type known to the document type registry is read from the master table by id; any
      ' other type is read as a part revision by id and version. Both queries alias their type
      ' column as typename, so each element has the same seven-string shape as in GetDocToDoc.
      If Define.g_DocType.GetTypeName(superTypeId) <> "" Then
        sql = "select name,creater,doctype typename,EvvovoObjectId from pdmdocmaster where oid= '" & superOid & "'"
      Else
        sql = "select name,creater,type typename,EvvovoObjectId from partrevision where id= '" & superOid & "' and version = " & Val(superVer)
      End If

      objReader = New BaseDataReader(sql)
      Do While objReader.Read
        strObject = {superOid, superVer, objReader.Item("name").ToString, objReader.Item("typename").ToString, objReader.Item("creater").ToString, superTypeId, objReader.Item("EvvovoObjectId").ToString}
        colObject.Add(strObject)
      Loop
      objReader.Close()

      bds.MoveNext()
    Next

    Return colObject
  End Function
#End Region

#Region " 判断文档是否已上级  "
  Public Shared Function IsDocUsed(ByVal docId As String, ByVal docTypeId As String, ByRef superDoc As String) As Boolean
    Dim strSql As String
    Dim dbrConn As BaseDataReader
    ' Checks every version of the child. Parent ids are appended to the ByRef superDoc, each
    ' followed by two spaces; the caller's existing text stays in front, so pass an empty string
    ' to get a clean list.
    strSql = "select distinct superdocid  from FenmeNoDocToDoc  where " & " subdocid='" & docId & "' and subdoctype='" & docTypeId & "'"

    dbrConn = New BaseDataReader(strSql)

    IsDocUsed = False

    Do While dbrConn.Read
      superDoc = superDoc & dbrConn.Item("superdocid").ToString & "  "
      IsDocUsed = True
    Loop
    dbrConn.Close()

  End Function
#End Region

#Region " 获得原始文件  "
  ''' <summary>
  ''' 获得原始文件
  ''' </summary>
  ''' <param name="oid"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetSouceFile(ByVal oid As String, ByVal version As Integer) As Collection
    ' Overload without a type id, which resolves to the database vault.
    Return GetSouceFile(oid, version, "")
  End Function

  Public Shared Function GetSouceFile(ByVal oid As String, ByVal version As Integer, ByVal docTypeId As String) As Collection
    Dim sql, strDisk As String
    Dim strObject() As String
    If docTypeId = "" Then
      strDisk = "pdmBinVault"
    Else
      strDisk = Define.g_DocType.GetTypeDataVault(docTypeId)
    End If
    If strDisk = "" Then
      strDisk = "pdmBinVault"
    End If
    Dim colObject As New Collection
    Dim objReader As BaseDataReader
    ' Database vault: at most one element, holding filename, original name, size (or "" when
    ' NULL), version and docTypeId.
    If strDisk = "pdmBinVault" Then
      sql = "select filename,orgname,filesize  from binaryfiles  where filename='" & oid & "' and docrevision='" & version & "'"
      objReader = New BaseDataReader(sql)
      If objReader.Read Then
        strObject = {CStr(objReader.Item("filename")).ToString, CStr(objReader.Item("orgname")).ToString, IIf(IsDBNull(objReader.Item("filesize")), "", objReader.Item("filesize")).ToString, CStr(version), docTypeId}
        colObject.Add(strObject)
      End If
      objReader.Close()
    Else
      Dim lp As Integer
      Dim strTemp() As String
      '原始文件
      If Brl.FileService.FtpCommfunc.GetDetailFile(docTypeId, oid, strDisk, version, strTemp, "", "") Then
        For lp = 0 To UBound(strTemp)
          strObject = New String(2) {}
          strObject(0) = Split(strTemp(lp), "$_@")(0)
          strObject(1) = Split(strTemp(lp), "$_@")(2)
          strObject(1) = Left(strObject(1), Len(strObject(1)) - 4)
          strObject(2) = ""
          colObject.Add(strObject)
        Next
      End If

      '浏览版
      If Brl.FileService.FtpCommfunc.GetDetailFile(docTypeId, oid & "_drw", strDisk, version, strTemp, "", "") Then
        For lp = 0 To UBound(strTemp)
          strObject = New String(2) {}
          strObject(0) = Split(strTemp(lp), "$_@")(0)
          strObject(1) = Split(strTemp(lp), "$_@")(2)
          strObject(1) = Left(strObject(1), Len(strObject(1)) - 4)
          strObject(2) = ""
          colObject.Add(strObject)
        Next
      End If

    End If

    Return colObject
  End Function
#End Region

#Region " 文档 "
  ''' <summary>
  ''' 文档
  ''' </summary>
  ''' <param name="id">文档ID</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetEvvovoObjectId(ByVal id As String) As String
    Dim sql As String
    Dim s As String = ""
    Dim dr As BaseDataReader
    ' Returns the object id and the name joined by a comma, for example "P-01,Bracket", or "" when
    ' no master row exists.
    sql = "select EvvovoObjectId,name from pdmdocmaster where oid='" & id & "'"

    dr = New BaseDataReader(sql)
    If dr.HasRows Then
      dr.Read()

      s = CStr(dr(0)) & "," & CStr(dr(1))

    End If
    dr.Close()
    Return s
  End Function
#End Region

#Region " 克隆文档下的部件  "
  Public Shared Sub ClonePartDoc(ByVal docId As String, ByVal newDocId As String, ByVal docTypeId As String, ByVal docVer As String)
    Dim customProperty As New ColProperties
    Dim oClsProp As ClassProperty
    Dim strSql As String
    Dim i, k As Integer
    Dim bds As BaseDataSet
    Dim colValue, colCustomProperty As New Collection
    Dim whereCommand As String

    ' Copies the stored file of revision docVer under the new id at revision 1, keeping the
    ' original name, content and size.
    strSql = "insert into binaryfiles " _
        & "(filename,orgName,content,docRevision,fileSize) " _
        & "select '" & newDocId & "',orgname,content,1,filesize  " _
        & "from binaryfiles where filename = '" & docId & "' and docRevision='" & docVer & "'"

    AccessDatabase.ExecuteNonQuery(strSql)

    ' Copies the master row under the new id with currevision reset to 1 and createtime set to the
    ' server's current time; holder, status and the other columns carry over unchanged.
    strSql = "insert into  pdmdocmaster " _
        & "(oid,name,doctype,currevision,remark,createtime," _
        & "lastmodifytime,status,holder,securitylevel,filename,creater,AllCustomProp,EvvovoObjectId) " _
        & "select '" & newDocId & "',name,doctype,1,remark,getdate(),lastmodifytime,status," _
        & "holder,securitylevel,filename,creater,allcustomprop,EvvovoObjectId from pdmdocmaster " _
        & "where oid = '" & docId & "'"

    AccessDatabase.ExecuteNonQuery(strSql)

    ' When DatabaseType is "sql" the id is compared directly; otherwise both sides are
    ' upper-cased, so the lookup ignores case.
    If AccessDatabase.DatabaseType = "sql" Then
      whereCommand = "where oid='" & docId & "'"
    Else
      whereCommand = "where upper(oid)='" & UCase(docId) & "'"
    End If
    bds = New BaseDataSet(docTypeId)
    bds.DbSelect(whereCommand, BaseDataSet.SelectType.Search)

    ' The type's user-defined properties, except "name", are collected together with their values
    ' from the current row of the type-table selection. colCustomProperty and colValue stay
    ' index-aligned, and the value loop below depends on that.
    customProperty.ClsId = docTypeId
    customProperty.ClassprosInitialize()
    For Each oClsProp In customProperty
      If oClsProp.IsUserDefine AndAlso LCase(oClsProp.Name) <> "name" Then
        colCustomProperty.Add(oClsProp)
        colValue.Add(Trim(IIf(IsDBNull(bds.CurrentDataRow.Item(oClsProp.Name)), "", bds.CurrentDataRow.Item(oClsProp.Name)).ToString))
      End If
    Next
    customProperty.SetNull()

    k = 1
    ' The column list is the fixed columns, then the collected properties in order, then creater
    ' and createtime; the values are appended below in that same order.
    whereCommand = "insert into " & docTypeId & "(oid,version,name,filename,securitylevel,status,filetype,EvvovoObjectId,"
    For Each oClsProp In colCustomProperty
      whereCommand = whereCommand & oClsProp.Name & ","
    Next
    whereCommand = whereCommand & "creater,createtime) values('"
    ' The new row is version 1. The fixed columns take the source row's values, with DBNull turned
    ' into empty text.
    strSql = whereCommand _
        & newDocId & "',1,'" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("name")), "", bds.CurrentDataRow.Item("name")).ToString) & "','" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("filename")), "", bds.CurrentDataRow.Item("filename")).ToString) & "','" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("securitylevel")), "", bds.CurrentDataRow.Item("securitylevel")).ToString) & "','" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("status")), "", bds.CurrentDataRow.Item("status")).ToString) & "','" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("filetype")), "", bds.CurrentDataRow.Item("filetype")).ToString) & "','" _
        & Trim(IIf(IsDBNull(bds.CurrentDataRow.Item("EvvovoObjectId")), "", bds.CurrentDataRow.Item("EvvovoObjectId")).ToString) & "'"

    ' char and varchar values are quoted, datetime values are wrapped in cdate(), and any other
    ' type is inserted bare; an empty value becomes null in every case.
    For i = 1 To colCustomProperty.Count
      oClsProp = colCustomProperty(i)
      If oClsProp.DataType = "char" Or oClsProp.DataType = "varchar" Then
        If colValue.Item(i).ToString <> "" Then
          strSql = strSql & ",'" & colValue.Item(i).ToString & "'"
        Else
          strSql = strSql & ",null"
        End If
      ElseIf oClsProp.DataType = "datetime" Then
        If colValue.Item(i).ToString <> "" Then
          strSql = strSql & ",cdate('" & colValue.Item(i).ToString & "')"
        Else
          strSql = strSql & ",null"
        End If
      Else
        If colValue.Item(i).ToString <> "" Then
          strSql = strSql & "," & colValue.Item(i).ToString
        Else
          strSql = strSql & ",null"
        End If
      End If
    Next

    ' creater is set to the current user, not the source document's creator. createtime comes from
    ' now() when DatabaseType is "sql" and from sysdate otherwise.
    strSql = strSql & ",'" & Define.g_PdmSystem.CurUser & "'"
    If AccessDatabase.DatabaseType = "sql" Then
      strSql = strSql & ",now())"
    Else
      strSql = strSql & ",sysdate)"
    End If
    AccessDatabase.ExecuteNonQuery(strSql)

  End Sub

#End Region

#Region "获得prdfolder的自定义属性（prdid为iffolder中定义的ID)"
  Public Shared Function GetPrdCustomProperty(ByVal prdId As String) As String
    ' Reads allcustomprop, which is selected first so that column 0 holds it, for a folder whose
    ' foldertype is above zero. prdId is joined in unquoted, so it must be numeric text. A missing
    ' row gives "".
    Dim strSql As String = "select allcustomprop,* from prdfolder where  folder_id=" & prdId & " and foldertype>0"
    Dim reader As BaseDataReader = New BaseDataReader(strSql)
    If reader.Read = True Then
      GetPrdCustomProperty = reader.Item(0).ToString
    Else
      GetPrdCustomProperty = ""
    End If
    reader.Close()
  End Function
#End Region
End Class
