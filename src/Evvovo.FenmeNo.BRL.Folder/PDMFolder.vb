' Manages a folder tree stored in prdfolder, where each row points to its parent through super_id
' and root rows use super_id 0, together with object placements in pdmfolder, per-role rights in
' FenmeNoFolderPower and object classes in FenmeNoFolderDocType. An instance is bound to a folder
' status through FolderType, which several tree queries filter on and which CreateFolder writes
' into pdmstatus, so callers set it before reading or creating folders. Creating a folder inserts
' its row and then copies rights and classes from a parent or source folder. Deleting walks the
' tree depth first, removing contained parts and documents before child folders and the folder's
' own rows. Search methods either fill a per-user FenmeNoSearchResult table from an expanded
' folder view or query directly, and return each hit as a 17-slot string array. A socket held in a
' field sends full-text requests to the application server, and a parallel group of methods
' maintains default folders in FenmeNoDefaultFolder.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports System.Runtime.InteropServices
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Encrypt
Public Class PDMFolder
    ''' <summary>
    ''' Decodes the reply bytes in FullTxtSearch; the outgoing request is encoded as ASCII instead,
    ''' so only the reply path uses this code page.
    ''' </summary>
    Private myEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("gb2312")
    ''' <summary>
    ''' Backing store for FolderType. CreateFolder writes it into pdmstatus, and GetSubFolder,
    ''' GetRootFolderId and the default-folder methods filter on it, so a new instance works with
    ''' status 0 until it is set.
    ''' </summary>
    Private m_folderType As Integer
    ''' <summary>
    ''' Created on the first FullTxtSearch and recreated whenever it reports not connected;
    ''' StopFullTxtSearch shuts it down but leaves the reference in place.
    ''' </summary>
    Public m_socketSender As System.Net.Sockets.Socket

    ''' <summary>
    ''' Lets a value sit inside a single-quoted SQL literal by doubling each apostrophe, e.g. O'Neil
    ''' becomes O''Neil; Nothing becomes an empty string. Numeric ids in this class are concatenated
    ''' without it.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function


#Region "文件夹基本操作"
    ''' <summary>
    ''' Selects the pdmstatus value this instance works with; set it before GetSubFolder,
    ''' GetRootFolderId or CreateFolder, since each reads m_folderType at call time.
    ''' </summary>
    Public Property FolderType() As Integer
        Get
            Return m_folderType
        End Get
        Set(ByVal Value As Integer)
            m_folderType = Value
        End Set
    End Property
    ''' <summary>
    ''' 获得指定文件夹的下一级文件夹
    ''' </summary>
    ''' <param name="superId">指定的父文件夹(Id)</param>
    ''' <returns>指定的文件夹下的所有文件夹(Collection)</returns>
    ''' <remarks>用Id来反映父文件夹，是为了区分每一个文件夹</remarks>
    Public Function GetSubFolder(ByVal superId As Integer) As Collection
        Dim folder() As String
        Dim retCol As New Collection
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim strSql As String
        ' Returns only direct children that have the instance's pdmstatus, sorted by name. Each
        ' entry is a four-slot array of id, name, folder type and product folder id, with a
        ' database null product folder id turned into an empty string.
        strSql = "select folder_id,folder_name,folderType,productFolderId from prdfolder where " _
                 & " super_id=" & superId _
                 & " And pdmstatus = " & m_folderType _
                 & " order by folder_name"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        While dr.Read()
            ' ReDim gives each row a fresh array; without it every Collection entry would refer to
            ' the same array and show the last row's values.
            ReDim folder(3)
            folder(0) = dr("folder_id")
            folder(1) = dr("folder_name")
            folder(2) = dr("folderType").ToString
            folder(3) = IIf(IsDBNull(dr("productFolderId")), "", dr("productFolderId")).ToString
            retCol.Add(folder)
        End While
        dr.Close()
        Return retCol
    End Function
    ''' <summary>
    ''' 获得指定文件夹的上一级文件夹Id
    ''' </summary>
    ''' <param name="folderId">指定的文件夹Id</param>
    ''' <returns>上一级文件夹Id</returns>
    Public Function GetSuperFolder(ByVal folderId As String) As String
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim Ret As String
        ' folderId is concatenated as given, so callers pass numeric text.
        strSQL = "select super_id from prdfolder where " _
                 & " folder_id=" & folderId
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.Read() Then
            Ret = dr("super_id").ToString
        End If
        dr.Close()
        ' When no row matches, Ret is never assigned and Nothing is returned; VB string comparison
        ' treats Nothing as equal to an empty string, which GetAbsolutePath relies on to end its
        ' walk.
        Return Ret
    End Function
    ''' <summary>
    ''' 获取根文件夹ID
    ''' </summary>
    ''' <param name="folderName">文件夹名称</param>
    ''' <param name="bCreateFolder">文件夹如不存在,是否创建(True:创建，False不创建)</param>
    ''' <returns>文件夹Id</returns>
    Public Function GetRootFolderId(ByVal folderName As String, Optional ByVal bCreateFolder As Boolean = True) As Integer
        Dim folderId As Integer
        Dim sql As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' A root is a row with super_id 0 whose name and pdmstatus match; the name is compared
        ' exactly here, unlike the upper-cased comparison in IsFolderExist.
        sql = "select folder_id from prdfolder where folder_name='" & SqlText(folderName) & "' and super_id=0 and pdmstatus=" & m_folderType
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sql)
        If dr.Read() Then
            folderId = dr("folder_id")
        Else
            ' When the root is missing and creation is allowed, it is made through the
            ' four-argument CreateFolder, so it also copies any rights and object classes stored
            ' under folder id 0. With bCreateFolder False the result is 0, and AddSuperFolderRight
            ' passes False so its root check never creates a folder.
            If bCreateFolder = True Then
                folderId = CreateFolder(folderName, 0, 0, "")
            Else
                folderId = 0
            End If
        End If
        dr.Close()
        Return folderId
    End Function
    ''' <summary>
    ''' 增加文件夹
    ''' </summary>
    ''' <param name="folderName">文件夹名称</param>
    ''' <param name="superId">所属文件夹Id</param>
    ''' <param name="folderType">文件夹种类（0：目录文件夹，1：产品文件夹）</param>
    ''' <returns>新增文件夹Id</returns>
    Public Function CreateFolder(ByVal folderName As String, ByVal superId As Integer, ByVal folderType As Integer, ByVal productFolderId As String) As Integer
        '默认新增的文件夹需要继承上级文件夹的权限
        Return CreateFolder(folderName, superId, folderType, productFolderId, True)
    End Function
    ''' <summary>
    ''' Runs every statement on one transaction over its own connection. The transaction is
    ''' committed only after the folder row, the product folder link, the copied rights and the
    ''' optional copied object classes are all written, and the new id is returned.
    ''' </summary>
    Public Function CreateFolder(ByVal folderName As String, ByVal superId As Integer, ByVal folderType As Integer, ByVal productFolderId As String, ByVal isInheritObjectClassRight As Boolean) As Integer
        Dim strSQL As String
        Dim objRet As Object
        Dim objId As Integer, iRet As Integer

        Dim MyCon As System.Data.Common.DbConnection = DEL.Common.AccessDatabase.CreateConnection
        MyCon.Open()
        Dim nestedTran As System.Data.Common.DbTransaction = MyCon.BeginTransaction()

        ' Both database branches compute the id the same way, as the current maximum folder_id
        ' plus one, e.g. a maximum of 41 gives 42. The maximum is read on the same transaction as
        ' the insert that uses it.
        If DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            strSQL = "select max(folder_id) from prdfolder"
            objRet = DEL.Common.AccessDatabase.ExecuteScalar(strSQL, nestedTran)
            If IsNothing(objRet) = False Then
                objId = CInt(objRet) + 1
                ' A non-empty productFolderId is inserted as a bare number, so it must be numeric
                ' text; an empty string leaves the column out of the insert.
                If productFolderId = "" Then
                    strSQL = "insert into prdfolder (folder_id, folder_name,super_id,creator,create_time,pdmstatus,folderType) values (" _
                                 & objId & ",'" _
                                 & SqlText(folderName) & "'," _
                                 & superId & ",'" _
                                 & Define.g_PdmSystem.CurUser & "','" _
                                 & DelCommFunc.DatNow() & "'," _
                                 & m_folderType & "," _
                                 & folderType & ")"
                Else
                    strSQL = "insert into prdfolder (folder_id, folder_name,super_id,creator,create_time,pdmstatus,folderType,productFolderId) values (" _
                                 & objId & ",'" _
                                 & SqlText(folderName) & "'," _
                                 & superId & ",'" _
                                 & Define.g_PdmSystem.CurUser & "','" _
                                 & DelCommFunc.DatNow() & "'," _
                                 & m_folderType & "," _
                                 & folderType & "," _
                                 & productFolderId _
                                 & ")"
                End If
            End If
        Else
            strSQL = "select max(folder_id) from prdfolder"
            objRet = DEL.Common.AccessDatabase.ExecuteScalar(strSQL, nestedTran)
            If IsNothing(objRet) = False Then
                objId = CInt(objRet) + 1
                If productFolderId = "" Then
                    strSQL = "insert into prdfolder (folder_id, folder_name,super_id,creator,create_time,pdmstatus,folderType) values (" _
                                 & objId & ",'" _
                                 & SqlText(folderName) & "'," _
                                 & superId & ",'" _
                                 & Define.g_PdmSystem.CurUser & "','" _
                                 & DelCommFunc.DatNow() & "'," _
                                 & m_folderType & "," _
                                 & folderType & _
                                 ")"
                Else
                    strSQL = "insert into prdfolder (folder_id, folder_name,super_id,creator,create_time,pdmstatus,folderType,productFolderId) values (" _
                                 & objId & ",'" _
                                 & SqlText(folderName) & "'," _
                                 & superId & ",'" _
                                 & Define.g_PdmSystem.CurUser & "','" _
                                 & DelCommFunc.DatNow() & "'," _
                                 & m_folderType & "," _
                                 & folderType & "," _
                                 & productFolderId & _
                                 ")"
                End If
            End If
        End If

        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL, nestedTran)

        ' Both branches yield the id that was computed before the insert.
        If DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            iRet = objId
        Else
            iRet = objId
        End If

        ' A product folder (folderType above 0) points productFolderId at its own id. The row is
        ' found by name and parent, so a sibling with the same name under the same parent is
        ' updated as well.
        If folderType > 0 Then
            strSQL = "update  prdfolder set productFolderid=" & iRet & " where folder_name='" & SqlText(folderName) _
                      & "' and super_id = " & superId
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL, nestedTran)
        End If

        '创建文件夹时，根据上级文件夹选项自动添加一条上级文件夹所对应的角色权限
        strSQL = "insert into FenmeNoFolderPower (pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
         & " select pdmroleid," & iRet & ",pdmpower,pdmroles from FenmeNoFolderPower where pdmfolderid=" & superId
        ' Copies every rights row of the parent to the new id, so the child starts with the
        ' parent's role rights; under a root (superId 0) it copies the rows stored under folder id
        ' 0.
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL, nestedTran)
        '根据系统配置信息，决定是否需要把上级对象分类的权限加入到新增的文件夹中
        If isInheritObjectClassRight = True Then
            ' Object classes are copied from the parent only when the caller asks; the
            ' four-argument overload always passes True.
            strSQL = "insert into FenmeNoFolderDocType(FolderID,DocTypeID,pdmRemark) " _
                 & "select " & iRet & ",doctypeid,pdmremark from FenmeNoFolderDocType " _
                 & " where folderid=" & superId
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL, nestedTran)
        End If
        ' The commit has to come before the connection is closed, otherwise the inserts above
        ' would not be kept.
        nestedTran.Commit()
        nestedTran.Dispose()
        MyCon.Close()
        Return iRet
    End Function

    ''' <summary>
    ''' 增加文件夹
    ''' </summary>
    ''' <param name="folderName">文件夹名称</param>
    ''' <param name="superId">所属文件夹Id</param>
    ''' <param name="folderType">文件夹种类（0：目录文件夹，1：产品文件夹）</param>
    ''' <returns>新增文件夹Id</returns>
    ''' <remarks>SQL版未通过商品文件夹属性方式测试</remarks>
    Public Function CreateFolder(ByVal folderName As String, ByVal superId As Integer, ByVal folderType As Integer, ByVal productFolderId As String, ByVal isInheritObjectClassRight As Boolean, ByVal propertyObj As PdmDocFactories) As Integer
        ' Uses createType "1", so rights come from the parent, and copyFolderId 0, which that mode
        ' does not read.
        Return CreateFolder(folderName, superId, folderType, productFolderId, isInheritObjectClassRight, propertyObj, "1", 0)
    End Function
    ''' <summary>
    ''' Builds one insert whose column list and value list come from two passes over propertyObj
    ''' with the same filter, so each value lines up with its column. It then reads the new id back,
    ''' sets productFolderId, copies rights from the parent (createType "1"), from copyFolderId
    ''' (createType "2") or not at all, and optionally copies object classes.
    ''' </summary>
    Public Function CreateFolder(ByVal folderName As String, ByVal superId As Integer, ByVal folderType As Integer, ByVal productFolderId As String, ByVal isInheritObjectClassRight As Boolean, ByVal propertyObj As PdmDocFactories, ByVal createType As String, ByVal copyFolderId As Integer) As Integer
        Dim strSQL As String = ""
        Dim allcustomprop As String = ""
        Dim objId As Integer
        Dim objRet As Object
        Dim cls As PdmDocFactory


        ' Opened here and committed at the end of the Try block; the statements in between are
        ' issued without a transaction argument.
        DEL.Common.AccessDatabase.StartGlobalTransaction()
        Try
            strSQL = "insert into prdfolder (folder_id,folder_name,super_id,creator,create_time,pdmstatus,folderType,"
            For Each cls In propertyObj
                ' Only user-defined properties plus CorrelativePartId and InitializeCode become
                ' columns, so each such property Name must match a prdfolder column.
                If cls.IsUserDefine Or cls.Name = "CorrelativePartId" Or cls.Name = "InitializeCode" Then
                    strSQL = strSQL + cls.Name + ","
                End If
            Next
            ' The id comes from select max(folder_id)+1 over prdfolder inside the same statement.
            ' creator and create_time are taken from the property set, not from the current user
            ' and clock as in the five-argument overload.
            strSQL = strSQL & "AllCustomProp) select max(folder_id)+1, '" _
                 & SqlText(folderName) & "'," _
                 & superId & ",'" _
                 & SqlText(CType(propertyObj("creator").Value, String)) & "','" _
                 & SqlText(CType(propertyObj("create_time").Value, String)) & "'," _
                 & m_folderType & "," _
                 & folderType
            For Each cls In propertyObj
                If cls.IsUserDefine Or cls.Name = "CorrelativePartId" Or cls.Name = "InitializeCode" Then
                    ' Every value is written as a quoted string whatever the column's data type,
                    ' unlike ModifyFolder, which chooses the form per type.
                    strSQL = strSQL & ",'" & SqlText(CType(cls.Value, String)) & "'"
                    ' allcustomprop gathers alias:value pairs separated by semicolons. For
                    ' example, aliases Size and Color with values 10 and red give
                    ' Size:10;Color:red once the trailing semicolon is cut below. The keyword
                    ' searches match their terms against this text.
                    allcustomprop = allcustomprop & cls.PdmAlias & ":" & CType(cls.Value, String) & ";"
                End If
            Next

            ' Mid keeps all but the last character and so removes the final semicolon; it is
            ' skipped when no property qualified.
            If allcustomprop.Length > 0 Then
                allcustomprop = Mid(allcustomprop, 1, allcustomprop.Length - 1)
            End If
            strSQL = strSQL & ",'" & SqlText(allcustomprop) & "' from prdfolder"

            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            ' The new id is read back by name and parent; if that pair is not unique, the first id
            ' returned is used.
            strSQL = "select folder_id from prdfolder where folder_name='" & SqlText(folderName) & "' and super_id = " & superId
            objRet = DEL.Common.AccessDatabase.ExecuteScalar(strSQL)
            objId = CInt(objRet)
            ' folderType above 0 makes the folder its own product folder. Otherwise a non-empty
            ' productFolderId is attached, and an empty one leaves the column as inserted.
            If folderType > 0 Then
                strSQL = "update  prdfolder set productFolderid=" & objId & " where folder_name='" & SqlText(folderName) _
                          & "' and super_id = " & superId
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            ElseIf productFolderId <> "" Then
                strSQL = "update  prdfolder set productFolderid=" & productFolderId & " where folder_name='" & SqlText(folderName) _
                          & "' and super_id = " & superId
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            End If


            ' Any createType other than "1" or "2" copies no rights rows at all.
            If createType = "1" Then
                '创建文件夹时，根据上级文件夹选项自动添加一条上级文件夹所对应的角色权限
                strSQL = "insert into FenmeNoFolderPower (pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
                 & " select pdmroleid," & objId & ",pdmpower,pdmroles from FenmeNoFolderPower where pdmfolderid=" & superId
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)

            ElseIf createType = "2" Then

                '根据复制的文件夹选项自动添加一条复制文件夹所对应的角色权限
                strSQL = "insert into FenmeNoFolderPower (pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
                 & " select pdmroleid," & objId & ",pdmpower,pdmroles from FenmeNoFolderPower where pdmfolderid=" & copyFolderId
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)

            End If

            '根据系统配置信息，决定是否需要把上级对象分类的权限加入到新增的文件夹中
            If isInheritObjectClassRight = True Then
                strSQL = "insert into FenmeNoFolderDocType(FolderID,DocTypeID,pdmRemark) " _
                     & "select " & objId & ",doctypeid,pdmremark from FenmeNoFolderDocType " _
                     & " where folderid=" & superId
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            End If

            DEL.Common.AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            Throw ex
        End Try

        Return objId
    End Function
    ''' <summary>
    ''' Changes only folder_name; allcustomprop and the product folder link stay as they were.
    ''' Returns True whenever no exception is thrown.
    ''' </summary>
    Public Function RenameFolder(ByVal folderId As Integer, ByVal folderName As String) As Boolean
        Dim strSQL As String

        strSQL = "update prdfolder set folder_name ='" & SqlText(folderName) _
                  & "' where folder_id = " & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Return True
    End Function
    ''' <summary>
    ''' 修改文件夹信息
    ''' </summary>
    ''' <param name="folderId">文件夹Id</param>
    ''' <param name="propertyObj">文件夹信息</param>
    Public Sub ModifyFolder(ByVal folderId As Integer, ByVal propertyObj As PdmDocFactories)
        Dim strSQL As String, strValue As String
        Dim allcustomprop As String = ""
        Dim usableEdit As Boolean = False
        Dim folderName As String
        Dim pro As PdmDocFactory
        ' One command object carries the parameters for properties that are neither text nor
        ' dates, while all other values are written as literals into its text.
        Dim cmd As System.Data.Common.DbCommand = DEL.Common.AccessDatabase.GetSqlStringCommand("")
        Try
            folderName = CType(propertyObj("folder_name").Value, String)

            strSQL = "update prdfolder set folder_name = '" _
                  & SqlText(folderName) & "',"
            For Each pro In propertyObj
                If pro.IsUserDefine Or pro.Name = "CorrelativePartId" Or pro.Name = "InitializeCode" Then
                    strSQL = strSQL & pro.Name & "="
                    strValue = CType(pro.Value, String)
                    ' char and varchar values go in as quoted literals; datetime values go in as a
                    ' quoted date, or null when empty; any other type goes in as a named parameter
                    ' @Name, or null when empty.
                    If pro.DataType = "char" Or pro.DataType = "varchar" Then
                        strSQL = strSQL & "'" & SqlText(strValue) & "',"
                    ElseIf pro.DataType = "datetime" Then
                        If strValue = "" Then
                            strSQL = strSQL & "null,"
                        Else
                            ' CType parses the string to Date, so text that is not a valid date
                            ' throws before any update runs.
                            strSQL = strSQL & "'" & CType(strValue, Date) & "',"
                        End If
                    Else
                        ' The placeholder and its parameter are added under the same condition, so
                        ' a parameter exists only for a non-empty value that references it. For
                        ' example, a property Weight with value 12 becomes Weight=@Weight bound to
                        ' the text 12.
                        strSQL = strSQL & IIf(strValue = "", "null", "@" & pro.Name).ToString & ","
                        If strValue <> "" Then DEL.Common.AccessDatabase.AddInParameter(cmd, "@" & pro.Name, DbType.String, CObj(strValue))
                    End If
                    allcustomprop = allcustomprop & pro.PdmAlias & ":" & CType(pro.Value, String) & ";"
                End If
            Next

            If allcustomprop.Length > 0 Then
                allcustomprop = Mid(allcustomprop, 1, allcustomprop.Length - 1)
            End If
            ' allcustomprop is rebuilt from the same properties, so keyword searches follow the
            ' new values.
            strSQL = strSQL & "allcustomprop = '" & SqlText(allcustomprop) _
                  & "' where folder_id = " & folderId
            cmd.CommandText = strSQL
            DEL.Common.AccessDatabase.ExecuteNonQuery(cmd)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '获取文件夹是否有下级文件夹
    Public Function IsHasSubFolder(ByVal superId As Integer) As Boolean
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        ' Looks at children of every pdmstatus, unlike GetSubFolder, so it can report True when
        ' GetSubFolder returns nothing for the current FolderType.
        strSQL = "select folder_id from prdfolder where " _
                      & " super_id=" & superId
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.HasRows Then
            dr.Close()
            Return True
        Else
            dr.Close()
            Return False
        End If

    End Function

    '目录是否存在
    Public Function IsFolderExist(ByVal superId As Integer, ByVal folderName As String, _
                                  Optional ByRef folderId As Integer = -1) As Boolean
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        IsFolderExist = False
        ' Both sides are upper-cased, so names that differ only in letter case count as the same
        ' folder, and status is not filtered. The first matching id goes to the ByRef folderId,
        ' which keeps its incoming value (-1 when omitted) if nothing matches.
        strSQL = "select folder_id from prdfolder where super_id = " & superId _
                  & " and upper(folder_name) = '" & SqlText(UCase(folderName)) & "'"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.Read Then
            IsFolderExist = True
            folderId = dr.Item(0)
        End If
        dr.Close()

    End Function
    '文件夹ID是否存在
    Public Function IsFolderExist2(ByVal folderId As Integer) As Boolean
        Dim strSQL As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        IsFolderExist2 = False
        ' HasRows alone decides the result; the row itself is never read.
        strSQL = "select folder_id from prdfolder where folder_id = " & folderId
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If sdr.HasRows Then
            IsFolderExist2 = True
        End If
        sdr.Close()
    End Function

    Public Function FolderTypeIsExist(ByVal type As Integer) As Boolean
        Dim strSQL As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader


        ' A count query always returns one row, so Read is called without a check. The count spans
        ' every status, and a count of zero leaves the function at its default False.
        strSQL = "select count(folder_id) from prdfolder where folderType = " & type
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        sdr.Read()
        If CInt(sdr(0)) > 0 Then
            FolderTypeIsExist = True
        End If
        sdr.Close()
    End Function

    ''' <summary>
    ''' 删除文件夹
    ''' </summary>
    ''' <param name="folderId">文件夹Id</param>
    ''' <returns>删除结果(True:成功，False:失败)</returns>
    Public Function DeleteFolder(ByVal folderId As Integer) As Boolean
        Dim classId As String, className As String
        Dim col As Collection
        Dim i As Integer
        Dim strSQL As String
        Dim obj As String
        Dim partLastVer As Integer, retMsg As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim oid As String
        '删除当前文件夹下所有的对象
        '如果对象还有他版本存在，则询问是删除一个版本，还是所有的版本？
        strSQL = "select f.goodsoid,f.goodsclsid,goodsclsname,p.EvvovoObjectId from pdmfolder f,partrevision p" _
                    & " where f.containerid='" & folderId & "'" _
                    & " and f.goodsclsid ='PartMaster' and f.goodsoid=p.id and f.goodsver = p.version" _
                    & " union" _
                    & " select f.goodsoid,f.goodsclsid,goodsclsname,p.EvvovoObjectId from pdmfolder f,pdmdocmaster p" _
                    & " where f.containerid='" & folderId & "'" _
                    & " and f.goodsclsid <>'PartMaster' and f.goodsoid=p.oid "
        ' The first half of the union picks parts placed in the folder at the exact version
        ' recorded in the placement; the second half picks every other class by document oid.
        ' EvvovoObjectId is fetched only to name the object in messages.
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        While dr.Read()
            obj = dr("goodsoid").ToString
            classId = dr("goodsclsid").ToString
            className = dr("goodsclsname").ToString
            oid = dr("EvvovoObjectId").ToString
            ' A part is deleted at the highest version that PartCommFunc reports. An empty message
            ' from DelPart means success and is logged; any other message stops the whole deletion
            ' with False.
            If LCase(classId) = "partmaster" Then
                partLastVer = PartCommFunc.GetPartMaxVer(obj)
                retMsg = PartCommFunc.DelPart(obj, partLastVer)
                If retMsg = "" Then
                    BrlCommFunc.SaveToLog(obj, obj, ResourceComm.GetResourceInfo("l"), _
                                       Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delpartallver"), True, "")
                Else
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_DelPart") & " 【" & oid & "】" & ResourceComm.GetResourceInfo("M_fail") & "，" & retMsg, MsgBoxStyle.Information)
                    ' Returning here leaves the objects already removed earlier in this loop
                    ' deleted, because the statements run one by one without a shared transaction.
                    Return False
                End If
            Else
                Dim pdmdoc As PdmDocMaster = New PdmDocMaster
                Dim docHolder As String
                ' A document that has a non-empty holder is refused before any delete is tried,
                ' and the method stops with False.
                docHolder = DocCommFunc.GetDocHolder(obj, className)
                If docHolder <> "" Then
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_delt") & " 【" & oid & "】" & ResourceComm.GetResourceInfo("M_FailTBeingDetected"), MsgBoxStyle.Information)
                    Return False
                End If
                If pdmdoc.Delete(obj, classId, className, "") Then
                    BrlCommFunc.SaveToLog(obj, obj, className, _
                                       Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_delimgdocallver"), True, "")
                Else
                    MsgBox(ResourceComm.GetResourceInfoReplace("M_delt") & " 【" & oid & "】" & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
                    Return False
                End If
            End If
        End While
        dr.Close()

        ' Child ids are collected into a Collection and the reader is closed before recursing, so
        ' each nested call opens its own reader; each id string is also its key.
        strSQL = "select folder_id from prdfolder where super_id = " & folderId
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.HasRows Then
            col = New Collection
            While dr.Read
                obj = CInt(dr.Item("folder_id"))
                col.Add(obj, obj)
            End While
            dr.Close()
            For i = 1 To col.Count
                obj = CInt(col.Item(i))
                ' Recursion is depth first: a failure anywhere below stops this level before its
                ' own rows are removed.
                If DeleteFolder(CInt(obj)) = False Then
                    Return False
                End If
            Next
        Else
            dr.Close()
        End If

        '删除当前文件夹
        strSQL = "delete from prdfolder where folder_id=" & folderId
        ' The folder row, its rights and its object classes are removed only after every contained
        ' object and subfolder is gone. For example, deleting folder 7 that has child 42 removes
        ' 42's objects and rows first, then 7's.
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        '删除此文件夹的权限
        strSQL = "delete from FenmeNoFolderPower where pdmfolderid=" & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        '删除此文件夹下挂接的对象分类
        strSQL = "delete from FenmeNoFolderDocType where folderid=" & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Return True
    End Function
#End Region
#Region "【文件夹权限设置】"
    '【文件夹权限设置】
    Public Function SetFolderRight(ByVal folderId As Integer, ByVal roleId As String, _
                                   ByVal intPower As Integer, Optional ByVal controlRoles As String = "") As Boolean
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim strSQL As String

        ' Acts as an upsert on the (role, folder) pair: inserts when missing, otherwise overwrites
        ' both the power value and the controlling roles text.
        strSQL = "select * from FenmeNoFolderPower where pdmroleid='" & SqlText(roleId) & "' and pdmfolderid=" & folderId
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If sdr.HasRows = False Then
            sdr.Close()
            strSQL = "insert into FenmeNoFolderPower(pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
                    & " values('" & SqlText(roleId) & "'," _
                    & folderId & "," _
                    & intPower & ",'" _
                    & SqlText(controlRoles) & "')"
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Else
            sdr.Close()
            strSQL = "update FenmeNoFolderPower set pdmpower=" & intPower _
                        & ",pdmroles='" & SqlText(controlRoles) _
                        & "' where pdmroleid='" & SqlText(roleId) & "'" _
                        & " and pdmfolderid=" & folderId
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        End If
    End Function
    '设置文件夹权限(在新建、复制目录时设置下级对象初始权限、用于目录管理中权限设置)
    Public Function SetFolderRight(ByVal folderIdCol As Collection, ByVal roleArray() As String, _
                                  ByVal intPower As Integer, ByVal rightType As String) As Boolean
        Dim i As Integer, j As Integer, folderId As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim strSQL As String = "", strRole As String = ""
        ' Applies one power value to every role in roleArray on every folder in folderIdCol and
        ' clears pdmroles each time; n folders and m roles give n*m select-then-write pairs.
        For j = 1 To folderIdCol.Count
            For i = 0 To UBound(roleArray)
                ' Each folder entry is text whose id starts at the eighth character, because the
                ' first seven characters are dropped; e.g. an entry ABCDEFG15 yields 15.
                folderId = Mid(folderIdCol(j), 8)
                If rightType = "1" Then  '角色权限
                    strRole = roleArray(i)
                ElseIf rightType = "2" Then '人员权限
                    ' Person rights share the table with role rights and are told apart by the
                    ' user___ prefix, which GetFolderUserPower also uses. With any other
                    ' rightType, strRole keeps its previous value.
                    strRole = "user___" & roleArray(i)
                End If
                strSQL = "select * from FenmeNoFolderPower " _
                                & "where pdmroleid='" & SqlText(strRole) & "'" _
                                & " and pdmfolderid=" & folderId
                sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
                If sdr.HasRows = False Then
                    strSQL = " insert into FenmeNoFolderPower(pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
                                    & " values('" & SqlText(strRole) & "'," _
                                    & folderId & "," _
                                    & intPower & ",'')"
                Else
                    strSQL = " update FenmeNoFolderPower set pdmpower=" & intPower _
                                    & ",pdmroles=''" _
                                    & " where pdmroleid='" & SqlText(strRole) & "'" _
                                     & " and pdmfolderid=" & folderId
                End If
                ' The reader is closed before the write, since the statement has already been
                ' chosen.
                sdr.Close()
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            Next
        Next
    End Function

    Public Sub AddSuperFolderRight(ByVal currentFolderId As String, ByVal roleId As String, ByVal power As Integer)
        Dim strSQL As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim superFolder As String
        Dim existPower As Integer

        ' Only the immediate parent is changed; the method does not walk further up the tree.
        superFolder = GetSuperFolder(currentFolderId)
        ' GetRootFolderId is called with creation turned off, so this check never creates a root;
        ' when the parent is that root, nothing is granted.
        If superFolder = CStr(GetRootFolderId(ResourceComm.GetResourceInfo("d"), False)) Then
            Exit Sub
        End If
        strSQL = "select pdmpower from FenmeNoFolderPower where pdmroleid='" & SqlText(roleId) & "'" _
                  & " and pdmfolderid=" & superFolder
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If sdr.HasRows = False Then
            sdr.Close()
            strSQL = "insert into FenmeNoFolderPower(pdmroleid,pdmfolderid,pdmpower,pdmroles) " _
                           & " values('" & SqlText(roleId) & "'," _
                           & superFolder & "," _
                           & power & ",'')"
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Else
            sdr.Read()
            existPower = sdr.Item("pdmpower")
            sdr.Close()
            ' Merges power as bits and writes only when a requested bit is missing. For example,
            ' existing 5 (binary 101) and requested 2 give 5 And 2 = 0, so 5 Or 2 = 7 is stored;
            ' existing 7 already holds 2 and is left alone. The update also clears pdmroles.
            If (existPower And power) <> power Then
                strSQL = "update FenmeNoFolderPower set pdmpower=" & (power Or existPower) _
                              & ",pdmroles='' where pdmroleid='" & SqlText(roleId) & "'" _
                              & " and pdmfolderid=" & superFolder
                DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            End If
        End If

    End Sub
    '清除对应文件夹的角色权限
    Public Function CancelFolderRight(ByVal folderId As Integer, ByVal roleId As String) As Boolean
        Dim strSQL As String

        CancelFolderRight = False
        ' Deleting a row that does not exist is not an error, so the result is True unless the
        ' delete throws.
        strSQL = "delete from FenmeNoFolderPower where pdmroleid='" & SqlText(roleId) & "' and pdmfolderid=" & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Fills FenmeNoSearchResult for the current user with matches from folderId and every folder
    ''' below it, then reads those rows back as 17-slot arrays. An empty searchObjectType searches
    ''' product folders, plain folders, parts and documents; "PartMaster" or "doc" limits the search
    ''' to that kind.
    ''' </summary>
    Public Function GetFolderSearchObject(ByVal folderId As Integer, ByVal searchString As String, ByVal searchObjectType As String) As Collection
        Try
            Dim objRecord As Collection = New Collection
            Dim fileField(12) As String
            'searchobjectType 为file 搜索目录下的目录 为partmaster，为doc
            Dim res As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet '记录集
            Dim fullsql As String
            Dim count As Integer
            Dim fieldFolderValue As String = ""
            Dim createtime As String
            Dim creater As String
            Dim doccustom As String = ""
            Dim searchSql As String = ""
            Dim SearchSqlObjectId As String = ""
            Dim SearchSqlobjectVersion As String = ""
            Dim SearchSqlobjectName As String = ""
            Dim searchSqlobjectCreater As String = ""
            Dim searchSqlobjectCreatetime As String = ""
            Dim searchSqlholder As String = ""
            Dim searchSqlAllcustomprop As String = ""


            '首先在文件夹展开视图中查询叶子节点为folderId的子节点
            StorageProcess.Sp_Folder_Expand(Define.g_PdmSystem.CurUser, folderId)
            '先删除查询结果表中所有记录
            DEL.Common.AccessDatabase.ExecuteNonQuery("delete from FenmeNoSearchResult" _
                                    & " where userid ='" & Define.g_PdmSystem.CurUser & "'", 0)
            '将查询条件中的丁号、图号字符串分割成数组
            Dim myArray() As String
            ' Sp_Folder_Expand above fills FenmeNoFolderExpandTemp for this user and leaf, and
            ' every insert below joins that table on f.leafid and f.userid, so it must run first.
            ' Clearing the user's old results beforehand keeps earlier searches from mixing in.
            Dim tempstring As String
            ' Terms are escaped first and then split on single spaces, and blank pieces from
            ' repeated spaces are skipped in each loop. Each term must appear in at least one
            ' field and every term must match, e.g. ab cd gives (folder_name like '%ab%' or
            ' creator like '%ab%' ...) and (... '%cd%' ...).
            myArray = Split(SqlText(searchString), " ")

            If searchObjectType = "" Then
                For count = 0 To UBound(myArray)
                    tempstring = Trim(myArray(count))
                    If tempstring = "" Then
                        Continue For
                    End If
                    fieldFolderValue = " folder_name like '%" & tempstring & "%'"
                    creater = " creator like '%" & tempstring & "%'"
                    createtime = " create_time like '%" & tempstring & "%'"
                    doccustom = " allcustomprop like '%" & tempstring & "%'"
                    searchSql = searchSql & "(" & fieldFolderValue & " or " & creater & " or " & createtime & " or " & doccustom & ") and "
                Next

                If searchSql.Length > 0 Then
                    ' Mid drops the trailing " and " (five characters) left by the last pass of
                    ' the loop.
                    searchSql = Mid(searchSql, 1, searchSql.Length - 5)
                End If

                ' Product folders take their type text from folderType.name and are tagged
                ' ProductFolder; the path comes from the expanded view's leafnamepath, and
                ' EvvovoObjectId repeats the folder name.
                fullsql = "insert into FenmeNoSearchResult(id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier)" _
                      & " select folder_id,NULL,name,folder_name,creator,create_time,NULL,'',allcustomprop,f.leafnamepath,'ProductFolder',0,'" & Define.g_PdmSystem.CurUser & "',f.folderid,folder_name,'0'" _
                      & " from prdfolder,folderType,FenmeNoFolderExpandTemp f where foldertype =id and folder_id=f.folderid and " _
                      & " f.leafid = '" & folderId & "' and f.userid = '" & Define.g_PdmSystem.CurUser & "' and ( " & searchSql & ")"
                DEL.Common.AccessDatabase.ExecuteNonQuery(fullsql, 0)

            End If


            ' A second pass rebuilds the same condition for plain folders (foldertype 0), which
            ' are tagged Folder and get a fixed type literal.
            If searchObjectType = "" Then
                searchSql = ""
                For count = 0 To UBound(myArray)
                    tempstring = Trim(myArray(count))
                    If tempstring = "" Then
                        Continue For
                    End If
                    fieldFolderValue = " folder_name like '%" & tempstring & "%'"
                    creater = " creator like '%" & tempstring & "%'"
                    createtime = " create_time like '%" & tempstring & "%'"
                    doccustom = " allcustomprop like '%" & tempstring & "%'"
                    searchSql = searchSql & "(" & fieldFolderValue & " or " & creater & " or " & createtime & " or " & doccustom & ") and "
                Next

                If searchSql.Length > 0 Then
                    searchSql = Mid(searchSql, 1, searchSql.Length - 5)
                End If

                fullsql = "insert into FenmeNoSearchResult(id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier)" _
                      & " select folder_id,NULL,'目录',folder_name,creator,create_time,NULL,'',allcustomprop,f.leafnamepath,'Folder',0,'" & Define.g_PdmSystem.CurUser & "',f.folderid,folder_name,'0'" _
                      & " from prdfolder,FenmeNoFolderExpandTemp f where foldertype=0 and folder_id=f.folderid and " _
                      & " f.leafid = '" & folderId & "' and f.userid = '" & Define.g_PdmSystem.CurUser & "' and ( " & searchSql & ")"
                DEL.Common.AccessDatabase.ExecuteNonQuery(fullsql, 0)

            End If


            If searchObjectType = "PartMaster" Or searchObjectType = "" Then
                SearchSqlObjectId = ""
                SearchSqlobjectVersion = ""
                SearchSqlobjectName = ""
                searchSqlobjectCreatetime = ""
                searchSqlholder = ""
                searchSqlAllcustomprop = ""
                searchSql = ""
                For count = 0 To UBound(myArray)
                    tempstring = Trim(myArray(count))
                    If tempstring = "" Then
                        Continue For
                    End If

                    ' Parts are matched on revision fields and on holder and allcustomprop from
                    ' pmaster.
                    SearchSqlObjectId = " r.EvvovoObjectId like '%" & tempstring & "%'"
                    SearchSqlobjectVersion = " r.version like '%" & tempstring & "%'"
                    SearchSqlobjectName = " r.name like '%" & tempstring & "%'"
                    searchSqlobjectCreater = " r.creater like '%" & tempstring & "%'"
                    searchSqlobjectCreatetime = " r.createtime like '%" & tempstring & "%'"
                    searchSqlholder = " m.holder like '%" & tempstring & "%'"
                    searchSqlAllcustomprop = " m.allcustomprop like '%" & tempstring & "%'"

                    searchSql = searchSql & "(" & SearchSqlObjectId & " or " & SearchSqlobjectVersion & " or " & SearchSqlobjectName & " or " & searchSqlobjectCreater & " or " & searchSqlobjectCreatetime & " or " & searchSqlholder & " or " & searchSqlAllcustomprop _
                                          & ") and "
                Next
                If searchSql.Length > 0 Then
                    searchSql = Mid(searchSql, 1, searchSql.Length - 5)
                End If

                ' Only the highest version of each part is inserted. containerid is text, so the
                ' view's folder id goes through trim(str()) before the comparison.
                fullsql = "insert into FenmeNoSearchResult(id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier)" _
                          & " select  p.goodsoid,r.version,r.type,r.name,r.creater,r.createtime,r.status,m.holder,m.allcustomprop,f.leafnamepath,p.goodsclsid,isshortcut,'" & Define.g_PdmSystem.CurUser & "',f.folderid,r.EvvovoObjectId,r.supplier" _
                          & " from pdmfolder p, partrevision r,pmaster m,FenmeNoFolderExpandTemp f" _
                          & " where p.containerid = trim(str(f.folderid)) and " _
                          & " f.leafid = '" & folderId & "' and f.userid = '" & Define.g_PdmSystem.CurUser & "' and p.goodsoid=r.id and p.goodsclsid='partmaster' " _
                          & " and m.id=r.id   and r.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid) and ( " & searchSql & ")"
                DEL.Common.AccessDatabase.ExecuteNonQuery(fullsql, 0)
            End If

            If searchObjectType = "doc" Or searchObjectType = "" Then
                SearchSqlObjectId = ""
                SearchSqlobjectVersion = ""
                SearchSqlobjectName = ""
                searchSqlobjectCreatetime = ""
                searchSqlholder = ""
                searchSqlAllcustomprop = ""
                searchSql = ""
                For count = 0 To UBound(myArray)
                    tempstring = Trim(myArray(count))
                    If tempstring = "" Then
                        Continue For
                    End If
                    ' Documents are matched on their own master fields and joined to pdmdoctype
                    ' for createsoft; the version comes from currevision rather than from a max
                    ' subquery.
                    SearchSqlObjectId = " d.EvvovoObjectId like '%" & tempstring & "%'"
                    SearchSqlobjectVersion = " d.currevision like '%" & tempstring & "%'"
                    SearchSqlobjectName = " d.name like '%" & tempstring & "%'"
                    searchSqlobjectCreater = " d.creater like '%" & tempstring & "%'"
                    searchSqlobjectCreatetime = " d.createtime like '%" & tempstring & "%'"
                    searchSqlholder = " d.holder like '%" & tempstring & "%'"
                    searchSqlAllcustomprop = " d.allcustomprop like '%" & tempstring & "%'"

                    searchSql = searchSql & "(" & SearchSqlObjectId & " or " & SearchSqlobjectVersion & " or " & SearchSqlobjectName & " or " & searchSqlobjectCreater & " or " & searchSqlobjectCreatetime & " or " & searchSqlholder & " or " & searchSqlAllcustomprop _
                                    & ") and "
                Next

                If searchSql.Length > 0 Then
                    searchSql = Mid(searchSql, 1, searchSql.Length - 5)
                End If


                fullsql = "insert into FenmeNoSearchResult(id,version,type,name,creater,createTime,status,holder,allcustomprop,folderPath,classid,isShortcut,userid,folderId,EvvovoObjectId,supplier,filename,createsoft)" _
                      & " select p.goodsoid,d.currevision,d.doctype,d.name,d.creater,d.createtime,d.status,d.holder,d.allcustomprop,f.leafnamepath,p.goodsclsid,isshortcut ,'" & Define.g_PdmSystem.CurUser & "',f.folderid,d.EvvovoObjectId,'0',d.filename,t.createsoft" _
                      & " from pdmfolder p, pdmdocmaster d,pdmdoctype t,FenmeNoFolderExpandTemp f" _
                      & " where p.containerid =trim(str(f.folderid)) and " _
                      & " f.leafid = '" & folderId & "' and f.userid = '" & Define.g_PdmSystem.CurUser & "' and p.goodsoid=d.oid and d.doctype = t.name and p.goodsclsid<>'partmaster' and" _
                      & " (" & searchSql & ")"
                DEL.Common.AccessDatabase.ExecuteNonQuery(fullsql, 0)
            End If


            ' Rows are read back for the current user only. Column positions follow the insert
            ' order, so column 12 (userid) is skipped and slots from 12 on read one column
            ' further.
            res = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet("FenmeNoSearchResult")
            res.DbSelect("where userid ='" & Define.g_PdmSystem.CurUser & "'", DEL.Common.Data.BaseDataSet.SelectType.All)
            For count = 0 To res.RecordCount - 1
                ' ReDim gives each record its own array. Slots: 0 id, 1 version, 2 type, 3 name, 4
                ' creator, 5 time, 6 status text, 7 holder, 8 custom props, 9 path, 10 class, 11
                ' shortcut, 12 folder id, 13 object id, 14 supplier, 15 file name, 16 create
                ' software.
                ReDim fileField(16)
                fileField(0) = Trim(res.CurrentDataRow()(0).ToString)
                fileField(1) = res.CurrentDataRow()(1).ToString
                fileField(2) = Trim(IIf(IsDBNull(res.CurrentDataRow()(2)), "", res.CurrentDataRow()(2).ToString))
                fileField(3) = Trim(IIf(IsDBNull(res.CurrentDataRow()(3)), "", res.CurrentDataRow()(3).ToString))
                fileField(4) = Trim(IIf(IsDBNull(res.CurrentDataRow()(4)), "", res.CurrentDataRow()(4).ToString))
                fileField(5) = Format(res.CurrentDataRow()(5), "yyyy-MM-dd HH:mm:ss")
                fileField(7) = Trim(IIf(IsDBNull(res.CurrentDataRow()(7)), "", res.CurrentDataRow()(7).ToString))
                fileField(8) = Trim(IIf(IsDBNull(res.CurrentDataRow()(8)), "", res.CurrentDataRow()(8).ToString))
                ' Stored folder paths use *#$& as the separator, which is turned back into
                ' backslashes here.
                fileField(9) = Trim(IIf(IsDBNull(res.CurrentDataRow()(9)), "", Replace(res.CurrentDataRow()(9).ToString, "*#$&", "\")))
                fileField(10) = Trim(IIf(IsDBNull(res.CurrentDataRow()(10)), "", res.CurrentDataRow()(10).ToString))
                ' Status codes differ by kind: a part with status 2 shows the C_checkout text, and
                ' any other object with status 1 does. Everything else, including a null document
                ' status, shows the M_effect text.
                If fileField(10) = "PartMaster" Then
                    fileField(6) = IIf(CShort(res.CurrentDataRow()(6)) = 2, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                Else
                    If IsDBNull(res.CurrentDataRow()(6)) Then
                        fileField(6) = ResourceComm.GetResourceInfo("M_effect").ToString
                    Else
                        fileField(6) = IIf(CShort(res.CurrentDataRow()(6)) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    End If
                End If
                fileField(11) = Trim(IIf(IsDBNull(res.CurrentDataRow()(11)), "0", res.CurrentDataRow()(11)).ToString)
                fileField(12) = res.CurrentDataRow()(13).ToString
                fileField(13) = Trim(IIf(IsDBNull(res.CurrentDataRow()(14)), "", res.CurrentDataRow()(14).ToString))
                fileField(14) = Trim(IIf(IsDBNull(res.CurrentDataRow()(15)), "0", res.CurrentDataRow()(15).ToString))
                fileField(15) = Trim(IIf(IsDBNull(res.CurrentDataRow()(16)), "", res.CurrentDataRow()(16).ToString))
                fileField(16) = Trim(IIf(IsDBNull(res.CurrentDataRow()(17)), "", res.CurrentDataRow()(17).ToString))
                objRecord.Add(fileField)
                res.MoveNext()
            Next
            Return objRecord
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs one direct query on folderId for the chosen kind and returns the same 17-slot layout as
    ''' GetFolderSearchObject, with slot 9 set to the folderPath argument. searchString is a
    ''' ready-made SQL condition appended with and, not a list of keywords. clsId narrows the class:
    ''' the M_ProductClsss text, the l text or pdmDocmaster mean every class of that kind, and any
    ''' other value filters by it.
    ''' </summary>
    Public Function GetFolderSearchObject2(ByVal folderId As Integer, ByVal searchString As String, ByVal folderPath As String, ByVal searchObjectType As String, ByVal clsId As String) As Collection

        Try
            Dim objRecord As Collection = New Collection
            Dim fileField(9) As String
            'searchobjectType 为file 搜索目录下的目录 为partmaster，为doc
            Dim strSql As String
            Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

            Dim myArray As New Collection
            ' Product folders are matched on folder_id itself, so the result describes the folder
            ' passed in rather than its children.
            If searchObjectType = "ProductFolder" Then
                If clsId = ResourceComm.GetResourceInfo("M_ProductClsss") Then
                    strSql = "select folder_id,folder_name,creator,create_time,allcustomprop, name" _
                           & " from prdfolder,folderType where foldertype =id and " _
                           & " folder_id=" & folderId
                Else
                    strSql = "select folder_id,folder_name,creator,create_time,allcustomprop, name" _
                                       & " from prdfolder,folderType where foldertype =id and" _
                                       & " folder_id=" & folderId & " and name='" & SqlText(clsId) & "'"
                End If
                If searchString <> "" Then
                    strSql = strSql & " and " & searchString
                End If
                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ReDim fileField(16)
                    fileField(0) = dr("folder_id")
                    fileField(1) = ""
                    fileField(2) = dr("name")
                    fileField(3) = Trim(IIf(IsDBNull(dr("folder_name")), "", dr("folder_name")).ToString)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creator")), "", dr("creator")).ToString)
                    fileField(5) = Format(dr("create_Time"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = ""
                    fileField(7) = ""
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = folderPath
                    fileField(10) = "ProductFolder"
                    fileField(11) = ""
                    fileField(12) = folderId
                    fileField(13) = fileField(3)
                    fileField(14) = "0"
                    fileField(15) = ""
                    fileField(16) = ""
                    objRecord.Add(fileField)
                End While
                dr.Close()
            End If


            If searchObjectType = "PartMaster" Then

                ' Only the highest version of each part in the folder is returned, optionally
                ' narrowed by revision type.
                If clsId = ResourceComm.GetResourceInfo("l") Then
                    strSql = "select  p.goodsoid,partrevision.version,partrevision.name,p.goodsclsid,partrevision.type,partrevision.creater,partrevision.createtime,partrevision.status,m.holder,m.allcustomprop,isshortcut,partrevision.EvvovoObjectId,partrevision.supplier" _
                            & " from pdmfolder p, partrevision ,pmaster m" _
                            & " where p.containerid ='" & folderId & "' and p.goodsoid=partrevision.id and p.goodsclsid='partmaster' " _
                            & " and m.id=partrevision.id  and partrevision.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid) "


                Else
                    strSql = "select  p.goodsoid,partrevision.version,partrevision.name,p.goodsclsid,partrevision.type,partrevision.creater,partrevision.createtime,partrevision.status,m.holder,m.allcustomprop,isshortcut,partrevision.EvvovoObjectId ,partrevision.supplier" _
                            & " from pdmfolder p, partrevision ,pmaster m" _
                            & " where p.containerid ='" & folderId & "' and p.goodsoid=partrevision.id and p.goodsclsid='partmaster' " _
                            & " and m.id=partrevision.id  and partrevision.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid) and partrevision.type='" & SqlText(clsId) & "'"
                End If

                If searchString <> "" Then
                    strSql = strSql & " and " & searchString
                End If
                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ReDim fileField(16)
                    fileField(0) = Trim(dr("goodsoid").ToString)
                    fileField(1) = dr("Version").ToString
                    fileField(2) = Trim(IIf(IsDBNull(dr("type")), "", dr("type")).ToString)
                    fileField(3) = Trim(IIf(IsDBNull(dr("Name")), "", dr("Name")).ToString)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creater")), "", dr("creater")).ToString)
                    fileField(5) = Format(dr("createTime"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = IIf(CShort(dr("Status")) = 2, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    fileField(7) = Trim(IIf(IsDBNull(dr("holder")), "", dr("holder")).ToString)
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = folderPath
                    fileField(10) = Trim(IIf(IsDBNull(dr("goodsclsid")), "", dr("goodsclsid")).ToString)
                    fileField(11) = Trim(IIf(IsDBNull(dr("isshortcut")), "", dr("isshortcut")).ToString)
                    fileField(12) = folderId
                    fileField(13) = Trim(IIf(IsDBNull(dr("EvvovoObjectId")), "", dr("EvvovoObjectId")).ToString)
                    fileField(14) = Trim(IIf(IsDBNull(dr("supplier")), "", dr("supplier")).ToString)
                    fileField(15) = ""
                    fileField(16) = ""
                    objRecord.Add(fileField)
                End While
                dr.Close()
            End If

            If searchObjectType = "doc" Then
                If clsId = "pdmDocmaster" Then
                    strSql = "select p.goodsoid,d.currevision,d.name,p.goodsclsid,d.doctype,d.creater,d.createtime,d.status,d.holder,d.allcustomprop,0 as isshortcut,d.EvvovoObjectId,d.filename,t.createsoft" _
                          & " from pdmfolder p, pdmdocmaster d,pdmdoctype t" _
                          & " where p.containerid ='" & folderId & "' and p.goodsoid=d.oid" _
                          & " and d.doctype=t.name and p.goodsclsid<>'partmaster'"
                Else
                    ' For a specific document class, clsId is used as a table name joined on oid,
                    ' and only the row whose version equals the document's current revision
                    ' matches.
                    strSql = "select p.goodsoid,d.currevision,d.name,p.goodsclsid,d.doctype,d.creater,d.createtime,d.status,d.holder,d.allcustomprop,0 as isshortcut,d.EvvovoObjectId,d.filename,t.createsoft" _
                          & " from pdmfolder p, pdmdocmaster d,pdmdoctype t, " & clsId _
                          & " where p.containerid ='" & folderId & "' and p.goodsoid=d.oid" _
                          & " and d.doctype=t.name and p.goodsclsid<>'partmaster' and d.oid=" & clsId & ".oid and d.currevision=version"
                End If

                If searchString <> "" Then
                    strSql = strSql & " and " & searchString
                End If
                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ReDim fileField(16)
                    fileField(0) = Trim(dr("goodsoid").ToString)
                    fileField(1) = dr("curRevision").ToString
                    fileField(2) = Trim(IIf(IsDBNull(dr("DocType")), "", dr("DocType")).ToString)
                    fileField(3) = Trim(IIf(IsDBNull(dr("Name")), "", dr("Name")).ToString)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creater")), "", dr("creater")).ToString)
                    fileField(5) = Format(dr("createtime"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = IIf(CShort(dr("Status")) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    fileField(7) = Trim(IIf(IsDBNull(dr("holder")), "", dr("holder")).ToString)
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = folderPath
                    fileField(10) = Trim(IIf(IsDBNull(dr("goodsclsid")), "", dr("goodsclsid")).ToString)
                    fileField(11) = Trim(IIf(IsDBNull(dr("isshortcut")), "", dr("isshortcut")).ToString)
                    fileField(12) = folderId
                    fileField(13) = Trim(IIf(IsDBNull(dr("EvvovoObjectId")), "", dr("EvvovoObjectId")).ToString)
                    ' Documents carry no supplier here, so slot 14 is fixed to 0.
                    fileField(14) = "0"
                    fileField(15) = Trim(IIf(IsDBNull(dr("filename")), "", dr("filename")).ToString)
                    fileField(16) = Trim(IIf(IsDBNull(dr("createsoft")), "", dr("createsoft")).ToString)
                    objRecord.Add(fileField)
                End While
                dr.Close()
            End If

            Return objRecord
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 获取结果集合的查询结果
    ''' </summary>
    ''' <returns>关于结果集合的集合，包括结果数量</returns>
    Public Function GetFullTxtSearchResult() As Collection
        Dim fileField() As String
        Dim retCol As New Collection
        Try
            '获取查询标记表中所有属于当前用户的记录
            Dim strSql As String = "select distinct id,version,type,name,creater,createtime,status,holder,allcustomprop,folderpath,classid,isshortcut,userid,folderid,EvvovoObjectId,supplier,filename,createsoft from FenmeNoFullTextSearchResult where userId = '" & Define.g_PdmSystem.CurUser & "'"
            ' Reads the current user's rows with distinct, so repeated rows collapse. The slots
            ' and the status mapping match GetFolderSearchObject, except that a null file name or
            ' create software becomes 0.
            Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
            While dr.Read
                ReDim fileField(16)
                fileField(0) = Trim(dr(0).ToString)
                fileField(1) = dr(1).ToString
                fileField(2) = Trim(IIf(IsDBNull(dr(2)), "", dr(2).ToString)).ToString
                fileField(3) = Trim(IIf(IsDBNull(dr(3)), "", dr(3).ToString)).ToString
                fileField(4) = Trim(IIf(IsDBNull(dr(4)), "", dr(4).ToString)).ToString
                fileField(5) = Format(dr(5), "yyyy-MM-dd HH:mm:ss")
                fileField(7) = Trim(IIf(IsDBNull(dr(7)), "", dr(7).ToString)).ToString
                fileField(8) = Trim(IIf(IsDBNull(dr(8)), "", dr(8).ToString)).ToString
                fileField(9) = Trim(IIf(IsDBNull(dr(9)), "", dr(9).ToString)).ToString
                fileField(10) = Trim(IIf(IsDBNull(dr(10)), "", dr(10).ToString)).ToString
                If fileField(10) = "PartMaster" Then
                    fileField(6) = IIf(CShort(dr(6)) = 2, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                Else
                    fileField(6) = IIf(CShort(dr(6)) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                End If
                fileField(11) = Trim(IIf(IsDBNull(dr(11)), "0", dr(11)).ToString)
                fileField(12) = dr(13).ToString
                fileField(13) = Trim(IIf(IsDBNull(dr(14)), "", dr(14).ToString)).ToString
                fileField(14) = Trim(IIf(IsDBNull(dr(15)), "0", dr(15).ToString)).ToString
                fileField(15) = Trim(IIf(IsDBNull(dr(16)), "0", dr(16).ToString)).ToString
                fileField(16) = Trim(IIf(IsDBNull(dr(17)), "0", dr(17).ToString)).ToString
                retCol.Add(fileField)
            End While
        Catch ex As Exception
            Throw (ex)
        End Try
        Return retCol
    End Function

    '上传、下载时，获取目录中的所有对象
    ''' <summary>
    ''' 获取文件夹的所有文件
    ''' </summary>
    Public Function GetFolderDownLoad(ByVal folderId As Integer) As Collection
        Dim fileField() As String
        Dim retCol As New Collection
        Dim strSql As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' Collects the documents linked through ParttoDoc to parts placed in the folder, plus the
        ' documents placed directly in it. union all keeps duplicates, so a document reached both
        ' ways appears twice.
        strSql = "select d.oid as goodsoid,d.currevision,d.name,t.oid as goodsclsid,d.doctype,d.creater " _
            & " from pdmdocmaster d , pdmdoctype t" _
            & " where d.oid in ( select DocID from ParttoDoc where partid in ( select goodsoid from pdmfolder" _
            & " where  containerid='" & folderId & "' " _
            & " and goodsclsid='PartMaster') ) and d.doctype = t.name" _
            & " union all select d.oid,d.currevision,d.name,t.oid,d.doctype,d.creater " _
            & " from pdmdocmaster d, pdmdoctype t where d.oid in ( select goodsoid from pdmfolder" _
            & " where  containerid='" & folderId & "' " _
            & " and goodsclsid<>'PartMaster')and d.doctype = t.name"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        While dr.Read()
            ' Six slots: id, revision, name, document type, the pdmdoctype oid (not the placement
            ' class), and creator.
            ReDim fileField(5)
            fileField(0) = Trim(IIf(IsDBNull(dr("goodsoid")), "", dr("goodsoid")).ToString)
            fileField(1) = dr("curRevision").ToString
            fileField(2) = Trim(IIf(IsDBNull(dr("Name")), "", dr("Name")).ToString)
            fileField(3) = Trim(IIf(IsDBNull(dr("DocType")), "", dr("DocType")).ToString)
            fileField(4) = Trim(IIf(IsDBNull(dr("goodsclsid")), "", dr("goodsclsid")).ToString)
            fileField(5) = Trim(IIf(IsDBNull(dr("creater")), "", dr("creater")).ToString)
            retCol.Add(fileField)
        End While
        dr.Close()
        Return retCol

    End Function
    ''' <summary>
    ''' 获取特定文件夹的对象
    ''' </summary>
    Public Function GetFolderObjForClass(ByVal folderId As Integer, ByVal objectType As String, ByVal objectClass As String) As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
        Dim strSql As String = ""
        ' For parts, objectClass filters the revision type; for documents it names the class
        ' table, joined on oid and the current revision, and also filters the placement class.
        ' Status is turned into one of two fixed literals in SQL, with status 2 mapped to the
        ' first one.
        If objectType = "PartMaster" Then
            strSql = "select p.goodsclsid,m.holder,p.isshortcut,r.EvvovoObjectId as oid,r.version as rev,r.type as pdmtype," & _
                         " iif(r.status = 2,'检出','生效') as pdmstatus ,'' as filename,'' as createsoft, r.* " & _
                         " from pdmfolder p, partrevision r,pmaster m" & _
                         " where p.containerid ='" & folderId & "' " & _
                        " and p.goodsoid=r.id and r.type='" & SqlText(objectClass) & "' " & _
                        " and m.id=r.id  and r.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid)"
        Else
            strSql = "select p.goodsclsid,d.doctype as  pdmtype,d.holder,p.isshortcut," & _
                       "r.EvvovoObjectId as oid,r.version as rev,r.oid as id, iif(cint(r.status) = 2,'检出','生效') as pdmstatus,t.createsoft,r.* from" & _
                       " pdmfolder p, pdmdocmaster d," & objectClass & " r ,pdmdoctype t where p.containerid ='" _
                       & folderId & "' and p.goodsoid=d.oid and d.docType=t.name and p.goodsclsid='" & SqlText(objectClass) & "' and d.oid=r.oid and r.version = d.currevision"
        End If
        ' The data set is named after objectClass and filled from the complete statement above.
        Dim res As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet(objectClass)
        res.DbSelectFullSql(strSql, DEL.Common.Data.BaseDataSet.SelectType.All)
        Return res
    End Function
    ''' <summary>
    ''' Leaves product folders out of the listing.
    ''' </summary>
    Public Function GetFolderObj(ByVal folderId As Integer, ByVal queryObjectType As String) As Collection
        Return GetFolderObj(folderId, queryObjectType, False)
    End Function
    ''' <summary>
    ''' 获取文件夹的所有文档和产品
    ''' </summary>
    Public Function GetFolderObj(ByVal folderId As Integer, ByVal queryObjectType As String, ByVal isListProductFolder As Boolean) As Collection
        Dim fileField(10) As String
        Dim strSql As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim retCol As New Collection
        Try
            ' Product folders directly under folderId come first when requested; their slot 0 is
            ' the folder name and slot 11 the folder id.
            If isListProductFolder = True Then
                strSql = "select folder_id,folder_name,creator,create_time,allcustomprop,name" _
                           & " from prdfolder,folderType where foldertype =id and" _
                           & " super_id=" & folderId _
                           & " and foldertype>0"
                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ' This method uses its own 15-slot layout: 0 displayed id, 1 version, 2 type,
                    ' 3 name, 4 creator, 5 time, 6 status text, 7 holder, 8 custom props, 9 class,
                    ' 10 shortcut flag, 11 internal id, 12 supplier, 13 file name, 14 create
                    ' software.
                    ReDim fileField(14)
                    fileField(0) = Trim(IIf(IsDBNull(dr("folder_name")), "", dr("folder_name")).ToString)
                    fileField(1) = ""
                    fileField(2) = dr("name")
                    fileField(3) = fileField(0)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creator")), "", dr("creator")).ToString)
                    fileField(5) = Format(dr("create_time"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = ""
                    fileField(7) = ""
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = "ProductFolder"
                    fileField(10) = "0"
                    fileField(11) = dr("folder_id")
                    fileField(12) = "0"
                    fileField(13) = ""
                    fileField(14) = ""
                    retCol.Add(fileField)
                End While
                dr.Close()
            End If

            If queryObjectType = "doc" Or queryObjectType = "" Then
                ' Document types whose datatype has bit 8 set are left out: datatype 9 gives 9
                ' band 8 = 8 and is skipped, while datatype 3 gives 0 and is listed.
                strSql = "select p.goodsoid,d.currevision,d.name,p.goodsclsid,d.doctype,d.creater,d.createtime,d.status,d.holder,d.allcustomprop,isshortcut,d.EvvovoObjectId,d.filename,t.createsoft" _
                          & " from pdmfolder p, pdmdocmaster d,pdmdoctype t " _
                          & " where p.containerid ='" & folderId & "' and p.goodsoid=d.oid and p.goodsclsid<>'partmaster'" _
                          & " and d.doctype = t.name and (t.datatype band 8)<>8"
                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ReDim fileField(14)
                    fileField(0) = Trim(dr("EvvovoObjectId").ToString)
                    fileField(1) = dr("curRevision").ToString
                    fileField(2) = Trim(IIf(IsDBNull(dr("DocType")), "", dr("DocType")).ToString)
                    fileField(3) = Trim(IIf(IsDBNull(dr("Name")), "", dr("Name")).ToString)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creater")), "", dr("creater")).ToString)
                    fileField(5) = Format(dr("createtime"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = IIf(CShort(dr("Status")) = 1, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    fileField(7) = Trim(IIf(IsDBNull(dr("holder")), "", dr("holder")).ToString)
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = Trim(IIf(IsDBNull(dr("goodsclsid")), "", dr("goodsclsid")).ToString)
                    fileField(10) = Trim(IIf(IsDBNull(dr("isshortcut")), "0", dr("isshortcut")).ToString)
                    fileField(11) = Trim(IIf(IsDBNull(dr("goodsoid")), "", dr("goodsoid")).ToString)
                    fileField(12) = "0"
                    fileField(13) = Trim(IIf(IsDBNull(dr("filename")), "", dr("filename")).ToString)
                    fileField(14) = Trim(IIf(IsDBNull(dr("createsoft")), "", dr("createsoft")).ToString)
                    retCol.Add(fileField)
                End While
                dr.Close()
            End If
            ' queryObjectType std lists only parts that have a matching pdmstandard row;
            ' PartMaster or an empty value lists every part. In both cases each part appears at
            ' its highest version.
            If queryObjectType = "PartMaster" Or queryObjectType = "" Or queryObjectType = "std" Then
                If queryObjectType = "PartMaster" Or queryObjectType = "" Then
                    strSql = "select  p.goodsoid,r.version,r.name,p.goodsclsid,r.type,r.creater,r.createtime,r.status,m.holder,m.allcustomprop,isshortcut,r.EvvovoObjectId,r.supplier" _
                               & " from pdmfolder p, partrevision r,pmaster m" _
                               & " where p.containerid ='" & folderId & "' " _
                               & " and p.goodsoid=r.id and p.goodsclsid='partmaster'  and m.id=r.id " _
                               & " and r.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid)"
                Else
                    strSql = "select  p.goodsoid,r.version,r.name,p.goodsclsid,r.type,r.creater,r.createtime,r.status,m.holder,m.allcustomprop,isshortcut,r.EvvovoObjectId,r.supplier" _
                           & " from pdmfolder p, partrevision r,pmaster m,pdmstandard" _
                           & " where p.containerid ='" & folderId & "' " _
                           & " and p.goodsoid=r.id and p.goodsclsid='partmaster' and m.id=r.id and m.id=partid" _
                           & " and r.version =(SELECT MAX(version) From partrevision  WHERE id = goodsoid)"
                End If

                dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
                While dr.Read()
                    ReDim fileField(14)
                    fileField(0) = Trim(dr("EvvovoObjectId").ToString)
                    fileField(1) = dr("Version").ToString
                    fileField(2) = Trim(IIf(IsDBNull(dr("type")), "", dr("type")).ToString)
                    fileField(3) = Trim(IIf(IsDBNull(dr("Name")), "", dr("Name")).ToString)
                    fileField(4) = Trim(IIf(IsDBNull(dr("creater")), "", dr("creater")).ToString)
                    fileField(5) = Format(dr("createTime"), "yyyy-MM-dd HH:mm:ss")
                    fileField(6) = IIf(CShort(dr("Status")) = 2, ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString
                    fileField(7) = Trim(IIf(IsDBNull(dr("holder")), "", dr("holder")).ToString)
                    fileField(8) = Trim(IIf(IsDBNull(dr("allcustomprop")), "", dr("allcustomprop")).ToString)
                    fileField(9) = "PartMaster"
                    fileField(10) = Trim(IIf(IsDBNull(dr("isshortcut")), "0", dr("isshortcut")).ToString)
                    fileField(11) = Trim(IIf(IsDBNull(dr("goodsoid")), "", dr("goodsoid")).ToString)
                    fileField(12) = Trim(IIf(IsDBNull(dr("supplier")), "0", dr("supplier")).ToString)
                    fileField(13) = ""
                    fileField(14) = ""
                    retCol.Add(fileField)
                End While
                dr.Close()

            End If
        Catch ex As Exception
            ' Errors are shown rather than thrown, and the rows already collected are still
            ' returned.
            MsgBox(ResourceComm.GetResourceInfo("M_GetFolderObjErrorReason") & Err.Description, MsgBoxStyle.Information)
        End Try
        Return retCol
    End Function

#Region "【在当前目录增加/删除、移动对象】"
    '【在当前目录增加/删除、移动对象】
    Public Function InsertObj(ByVal objId As String, ByVal objVer As Integer, ByVal typeId As String, _
                              ByVal typeName As String, ByVal folderId As Integer, _
                              ByVal containerClsid As String, Optional ByVal isShortCut As Integer = 0) As Boolean
        Dim strSQL As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        ' A negative folder id is refused with a message, and the function returns its default
        ' False.
        If folderId < 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_FolderInvalid"), MsgBoxStyle.Information)
            Exit Function
        End If

        Try
            ' A placement is unique per object, class and folder, so a duplicate is reported and
            ' not inserted; the same object may still sit in other folders.
            strSQL = "select goodsoid from pdmfolder where (goodsoid)='" & SqlText(objId) _
                        & "' and containerid ='" & folderId _
                        & "' and goodsclsid='" & SqlText(typeId) & "'"
            sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
            If sdr.HasRows Then
                sdr.Close()
                MsgBox("增加的对象在当前目录已经存在，请确认。", MsgBoxStyle.Information)
                Exit Function
            End If

            sdr.Close()
            ' The insert goes through InsertObjWithNoCheck, whose exceptions are caught below and
            ' turned into False plus a message.
            InsertObjWithNoCheck(objId, objVer, typeId, typeName, folderId, containerClsid, isShortCut)
            InsertObj = True

        Catch ex As Exception
            InsertObj = False
            MsgBox(ResourceComm.GetResourceInfo("M_FolderRelateObjErrorReason") & ex.Message, MsgBoxStyle.Information)
        End Try

    End Function
    Public Function InsertObjWithNoCheck(ByVal objId As String, ByVal objVer As Integer, ByVal typeId As String, _
                        ByVal typeName As String, ByVal folderId As Integer, _
                        ByVal containerclsid As String, Optional ByVal isShortCut As Integer = 0) As Boolean
        Dim strSQL As String

        Try
            ' Adds the placement row without the duplicate check, so callers that bypass InsertObj
            ' must make sure the placement is not already present. The folder id and the version
            ' are stored as quoted text, which is why other lookups compare containerid with
            ' quoted ids.
            strSQL = "insert into pdmfolder" _
                        & " (containerclsid,containerid,goodsclsid,goodsclsname,goodsoid,goodsver,isshortcut)" _
                        & " values ('" & SqlText(containerclsid) & "','" & folderId _
                        & "','" & SqlText(typeId) & "','" & SqlText(typeName) _
                        & "','" & SqlText(objId) & "','" & objVer _
                        & "'," & isShortCut & ")"
            DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
            Return True
        Catch ex As Exception
            InsertObjWithNoCheck = False
            Throw (ex)
        End Try
    End Function
    Public Function DeleteObj(ByVal objId As String, ByVal typeId As String, ByVal folderId As Integer) As Boolean
        ' On success the Return before the label skips the message; any error jumps to L0, shows
        ' the message and returns False.
        On Error GoTo L0
        Dim strSQL As String

        strSQL = "delete from pdmfolder where containerid = '" & folderId _
                           & "' and goodsoid='" & SqlText(objId) _
                           & "' and goodsclsid='" & SqlText(typeId) & "'"
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Return True
L0:
        MsgBox(ResourceComm.GetResourceInfo("M_FolderDelRelateObjErrorReason") & Err.Description, MsgBoxStyle.Information)
    End Function
#End Region

#Region "返回文件夹对文件夹的访问权限、返回文件夹中的父目录、根目录标识"
    '【返回文件夹对文件夹的访问权限】
    Public Function GetFolderPower(ByVal folderId As Integer) As Collection
        Dim myString(1) As String
        Dim retCol As New Collection
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim strSQL As String = "select * from FenmeNoFolderPower where pdmfolderid=" & folderId
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        ' Each entry is a two-slot array of role id and power text; person rights appear with
        ' their user___ prefix.
        While dr.Read()
            ReDim myString(1)
            myString(0) = Trim(dr("pdmroleid").ToString)
            myString(1) = Trim(dr("pdmpower").ToString)
            retCol.Add(myString)
        End While
        dr.Close()
        Return retCol

    End Function
    '返回文件夹中、具体某个角色的控制能力
    Public Function GetFolderRolePower(ByVal folderId As Integer, ByVal roleId As String) As Integer
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim retPower As Integer = 0

        strSQL = "select * from FenmeNoFolderPower where pdmfolderid=" & folderId _
                      & " and pdmroleid='" & SqlText(roleId) & "'"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        ' Returns 0 when no row exists, which callers cannot tell apart from a stored power of 0.
        If dr.Read Then
            retPower = dr.Item("pdmpower")
        End If
        dr.Close()
        Return retPower

    End Function
    Public Function GetFolderUserPower(ByVal folderId As Integer, ByVal userId As String) As Integer
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim retPower As Integer = 0

        strSQL = "select * from FenmeNoFolderPower where pdmfolderid=" & folderId _
                      & " and pdmroleid='user___" & SqlText(userId) & "'"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.Read Then
            retPower = dr.Item("pdmpower")
        End If
        dr.Close()
        Return retPower
    End Function

#End Region

#Region "移动文件夹"
    Public Sub MoveFolder(ByVal folderId As Integer, ByVal desSuperId As Integer)
        Dim strSql As String
        ' Only super_id changes; rights and object classes stay as they were, so the folder does
        ' not take on its new parent's rights.
        strSql = "update prdfolder set super_id=" & desSuperId _
                 & " where folder_id=" & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    Public Function GetAllSuperID(ByVal folderId As Integer) As Collection
        Dim col As New Collection
        Dim sql As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' Walks up one level per query until a super_id of 0, and the 0 itself is added. For
        ' example, folder 42 under 7, which sits under a root, gives 7 and then 0. An id with no
        ' row ends the loop without adding anything.
        Do While folderId <> 0
            sql = "select super_id from prdfolder where folder_id=" & folderId
            dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sql)
            folderId = 0
            While dr.Read
                col.Add(CStr(dr(0)))
                folderId = CInt(CStr(dr(0)))
            End While
            dr.Close()
        Loop
        Return col
    End Function
#End Region
#Region "默认目录操作"
    Public Function IsDefaultFolderExist(ByVal superId As Integer, ByVal folderName As String) As Boolean
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        IsDefaultFolderExist = False
        ' Default folders live in FenmeNoDefaultFolder and are filtered by FolderType like real
        ' folders; names are compared exactly.
        strSQL = "select pdmid from FenmeNoDefaultFolder where pdmname='" & SqlText(folderName) _
                    & "' and pdmsuperid=" & superId & " and pdmstatus=" & Me.FolderType
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.HasRows Then
            IsDefaultFolderExist = True
        End If
        dr.Close()

    End Function
    Public Function CreateDefaultFolder(ByVal folderName As String, ByVal superId As Integer) As Integer
        Dim strSQL As String
        Dim folderId As Integer
        Dim objRet As Object
        ' On sql the database assigns pdmid and the id is read back afterwards. Otherwise the id
        ' is the current maximum pdmid plus one, e.g. 9 gives 10.
        If DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            strSQL = "insert into FenmeNoDefaultFolder (pdmname,pdmsuperid,pdmstatus) values ('" _
                     & SqlText(folderName) & "'," _
                     & superId & "," _
                     & Me.FolderType & ")"

        Else
            strSQL = "select max(pdmid) from FenmeNoDefaultFolder"
            objRet = DEL.Common.AccessDatabase.ExecuteScalar(CommandType.Text, strSQL)
            If IsNothing(objRet) = False Then
                folderId = CInt(objRet) + 1
                strSQL = "insert into FenmeNoDefaultFolder (pdmid,pdmname,pdmsuperid,pdmstatus) values (" _
                             & folderId & ",'" _
                             & SqlText(folderName) & "'," _
                             & superId & "," _
                             & Me.FolderType & ")"

            End If
        End If
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        If DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            ' The read-back matches on name and parent only, not on status, so the first
            ' same-named row under that parent is returned.
            strSQL = "select pdmid from FenmeNoDefaultFolder where pdmname='" & SqlText(folderName) & "' and pdmsuperid = " & superId
            objRet = DEL.Common.AccessDatabase.ExecuteScalar(CommandType.Text, strSQL)
            CreateDefaultFolder = CInt(objRet)
        Else
            CreateDefaultFolder = folderId
        End If
    End Function
    Public Function GetDefaultSubFolder(ByVal superId As Integer) As Collection
        Dim folder() As String
        Dim retCol As New Collection
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Dim strSql As String
        ' Returns two-slot arrays of id and name, sorted by name, for the instance's FolderType
        ' only.
        strSql = "select pdmid,pdmname from FenmeNoDefaultFolder where " _
                 & " pdmsuperid=" & superId _
                 & " And pdmstatus = " & m_folderType _
                 & " order by pdmname"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        While dr.Read()
            ReDim folder(1)
            folder(0) = dr("pdmid").ToString
            folder(1) = dr("pdmname").ToString
            retCol.Add(folder)
        End While
        dr.Close()
        Return retCol
    End Function
    Public Function DeleteDefaultFolder(ByVal folderId As Integer) As Boolean
        Dim col As New Collection
        Dim i As Integer, subFolder As Integer
        Dim strSQL As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' Uses the same depth-first order as DeleteFolder: child ids are collected and the reader
        ' closed before recursing, then the folder's own row is removed. Returns True whenever no
        ' exception is thrown.
        strSQL = "select pdmid from FenmeNoDefaultFolder where pdmsuperid = " & folderId
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dr.HasRows Then
            While dr.Read
                subFolder = dr.Item("pdmid")
                col.Add(CStr(subFolder), CStr(subFolder))
            End While
            dr.Close()
            For i = 1 To col.Count
                subFolder = col.Item(i)
                DeleteDefaultFolder(subFolder)
            Next
        Else
            dr.Close()
        End If
        strSQL = "delete from FenmeNoDefaultFolder where pdmid=" & folderId
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
        Return True
    End Function

#End Region

    Public Function GetProductFolderId(ByVal partId As String) As String
        Dim strView As String
        Dim productFolderId As String = ""
        ' Finds a folder that holds the part and returns its productFolderId; containerid is text
        ' and goes through int() for the join. With several placements the first row wins, and no
        ' placement or a null value gives an empty string.
        strView = "select productfolderid from prdfolder,pdmfolder where " _
                  & " folder_id=int(containerid) and pdmfolder.goodsoid ='" & SqlText(partId) _
                  & "' and goodsclsid ='PartMaster'"
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strView)
        If dr.Read Then
            productFolderId = IIf(IsDBNull(dr.Item("productfolderid")), "", dr.Item("productfolderid"))
        End If
        dr.Close()
        Return productFolderId
    End Function
    '获取特定文件夹的属性值
    Public Function GetFolderPropValue(ByVal propName As String, ByVal folderId As Integer) As String
        Dim strSql As String = ""
        ' propName becomes the selected column, so it must name a prdfolder column; a missing
        ' folder or a null value gives an empty string.
        strSql = "select " & propName & " from prdfolder" & " where folder_id = " & folderId
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If dr.Read Then
            GetFolderPropValue = IIf(IsDBNull(dr.Item(propName)), "", dr.Item(propName))
        Else
            GetFolderPropValue = ""
        End If
        dr.Close()
    End Function

    Public Function GetProductFolderCorrelativePartId(ByVal folderId As Integer) As String
        Dim strSql As String = ""
        ' Same lookup as GetFolderPropValue, fixed to the CorrelativePartId column.
        strSql = "select CorrelativePartId from prdfolder" & " where folder_id = " & folderId
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If dr.Read Then
            GetProductFolderCorrelativePartId = IIf(IsDBNull(dr.Item("CorrelativePartId")), "", dr.Item("CorrelativePartId"))
        Else
            GetProductFolderCorrelativePartId = ""
        End If
        dr.Close()
    End Function

    Public Function GetFolderName(ByVal folderId As Integer) As String
        Dim strView As String
        ' Returns an empty string when the folder is missing or its name is null; GetAbsolutePath
        ' calls this for every level.
        strView = "select folder_name from prdfolder where folder_id = " & folderId
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strView)
        If dr.Read() Then
            GetFolderName = IIf(IsDBNull(dr.Item("folder_name")), "", dr.Item("folder_name"))
        Else
            GetFolderName = ""
        End If
        dr.Close()
    End Function

    Public Function GetFolderType(ByVal folderId As Integer) As Integer
        Dim strSql As String
        ' A missing row or a null gives 0, the same value the CreateFolder documentation uses for
        ' a plain directory folder.
        strSql = "select folderType from prdfolder where folder_id = " & folderId
        Dim dr As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If dr.Read() Then
            GetFolderType = IIf(IsDBNull(dr.Item("folderType")), 0, dr.Item("folderType"))
        Else
            GetFolderType = 0
        End If
        dr.Close()
    End Function

    Public Function GetFolderId(ByVal objectId As String, ByVal objectType As String) As String
        Dim strSql As String
        Dim folderId As String = ""
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' Only placements with isshortcut 0 or 2 count as the object's home folder, so rows with 1
        ' are skipped; returns the first such container as text, or an empty string.
        strSql = "select containerid from pdmfolder where " & " goodsoid ='" & SqlText(objectId) & "'" & " and goodsclsid ='" & SqlText(objectType) & "'" & " and (isshortcut=0 or isshortcut=2)"
        dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If dr.Read Then
            folderId = IIf(IsDBNull(dr.Item("containerid")), "", dr.Item("containerid"))
        End If
        dr.Close()
        Return folderId
    End Function
    ''' <summary>
    ''' 获取该文件夹的绝对路径
    ''' </summary>
    Public Function GetAbsolutePath(ByVal folderId As Integer) As String
        ' Prepends each ancestor's name and a backslash until the parent is 0 or missing. For
        ' example, Bolts (42) under Parts (7), which sits under a root, gives Parts\Bolts.
        Dim absolutePath As String
        absolutePath = GetFolderName(folderId)
        Dim superId As String = ""
        Dim superFolderName As String = ""
        Do
            superId = GetSuperFolder(CStr(folderId))
            If superId = "0" Or superId = "" Then
                Exit Do
            Else
                superFolderName = GetFolderName(CInt(superId))
                absolutePath = superFolderName + "\" + absolutePath
            End If
            ' The parent id comes back as text and is converted to an Integer for the next step.
            folderId = superId
        Loop
        GetAbsolutePath = absolutePath
    End Function

    Public Function GetAbsolutePath(ByVal objectId As String, ByVal objectType As String) As String
        Dim folderId As Integer
        ' Resolves the object's home folder through GetFolderId, so placements with isshortcut 1
        ' do not affect the path.
        folderId = GetFolderId(objectId, objectType)
        GetAbsolutePath = GetAbsolutePath(folderId)
    End Function

    Public Function MoveObject(ByVal souFolderId As Integer, ByVal desFolderId As Integer, ByVal objId As String, ByVal clsId As String) As Boolean
        MoveObject = False

        Dim strSql As String = ""
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        ' If the object already has a placement of that class in the destination, nothing moves
        ' and False is returned. Otherwise only the placement in the source folder is rewritten.
        strSql = "select goodsoid from pdmfolder where (goodsoid)='" & SqlText(objId) _
                   & "' and containerid ='" & desFolderId _
                   & "' and goodsclsid='" & SqlText(clsId) & "'"
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If sdr.HasRows Then
            sdr.Close()
            Exit Function
        End If

        sdr.Close()
        strSql = "update pdmfolder" _
                 & " set containerid='" & desFolderId & "'" _
                 & " where containerid='" _
                 & souFolderId & "'" _
            & " and goodsoid='" & SqlText(objId) _
            & "' and goodsclsid='" & SqlText(clsId) & "'"
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSql)
        MoveObject = True
    End Function
    '查询对象是否对应快捷方式
    Public Function IsFolderUsed(ByVal objId As String, ByVal typeId As String) As Boolean
        Dim strSql As String = ""
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        IsFolderUsed = False
        ' Returns True when any placement of the object has isshortcut 1, the value that
        ' GetFolderId skips.
        strSql = "select containerid from pdmfolder " _
                    & " where goodsoid='" & SqlText(objId) _
                    & "' and goodsclsid='" & SqlText(typeId) _
                    & "' and isshortcut=1"
        sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)

        If sdr.HasRows Then
            IsFolderUsed = True
        End If
        sdr.Close()

    End Function
    '查询文件夹下面是否有对象
    Public Function IsNullFolder(ByVal folderId As Integer) As Boolean
        Dim strSql As String
        Dim sdr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader

        Try
            ' Counts every placement, shortcuts included, but not subfolders; any exception leaves
            ' the result False.
            strSql = "select count(containerid) from pdmfolder" _
                              & " where containerid = '" & folderId & "'"
            sdr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
            sdr.Read()
            If CInt(sdr.Item(0)) = 0 Then
                IsNullFolder = True
            Else
                IsNullFolder = False
            End If
            sdr.Close()
        Catch ex As Exception
        End Try
    End Function



    '产品族展现增加获取全视图展现下的所有节点信息
    Public Function GetFullLeafPath(ByVal userId As String, ByVal rootId As String) As List(Of String)
        Try
            Dim result As List(Of String) = New List(Of String)
            '首先在文件夹展开视图中查询叶子节点为folderId的子节点
            StorageProcess.Sp_Folder_Expand(LCase(userId), rootId)

            ' Sp_Folder_Expand must run first to fill FenmeNoFolderExpandTemp for this user and
            ' root. Each result joins four path columns with @@@@, so a caller splits on @@@@ to
            ' get leafpath, leafnamepath, the folder type path and the product folder id path, in
            ' that order.
            Dim dr As DEL.Common.Data.BaseDataSet = New DEL.Common.Data.BaseDataSet("FenmeNoFolderExpandTemp")
            dr.DbSelectFullSql("select leafpath,leafnamepath,LeafFolderTypePath,LeafProductFolderIdPath  from FenmeNoFolderExpandTemp " _
                             & "where userid='" & SqlText(userId) + "' and leafid='" + SqlText(rootId) + "'", DEL.Common.Data.BaseDataSet.SelectType.All)

            For i As Integer = 0 To dr.RecordCount - 1
                result.Add(dr.CurrentDataRow()("leafpath") & "@@@@" & dr.CurrentDataRow()("leafnamepath") & "@@@@" & dr.CurrentDataRow()("LeafFolderTypePath") & "@@@@" & dr.CurrentDataRow()("LeafProductFolderIdPath"))
                dr.MoveNext()
            Next

            Return result
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '获取标记为公共文件夹访问权限的用户
    Public Function GetFolderObjectViewUsers(ByRef userIds As String, ByRef userNames As String) As Boolean
        Try
            ' Reads the persons granted FolderObjectView with power 1 in funrolepower, joined to
            ' their names.
            Dim strSql As String = "select p.id,p.name from funrolepower f,persons p where f.objtype='FolderObjectView' and f.power='1' and f.funroleid = p.id"

            Dim dr As DEL.Common.Data.BaseDataReader = New DEL.Common.Data.BaseDataReader(strSql)
            While dr.Read()
                ' Results are appended to whatever the ByRef strings already hold. The trailing
                ' comma is removed only when userIds is non-empty, e.g. two users give u1,u2 and
                ' Name1,Name2.
                userIds = userIds & dr(0) & ","
                userNames = userNames & dr(1) & ","
            End While
            If userIds <> "" Then
                userIds = Mid(userIds, 1, userIds.Length - 1)
                userNames = Mid(userNames, 1, userNames.Length - 1)
            End If

            dr.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '保存一个文件夹访问权限的角色
    Public Function SaveFolderObjectViewUser(ByVal user As String) As Boolean
        ' Adds one grant row without a duplicate check; SaveFolderObjectViewUsers clears all
        ' grants first so the list is not doubled.
        Dim strSql As String = "insert into funrolepower(funroleid,objtype,power) values('" & SqlText(user) & "','FolderObjectView','1')"
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSql)
    End Function

    '清空所有能访问全部文件夹的用户
    Public Function DeleteFolderObjectViewAllUsers() As Boolean
        ' Removes every FolderObjectView grant with power 1; SaveFolderObjectViewUsers calls this
        ' before inserting the new list.
        Dim strSql As String = "delete from funrolepower where objtype='FolderObjectView' and power='1'"
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSql)
    End Function

    ''' <summary>
    ''' 保存设置可以访问全部时用户信息
    ''' </summary>
    Public Function SaveFolderObjectViewUsers(ByVal users() As String) As Boolean
        ' Replaces the full list inside one global transaction: all grants are deleted, then each
        ' user is inserted. Any exception rolls back to the previous list.
        DEL.Common.AccessDatabase.StartGlobalTransaction()
        Try
            DeleteFolderObjectViewAllUsers()
            ' For an empty array UBound is -1 and the loop does not run, so passing no users just
            ' clears the list.
            For i As Integer = 0 To UBound(users)
                SaveFolderObjectViewUser(users(i))
            Next
            DEL.Common.AccessDatabase.CommitGlobalTransaction()
            Return True
        Catch ex As Exception
            DEL.Common.AccessDatabase.RollbackGlobalTransaction()
        End Try
    End Function

    '加入对全局主数据的数据进行设置快捷方式控制操作
    Public Function UpdateFolderShortCut(ByVal partId As String, ByVal value As Integer) As Boolean
        ' Sets isshortcut on every PartMaster placement of the part, in every folder that holds
        ' it.
        Dim strSQL As String = "update pdmfolder set isshortcut = " & value & " where goodsclsid = 'PartMaster' and goodsoid = '" & SqlText(partId) & "'"
        DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
    End Function

    '获取所有关联过文档的部件
    Public Function GetAllhasDocPart() As Collection
        Dim col As Collection
        Dim strSql As String
        Dim dr As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        Try
            ' distinct makes each part id appear once in the result.
            strSql = "select distinct partid from ParttoDoc"
            dr = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
            col = New Collection
            While dr.Read
                col.Add(dr(0).ToString)
            End While
            dr.Close()
        Catch
        End Try
        Return col
    End Function

    '全文检索客户端发送消息给全文检索服务器
    Public Function FullTxtSearch(ByVal encryptString As String, ByVal folderId As String) As String
        Dim ret As String
        Dim bytes(10240) As Byte

        Try
            ' The socket is created on first use and replaced when it is no longer connected; both
            ' paths connect to the application server on the same fixed port.
            If m_socketSender Is Nothing Then

                m_socketSender = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
                m_socketSender.Connect(Define.g_PdmSystem.AppServer, 11030)

            Else
                If m_socketSender.Connected = False Then
                    m_socketSender = New System.Net.Sockets.Socket(System.Net.Sockets.AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, System.Net.Sockets.ProtocolType.Tcp)
                    m_socketSender.Connect(Define.g_PdmSystem.AppServer, 11030)
                End If
            End If

            Dim strMsg As String

            ' The request joins the caller's text, the current user and the folder id with $$.
            ' GetFullTxtSearchResult later filters on the same current user name.
            encryptString = encryptString & "$$" & Define.g_PdmSystem.CurUser & "$$" & folderId


            ' A fixed marker is prepended before StringCryptography encrypts the whole text, and
            ' the encrypted text is sent as ASCII bytes.
            Dim szSendBuff() As Byte = System.Text.Encoding.ASCII.GetBytes(StringCryptography.EncryptString("##**!@#$" & encryptString))
            Dim iSend As Integer = m_socketSender.Send(szSendBuff)

            ' Receive waits up to 20000 ms and reads at most 10241 bytes, the length of the bytes
            ' array.
            m_socketSender.ReceiveTimeout = 20000
            Dim receive As Integer = m_socketSender.Receive(bytes)
            strMsg = myEncoding.GetString(bytes, 0, receive)
            ' A reply of 1 or 0 is passed back unchanged; any exception, including a receive
            ' timeout, yields 0.
            If strMsg = "1" Then
                ret = "1"
                Return ret
            ElseIf strMsg = "0" Then
                ret = "0"
            End If
        Catch
            ret = CStr(0)
        End Try
        Return ret
    End Function

    '根据文件创建软件和文件扩展名得到文件图标
    Public Function GetFileIcoBySoftAndExt(ByVal fileSoft As String, ByVal fileExt As String) As Collection
        Dim col() As PDMGlobal.pdmfileType = GlobalDefine.Define.g_FileType.ColFileType
        Dim resultCol As New Collection

        If fileSoft = "" Then

        End If
        Return resultCol
    End Function

    Public Sub StopFullTxtSearch()
        ' Shuts down both directions before closing. The field is not cleared, so FullTxtSearch
        ' builds a new socket only when Connected reports False.
        If m_socketSender IsNot Nothing Then
            m_socketSender.Shutdown(System.Net.Sockets.SocketShutdown.Both)
            m_socketSender.Close()
        End If
    End Sub
End Class
