' Shared helpers that build SQL text by joining strings, run it through BaseDataReader, and turn
' the first row or all rows into strings, flags, Collections or 1-based arrays. Most lookups
' double single quotes in quoted values, and when AccessDatabase.DatabaseType is not "sql" they
' compare through upper or lower so matching ignores case. Several functions read process-wide
' state (g_PdmSystem.CurUser, g_Dictionary, g_DocType, g_PartTypeProcess), which has to be filled
' before they are called. NewInitPDMDict fills the pdmDict array that PdmDictCheck later searches,
' and both treat index 0 as unused. Event logging goes either to a SysLog row or to a
' tab-separated text file in the application directory.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.DEL.Common.AccessDatabase
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.SystemLog
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common

Public Class BrlCommFunc
    '获得用户的参数设置
    Public Shared Function GetUserOption(ByVal sUserId As String, ByVal sOptType As String, ByVal sValueName As String) As String
        ' Both keys are set on the rule object before GetSingleValue runs, so the named value is
        ' looked up only within this user and option type.
        Dim opt As New DEL.Rule.UserOption
        opt.UserId = sUserId
        opt.OptType = sOptType
        Return opt.GetSingleValue(sValueName)
    End Function

    '将客户端发生的事件保存到服务器数据库上
    Public Shared Function SaveToLog(ByVal objID As String, ByVal objName As String, ByVal objTypeName As String, ByVal psn As String, ByVal pdmEvent As String, Optional ByVal IsSucc As Boolean = True, Optional ByVal hostName As String = "") As Boolean
        '通知服务管理器，将客户端的事件保存到服务器的数据库上
        Dim log As New DEL.SystemLog.SysLog
        ' An empty person name falls back to the user currently logged into g_PdmSystem, so every
        ' log row has a user.
        If psn = "" Then
            psn = g_PdmSystem.CurUser
        End If
        ' The condition 1=2 matches no row, so the select yields an empty set; AddNew then appends
        ' one record, and only that record is written by Update.
        log.DbSelect("WHERE 1=2")
        log.AddNew()
        log.logTime = DEL.Common.DelCommFunc.DatNow
        log.LogUser = psn
        log.logComputer = My.Computer.Name
        log.OperateName = pdmEvent
        log.OperateObjId = objID
        log.OperateObjType = objTypeName
        log.OperateObjName = objName
        ' The result column stores localized resource text rather than a flag, so its content
        ' depends on the active resource language.
        If IsSucc Then
            log.OperateResult = ResourceComm.GetResourceInfo("C_complete")
        Else
            log.OperateResult = ResourceComm.GetResourceInfo("M_fail")
        End If
        log.Update()
        ' True is returned whenever Update finishes; any exception from the data layer is not
        ' caught here and reaches the caller.
        SaveToLog = True
    End Function

    '将客户端发生的事件保存到客户端目录下面的文本文件中
    Public Shared Sub SaveLogToTxt(ByVal Who As String, ByVal opName As String, Optional ByVal opObjId As String = "", Optional ByVal opObjName As String = "", Optional ByVal opObjType As String = "", Optional ByVal strFileName As String = "")
        Dim sLogOp As String
        Dim oTs As System.IO.StreamWriter

        ' The default file name is built from resource text, so the log file name changes with the
        ' resource language.
        If strFileName = "" Then
            strFileName = "FenmeNo" & ResourceComm.GetResourceInfo("M_DailyRecord") & ".txt"
        End If

        Dim path As String = My.Application.Info.DirectoryPath & "\" & strFileName

        ' The header row is written only when the file is new, so each file starts with exactly
        ' one header line of six tab-separated titles in the same order as the data fields.
        If Not My.Computer.FileSystem.FileExists(path) Then
            ' Append mode creates the file when it is missing. Both branches open the writer the
            ' same way with gb2312 encoding, so header and data lines share one encoding.
            oTs = My.Computer.FileSystem.OpenTextFileWriter(path, True, System.Text.Encoding.GetEncoding("gb2312"))
            oTs.WriteLine(ResourceComm.GetResourceInfo("M_time") & vbTab & ResourceComm.GetResourceInfo("C_username") & vbTab & ResourceComm.GetResourceInfo("C_operName") & vbTab & ResourceComm.GetResourceInfo("M_OperationObjId") & vbTab & ResourceComm.GetResourceInfo("M_OperationObjName") & vbTab & ResourceComm.GetResourceInfo("M_OperationObjType"))
        Else
            oTs = My.Computer.FileSystem.OpenTextFileWriter(path, True, System.Text.Encoding.GetEncoding("gb2312"))
        End If

        ' Six tab-separated fields with a millisecond timestamp; optional arguments left empty
        ' still produce empty fields, so columns stay aligned with the header.
        sLogOp = Format(Now, "yyyy-MM-dd HH:mm:ss fff") & vbTab & Who & vbTab & opName & vbTab & opObjId & vbTab & opObjName & vbTab & opObjType
        oTs.WriteLine(sLogOp)
        oTs.Close()
    End Sub

    Public Shared Function GetClassName(ByVal clsId As String) As String
        Dim MyDaRs As BaseDataReader
        Dim sSql As String
        ' On a "sql" database the id is compared as given; on other types both sides are
        ' upper-cased, so "abc" finds a row stored as "ABC".
        If AccessDatabase.DatabaseType = "sql" Then
            sSql = "select * from classes where id='" & Replace(clsId, "'", "''") & "'"
        Else
            sSql = "select * from classes where upper(id)='" & UCase(Replace(clsId, "'", "''")) & "'"
        End If

        MyDaRs = New BaseDataReader(sSql)
        ' No matching class gives an empty string; otherwise the Name of the first row is
        ' returned.
        If Not MyDaRs.Read Then
            GetClassName = ""
        Else
            GetClassName = MyDaRs("Name").ToString()
        End If
        MyDaRs.Close()
    End Function

    Public Shared Function GetClassID(ByVal clsName As String) As String
        Dim MyDaRs As BaseDataReader
        ' Two display names from resources map to fixed ids without a query; any other name is
        ' looked up in the same classes table GetClassName reads, with an exact, case-sensitive
        ' name match and a trimmed id.
        If clsName = ResourceComm.GetResourceInfo("l") Then
            GetClassID = "partrevision"
        ElseIf clsName = ResourceComm.GetResourceInfoReplace("C_partrelation") Then
            GetClassID = "parttopart"
        Else
            Dim sSql As String
            sSql = "select * from classes where name='" & Replace(clsName, "'", "''") & "'"
            MyDaRs = New BaseDataReader(sSql)
            If Not MyDaRs.Read Then
                GetClassID = ""
            Else
                GetClassID = Trim(MyDaRs("id").ToString())
            End If
            MyDaRs.Close()
        End If

    End Function

    Public Shared Function IsPartType(ByVal classId As String) As Boolean
        ' Row 0 of ColPartType holds the class ids checked here; the loop covers columns 0 to
        ' UBound-1, so with UBound 3 it checks columns 0, 1 and 2. No match leaves the result at
        ' its default False.
        Dim PartType(,) As String = g_PartTypeProcess.ColPartType
        Dim j As Integer
        For j = 0 To UBound(PartType, 2) - 1
            If PartType(0, j) = classId Then
                IsPartType = True
                Exit Function
            End If
        Next
    End Function

    Public Shared Function GetNameFromId(ByVal id As String, ByVal ver As Integer, ByVal objType As String) As String
        Dim sSql As String

        ' PartMaster reads PMaster by id and ignores ver; any other objType is used directly as
        ' the table name and matched on oid and version.
        If objType = "PartMaster" Then
            sSql = "select name from PMaster  where id = '" & Replace(id, "'", "''") & "'"
        Else
            sSql = "select name from " & objType & " where oid = '" & Replace(id, "'", "''") & "' and version = " & ver
        End If
        Dim MyDar As New DEL.Common.Data.BaseDataReader(sSql)
        ' When no row is found the result is never assigned, so the function returns Nothing.
        If MyDar.Read() Then
            GetNameFromId = MyDar(0)
        End If
        MyDar.Close()
    End Function

    Public Shared Function GetNameFromObjectId(ByVal objectId As String, ByVal ver As Integer, ByVal objType As String) As String
        Dim sSql As String

        ' Same table choice as GetNameFromId, but rows are matched on EvvovoObjectId instead of id
        ' or oid.
        If objType = "PartMaster" Then
            sSql = "select name from PMaster  where EvvovoObjectId = '" & Replace(objectId, "'", "''") & "'"
        Else
            sSql = "select name from " & objType & " where EvvovoObjectId = '" & Replace(objectId, "'", "''") & "' and version = " & ver
        End If
        Dim MyDar As New DEL.Common.Data.BaseDataReader(sSql)
        MyDar.Read()
        GetNameFromObjectId = MyDar(0)
        MyDar.Close()
    End Function

    '检查是否已经被检出
    Public Shared Function CheckObjEdit(ByVal objId As String, ByRef objVer As String, _
                                        ByRef objCheckPsn As String, ByRef status As String, Optional ByVal isPart As Boolean = True) As Boolean
        Dim MyDaRs As BaseDataReader
        Dim sSql As String

        ' isPart picks workspace rows whose type equals the resource text under key l, or rows
        ' whose type differs from it; the non-"sql" branch upper-cases the oid for a
        ' case-insensitive match.
        If AccessDatabase.DatabaseType = "sql" Then
            If isPart Then
                sSql = "select * from pdmworkspace where type = '" & ResourceComm.GetResourceInfo("l") & "' and oid='" & Replace(objId, "'", "''") & "'"
            Else
                sSql = "select * from pdmworkspace where type<> '" & ResourceComm.GetResourceInfo("l") & "' and oid='" & Replace(objId, "'", "''") & "'"
            End If
        Else
            If isPart Then
                sSql = "select * from pdmworkspace where type ='" & ResourceComm.GetResourceInfo("l") & "' and upper(oid)='" & UCase(Replace(objId, "'", "''")) & "'"
            Else
                sSql = "select * from pdmworkspace where type<> '" & ResourceComm.GetResourceInfo("l") & "' and upper(oid)='" & UCase(Replace(objId, "'", "''")) & "'"
            End If
        End If

        MyDaRs = New BaseDataReader(sSql)

        ' With no workspace row the ByRef outputs keep the values the caller passed in.
        If Not MyDaRs.Read Then
            CheckObjEdit = False
        Else
            ' The three ByRef outputs are filled whenever a row exists, even if the function then
            ' returns False, so callers can show who holds the object.
            objVer = MyDaRs("rev").ToString()
            objCheckPsn = MyDaRs("Owner").ToString()
            status = MyDaRs("status").ToString()
            '被客户端迁入
            If LCase(objCheckPsn) <> LCase(g_PdmSystem.CurUser) Then
                CheckObjEdit = False
            ElseIf status = "1" Then
                CheckObjEdit = False
            Else
                CheckObjEdit = True
            End If
        End If

        MyDaRs.Close()

    End Function

    ''' <summary>
    ''' Fills arrPDMDict with newDictionary rows for a document type and, unless template or not
    ''' isDownload, downloads that type's structure file. Non-template calls fall back to the
    ''' default_docclass rows when the type has none, and isDefault reports that fallback.
    ''' </summary>
    Public Shared Function NewInitPDMDict(ByVal docTypeID As String, ByRef arrPDMDict() As PDMGlobal.pdmDict, Optional ByVal template As Boolean = False, _
                                           Optional ByRef modFile As String = "", Optional ByVal isDownload As Boolean = True, Optional ByRef isDefault As Boolean = False) As Boolean
        NewInitPDMDict = False
        ' Slot 0 is never filled; entries start at index 1. If no row is found the array keeps one
        ' empty slot at index 1.
        ReDim arrPDMDict(1)
        Dim MyDaRs As BaseDataReader
        Dim sSql As String
        If template Then
            ' The doctype column holds ids wrapped in @ signs, so id "A" matches "@A@" but not
            ' "@AB@". Template rows are those with type '11'; other calls take every other type.
            sSql = "SELECT * FROM newDictionary  where doctype like '%@" & SqlText(docTypeID) & "@%' and type='11'"
        Else
            sSql = "SELECT * FROM newDictionary  where doctype like '%@" & SqlText(docTypeID) & "@%' and type<>'11'"
        End If
        MyDaRs = New BaseDataReader(sSql)
        If MyDaRs.HasRows Then
            Dim Index As Integer = 1
            Do While MyDaRs.Read()
                ' Growing the array by one per row leaves UBound equal to the row count, e.g.
                ' three rows give entries 1, 2 and 3.
                ReDim Preserve arrPDMDict(Index)
                ' dictOid is set to the requested type id rather than read from the row, which
                ' PdmDictCheck later compares against.
                arrPDMDict(Index).dictOid = docTypeID
                arrPDMDict(Index).customerName = Trim(MyDaRs("UserName").ToString())
                arrPDMDict(Index).systemName = Trim(IIf(IsDBNull(MyDaRs("sysname").ToString()), "", MyDaRs("sysname").ToString()))
                arrPDMDict(Index).type = Trim(IIf(IsDBNull(MyDaRs("type").ToString()), "", MyDaRs("type").ToString()))
                Index = Index + 1
            Loop
            MyDaRs.Close()
        Else
            MyDaRs.Close()
            ' A template with no rows of its own returns False at once, with no default fallback
            ' and isDefault left as passed.
            If template Then
                Return False
            End If
            ' Default rows are stored under the requested docTypeID, so callers see them as
            ' belonging to that type.
            sSql = "SELECT * FROM newDictionary  where doctype like '%@default_docclass%'"
            MyDaRs = New BaseDataReader(sSql)
            If MyDaRs.HasRows Then
                Dim Index As Integer = 1
                Do While MyDaRs.Read()
                    ReDim Preserve arrPDMDict(Index)
                    arrPDMDict(Index).dictOid = docTypeID
                    arrPDMDict(Index).customerName = Trim(MyDaRs("UserName").ToString())
                    arrPDMDict(Index).systemName = Trim(IIf(IsDBNull(MyDaRs("sysname").ToString()), "", MyDaRs("sysname").ToString()))
                    arrPDMDict(Index).type = Trim(IIf(IsDBNull(MyDaRs("type").ToString()), "", MyDaRs("type").ToString()))
                    Index = Index + 1
                Loop
                ' isDefault becomes True only if default rows exist; with none the download below
                ' still uses docTypeID's structure file.
                isDefault = True
            End If
            MyDaRs.Close()
        End If

        '将结构定义文件下载到客户端
        If template Then '是模板不需要进行下列工作
            ' Templates skip the structure download, so modFile is left unchanged.
            Return True
        End If

        If isDownload Then
            '查找默认的结构定义文件
            If isDefault Then
                ' The download key is either default_docclass_structure or docTypeID followed by
                ' _structure; modFile receives the downloaded path by reference. The fourth
                ' argument is passed through unchanged.
                If FileLoadFromDB.File_DownLoadFromDB("default_docclass_structure", modFile, My.Application.Info.DirectoryPath, "1111") Then
                    ' When the downloaded file is not already named structure.mod it is copied,
                    ' overwriting, to structure.mod in the application directory, so after a
                    ' successful download a file under that fixed name is present. The return
                    ' value follows the download result.
                    If InStr(modFile, "structure.mod") = 0 Then
                        My.Computer.FileSystem.CopyFile(modFile, My.Application.Info.DirectoryPath & "\" & "structure.mod", True)
                    End If
                    Return True
                Else
                    Return False
                End If
            Else
                If FileLoadFromDB.File_DownLoadFromDB(docTypeID & "_structure", modFile, My.Application.Info.DirectoryPath, "1111") Then
                    If InStr(modFile, "structure.mod") = 0 Then
                        My.Computer.FileSystem.CopyFile(modFile, My.Application.Info.DirectoryPath & "\" & "structure.mod", True)
                    End If
                    Return True
                Else
                    Return False
                End If
            End If
        Else
            ' With isDownload False the dictionary array is filled but no file is fetched, and
            ' True is returned.
            Return True
        End If
    End Function

    '检查是否已在库中指定文档类型下建立了指定的属性
    Public Shared Function PdmDictCheck(ByVal customerName As String, ByVal systemName As String, ByVal dictOid As String, ByVal typeInt As Integer, ByVal arrPDMDict() As PDMGlobal.pdmDict) As Boolean
        Dim i As Integer
        Try
            PdmDictCheck = False
            ' Searches from index 1, matching NewInitPDMDict's layout; all four keys must agree,
            ' with the strings trimmed and compared without case and the type converted by CInt,
            ' so a stored " 2 " matches typeInt 2.
            For i = 1 To UBound(arrPDMDict)
                If LCase(Trim(arrPDMDict(i).dictOid)) = LCase(Trim(dictOid)) And LCase(Trim(arrPDMDict(i).systemName)) = LCase(Trim(systemName)) And LCase(Trim(arrPDMDict(i).customerName)) = LCase(Trim(customerName)) And CInt(Trim(arrPDMDict(i).type)) = typeInt Then
                    Return True
                End If
            Next
        Catch ex As Exception
            ' A type that CInt cannot convert throws and lands here, returning False even if a
            ' later entry would have matched.
            PdmDictCheck = False
        End Try
    End Function

    '得到关联过的.,产品结构树中用
    Public Shared Function GetAssociatedObj(ByVal objAttribute As Collection, ByVal objAttrvalue As Collection, ByVal objType As String, ByRef pdmObjAssociated() As PDMGlobal.ObjAssociated) As Boolean
        ' objAttribute and objAttrvalue are parallel 1-based Collections: attribute name i pairs
        ' with value i. Results go into pdmObjAssociated from index 1, and the return value is
        ' True once at least one entry is added.
        Dim MyDar, MyDar1 As BaseDataReader
        Dim i, j As Integer
        Dim TypeLoop, AssLoop As Integer
        Dim sSql As String
        Dim sSqlWhere As String
        Dim pdmtodocTypeId(,) As String
        Dim bCheck As Boolean
        Dim cJ As Integer
        cJ = 0
        GetAssociatedObj = False
        ' For partrevision the mapping goes from part attributes (partName) to document columns
        ' (docName) and finds documents; for any other type it goes the other way and finds part
        ' revisions.
        If objType = "partrevision" Then
            '得到所有零件
            If UBound(g_Dictionary.PdmDict) = 1 And g_Dictionary.PdmDict(1).docName = "oid" Then
                sSql = "select oid,name, doctype, currevision from pdmDocmaster where  "
                ' objOprate selects the match rule: empty means equality; the M_Before resource
                ' text means prefix match on the first objDigit characters; M_Back means suffix
                ' match. Example: value AB1234 with objDigit 2 under M_Before gives oid like 'AB%'
                ' and len('AB1234')>=2.
                If g_Dictionary.PdmDict(1).objOprate = "" Then
                    For i = 1 To objAttribute.Count
                        If g_Dictionary.PdmDict(1).partName = objAttribute.Item(i).ToString Then
                            sSql = sSql & g_Dictionary.PdmDict(1).docName & "='" & SqlText(objAttrvalue.Item(i)) & "' "
                        End If
                    Next
                ElseIf g_Dictionary.PdmDict(1).objOprate = ResourceComm.GetResourceInfo("M_Before") Then
                    For i = 1 To objAttribute.Count
                        If g_Dictionary.PdmDict(1).partName = objAttribute.Item(i).ToString Then
                            sSql = sSql & g_Dictionary.PdmDict(1).docName & " like '" & SqlText(Left(objAttrvalue.Item(i), g_Dictionary.PdmDict(1).objDigit)) & "%' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & g_Dictionary.PdmDict(1).objDigit & " "
                        End If
                    Next
                ElseIf g_Dictionary.PdmDict(1).objOprate = ResourceComm.GetResourceInfo("M_Back") Then
                    For i = 1 To objAttribute.Count
                        If g_Dictionary.PdmDict(1).partName = objAttribute.Item(i).ToString Then
                            sSql = sSql & g_Dictionary.PdmDict(1).docName & " like '%" & SqlText(Right(objAttrvalue.Item(i), g_Dictionary.PdmDict(1).objDigit)) & "' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & g_Dictionary.PdmDict(1).objDigit & " "
                        End If
                    Next
                End If
                ' When UserInputSetting is "1", only rows held by the current user with status 1
                ' are returned.
                If g_Dictionary.UserInputSetting = "1" Then
                    sSql = sSql & "and holder='" & g_PdmSystem.CurUser & "' and status=1"
                End If
                MyDar = New BaseDataReader(sSql)
                ' Every row is appended without a duplicate check, growing the array one slot per
                ' row.
                Do While MyDar.Read
                    cJ = cJ + 1
                    ReDim Preserve pdmObjAssociated(cJ)
                    pdmObjAssociated(cJ).objAssociatedId = Trim(MyDar("oid").ToString)
                    pdmObjAssociated(cJ).objAssociatedVer = Trim(MyDar("curRevision").ToString)
                    pdmObjAssociated(cJ).objAssociatedType = Trim(MyDar("doctype").ToString)
                    pdmObjAssociated(cJ).objAssociatedName = Trim(MyDar("Name").ToString)
                    GetAssociatedObj = True
                Loop
                MyDar.Close()
                Exit Function
            Else
                ' General case: each mapping contributes at most one condition, taken from the
                ' first attribute whose name matches, and all conditions are joined with OR inside
                ' one parenthesis.
                sSqlWhere = " and ("
                For TypeLoop = 1 To UBound(g_Dictionary.PdmDict)
                    If g_Dictionary.PdmDict(TypeLoop).objOprate = "" Then
                        For i = 1 To objAttribute.Count
                            If g_Dictionary.PdmDict(TypeLoop).partName = objAttribute.Item(i).ToString Then
                                ' Non-"sql" databases lower-case both the column and the value, so
                                ' matching ignores case.
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sSqlWhere = sSqlWhere & " b." & g_Dictionary.PdmDict(TypeLoop).docName & "='" & SqlText(objAttrvalue.Item(i)) & "' " & " or "
                                Else
                                    sSqlWhere = sSqlWhere & " lower(b." & g_Dictionary.PdmDict(TypeLoop).docName & ")='" & LCase(SqlText(objAttrvalue.Item(i))) & "' " & " or "
                                End If
                                Exit For
                            End If
                        Next
                    ElseIf g_Dictionary.PdmDict(TypeLoop).objOprate = ResourceComm.GetResourceInfo("M_Before") Then
                        For i = 1 To objAttribute.Count
                            If g_Dictionary.PdmDict(TypeLoop).partName = objAttribute.Item(i).ToString Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sSqlWhere = sSqlWhere & " b." & g_Dictionary.PdmDict(TypeLoop).docName & " like '" & SqlText(Left(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit))) & "%' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                                Else
                                    sSqlWhere = sSqlWhere & " lower(b." & g_Dictionary.PdmDict(TypeLoop).docName & ") like '" & SqlText(LCase(Left(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit)))) & "%' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                                End If
                                Exit For
                            End If
                        Next
                    ElseIf g_Dictionary.PdmDict(TypeLoop).objOprate = ResourceComm.GetResourceInfo("M_Back") Then
                        For i = 1 To objAttribute.Count
                            If g_Dictionary.PdmDict(TypeLoop).partName = objAttribute.Item(i).ToString Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sSqlWhere = sSqlWhere & " b." & g_Dictionary.PdmDict(TypeLoop).docName & " like '%" & SqlText(Right(objAttrvalue.Item(i).ToString, CInt(g_Dictionary.PdmDict(TypeLoop).objDigit))) & "' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                                Else
                                    sSqlWhere = sSqlWhere & " lower(b." & g_Dictionary.PdmDict(TypeLoop).docName & ") like '%" & SqlText(LCase(Right(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit)))) & "' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' The trailing "or " is cut and the parenthesis closed only when at least one
                ' condition was added.
                If Right(sSqlWhere, 3) = "or " Then
                    sSqlWhere = Left(sSqlWhere, Len(sSqlWhere) - 3)
                    sSqlWhere = sSqlWhere & " )"
                End If
                ' ColDocType row 0 gives the table joined as b and row 1 the doctype id; the loop
                ' starts at column 1, and each document type is queried separately against
                ' pdmDocmaster on oid.
                pdmtodocTypeId = g_DocType.ColDocType
                For j = 1 To UBound(pdmtodocTypeId, 2)
                    sSql = "select DISTINCT  a.oid as oid,a.name as name,a.doctype as doctype,a.currevision " & _
                        "as currevision from pdmDocmaster a , " & pdmtodocTypeId(0, j) & "  b  " & _
                        " where a.doctype='" & pdmtodocTypeId(1, j) & "' and a.oid=b.oid "
                    sSql = sSql & sSqlWhere
                    If g_Dictionary.UserInputSetting = "1" Then
                        sSql = sSql & "and a.holder='" & g_PdmSystem.CurUser & "' and a.status=1"
                    End If

                    If Err.Number <> 0 Then
                        Resume
                    End If
                    ' From here any runtime error jumps to Err000, which makes the result False
                    ' even though entries already added stay in pdmObjAssociated.
                    On Error GoTo Err000
                    MyDar = New BaseDataReader(sSql)
                    Do While MyDar.Read
                        bCheck = False
                        ' The oid is compared with entries 1 through cJ-1 collected so far, and a
                        ' row is added only when no match is found there.
                        For AssLoop = 1 To cJ - 1
                            If pdmObjAssociated(AssLoop).objAssociatedId = Trim(MyDar("oid").ToString) Then
                                bCheck = True
                                Exit For
                            End If
                        Next
                        If bCheck = False Then
                            cJ = cJ + 1
                            ReDim Preserve pdmObjAssociated(cJ)
                            pdmObjAssociated(cJ).objAssociatedId = Trim(MyDar("oid").ToString)
                            pdmObjAssociated(cJ).objAssociatedVer = Trim(MyDar("curRevision").ToString)
                            pdmObjAssociated(cJ).objAssociatedType = Trim(MyDar("doctype").ToString)
                            pdmObjAssociated(cJ).objAssociatedName = Trim(MyDar("Name").ToString)
                            GetAssociatedObj = True
                        End If
                    Loop
                    MyDar.Close()
                Next
                Exit Function
            End If
        Else
            ' Reverse direction: PMaster joined with PartRevision, dictionary docName compared
            ' with the attribute names and partName used as the column in b.
            sSql = "select DISTINCT b.id as id,b.version as version from PMaster a , PartRevision b  where a.id=b.id  and ("
            For TypeLoop = 1 To UBound(g_Dictionary.PdmDict)
                If g_Dictionary.PdmDict(TypeLoop).objOprate = "" Then
                    For i = 1 To objAttribute.Count
                        ' Equality and prefix rules compare the attribute name without case; the
                        ' suffix rule below compares it exactly.
                        If LCase(g_Dictionary.PdmDict(TypeLoop).docName) = LCase(objAttribute.Item(i).ToString) Then
                            If AccessDatabase.DatabaseType = "sql" Then
                                sSql = sSql & " b." & g_Dictionary.PdmDict(TypeLoop).partName & "='" & SqlText(objAttrvalue.Item(i)) & "' " & " or "
                            Else
                                sSql = sSql & " lower(b." & g_Dictionary.PdmDict(TypeLoop).partName & ")='" & LCase(SqlText(objAttrvalue.Item(i))) & "' " & " or "
                            End If
                            Exit For
                        End If
                    Next
                ElseIf g_Dictionary.PdmDict(TypeLoop).objOprate = ResourceComm.GetResourceInfo("M_Before") Then
                    For i = 1 To objAttribute.Count
                        If LCase(g_Dictionary.PdmDict(TypeLoop).docName) = LCase(objAttribute.Item(i).ToString) Then
                            If AccessDatabase.DatabaseType = "sql" Then
                                sSql = sSql & " b." & g_Dictionary.PdmDict(TypeLoop).partName & " like '" & SqlText(Left(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit))) & "%' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                            Else
                                sSql = sSql & " lower(b." & g_Dictionary.PdmDict(TypeLoop).partName & ") like '" & SqlText(LCase(Left(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit)))) & "%' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                            End If
                            Exit For
                        End If
                    Next
                ElseIf g_Dictionary.PdmDict(TypeLoop).objOprate = ResourceComm.GetResourceInfo("M_Back") Then
                    For i = 1 To objAttribute.Count
                        If g_Dictionary.PdmDict(TypeLoop).docName = objAttribute.Item(i).ToString Then
                            If AccessDatabase.DatabaseType = "sql" Then
                                sSql = sSql & " b." & g_Dictionary.PdmDict(TypeLoop).partName & " like '%" & SqlText(Right(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit))) & "' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                            Else
                                sSql = sSql & " lower(b." & g_Dictionary.PdmDict(TypeLoop).partName & ") like '%" & SqlText(LCase(Right(objAttrvalue.Item(i), CInt(g_Dictionary.PdmDict(TypeLoop).objDigit)))) & "' and len('" & SqlText(objAttrvalue.Item(i)) & "')>=" & CInt(g_Dictionary.PdmDict(TypeLoop).objDigit) & " or "
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next
            If Right(sSql, 3) = "or " Then
                sSql = Left(sSql, Len(sSql) - 3)
                sSql = sSql & " )"
            End If
            If g_Dictionary.UserInputSetting = "1" Then
                If AccessDatabase.DatabaseType = "sql" Then
                    ' The holder filter here uses a.attr=1. Ordering by id and then version
                    ' descending puts the newest matching version of each id first.
                    sSql = sSql & "and a.holder='" & g_PdmSystem.CurUser & "' and a.attr=1 order by b.id, b.version DESC"
                Else
                    sSql = sSql & "and lower(a.holder)='" & LCase(g_PdmSystem.CurUser) & "' and a.attr=1 order by b.id, b.version DESC"
                End If
            Else
                sSql = sSql & "order by b.id, b.version DESC"
            End If

            MyDar1 = New BaseDataReader(sSql)
            Do While MyDar1.Read
                bCheck = False
                ' Only the first row per id is kept, so each part gets its highest matching
                ' version: rows (P1,3) and (P1,2) keep P1 with version 3. Type and name are not
                ' filled in this branch.
                For AssLoop = 1 To cJ
                    If pdmObjAssociated(AssLoop).objAssociatedId = Trim(MyDar1("id").ToString) Then
                        bCheck = True
                        Exit For
                    End If
                Next
                If bCheck = False Then
                    cJ = cJ + 1
                    ReDim Preserve pdmObjAssociated(cJ)
                    pdmObjAssociated(cJ).objAssociatedId = Trim(MyDar1("id").ToString)
                    pdmObjAssociated(cJ).objAssociatedVer = Trim(MyDar1("version").ToString)
                    GetAssociatedObj = True
                End If
            Loop
            MyDar1.Close()

            Exit Function
        End If
' Reached only through On Error, since every branch above leaves with Exit Function.
Err000:
        GetAssociatedObj = False
    End Function

    '取到所有管理的对象
    Public Shared Function GetManageObj() As Collection
        Dim sSql As String
        Dim MyDaRs As BaseDataReader
        Dim coll As New Collection
        ' Each name is stored with its clsid as key, in name order; a repeated clsid makes
        ' Collection.Add throw.
        sSql = "select * from manageobj order by name "
        MyDaRs = New BaseDataReader(sSql)
        Do While MyDaRs.Read()
            coll.Add(MyDaRs("name").ToString(), MyDaRs("clsid").ToString())
        Loop
        MyDaRs.Close()
        GetManageObj = coll
    End Function

    ''取到所有 附带excel模板的对象
    Public Shared Function GetObjExcelModel(ByVal objType As String) As Collection
        Dim sSql As String
        Dim MyDaRs As BaseDataReader
        ' Only the column side is lower-cased, so objType has to be given in lower case to match.
        sSql = "select distinct doctype doctype from newdictionary where lower(type)= '" & Replace(objType, "'", "''") & "'"
        Dim objectType As String
        Dim coll As New Collection
        MyDaRs = New BaseDataReader(sSql)
        If MyDaRs.HasRows Then
            Do While MyDaRs.Read
                objectType = Trim(MyDaRs("doctype").ToString())
                ' Keeps the text from the second character up to the first <, e.g. #Drawing<1> has
                ' < at 9, giving Mid(s, 2, 7) = Drawing. A value with no < gives a negative
                ' length, which Mid rejects with an exception.
                objectType = Mid(objectType, 2, InStr(1, objectType, "<") - 2)
                coll.Add(objectType)
            Loop
        End If
        MyDaRs.Close()
        GetObjExcelModel = coll
    End Function

    '取到所有集成软件
    Public Shared Function GetIntegratedSoft() As Collection
        Dim sSql As String
        Dim MyDaRs As BaseDataReader
        sSql = "SELECT pdmintegrate from FenmeNoIntegrateSoft order by pdmintegrate"
        Dim strTemp As String
        Dim coll As New Collection
        MyDaRs = New BaseDataReader(sSql)
        ' Values are trimmed and added without a key, so duplicates are kept in query order.
        Do While MyDaRs.Read
            strTemp = Trim(MyDaRs("pdmintegrate").ToString())
            coll.Add(strTemp)
        Loop
        MyDaRs.Close()
        GetIntegratedSoft = coll
    End Function

    Public Shared Function GetObjIdFromName(ByVal objName As String) As String
        Dim objType As String
        ' The resource text under key l maps to PartMaster, the value GetNameFromId and
        ' GetNameFromObjectId treat specially; other names are resolved through g_DocType.
        If objName = ResourceComm.GetResourceInfo("l") Then
            objType = "PartMaster"
        Else
            objType = g_DocType.GetTypeId(objName)
        End If
        GetObjIdFromName = objType
    End Function

    Public Shared Function SaveAndSendMessageToServer(ByVal inceptor As String, ByVal msgTitle As String, ByVal msgContent As String) As Boolean
        Dim sMsgText As String
        Dim sCSendDate As String
        Try

            ' One timestamp is shared by both saved records and the socket text, so all three
            ' refer to the same message.
            sCSendDate = DEL.Common.DelCommFunc.DatNow()
            MessageCommFunc.SaveMsgInfo(msgTitle, sCSendDate, "2", msgContent, "", g_PdmSystem.CurUser)

            MessageCommFunc.SaveMsgServer(g_PdmSystem.CurUser, sCSendDate, inceptor, "1900-1-1", "0", msgTitle, "2", g_PdmSystem.Host, "0", "0")

            ' The notification joins sender, receiver, title and send time with "@@" and is sent
            ' to the application server.
            sMsgText = g_PdmSystem.CurUser & "@@" & inceptor & "@@" & msgTitle & "@@" & sCSendDate
            Evvovo.FenmeNo.BRL.Socket.SocketCommFunc.SendMessage(g_PdmSystem.AppServer, PDMGlobal.LoginType.Message, sMsgText)
            Return True
        Catch ex As Exception
            ' An exception at any step gives False, but records already saved by earlier steps are
            ' not removed.
            Return False
        End Try
    End Function

    '检查数据库是否匹配
    Public Shared Function IsSQLMatch() As Boolean
        Dim ids As New Collection
        Dim count As Integer = 0
        Dim j As Integer
        Dim revision As Integer '1300
        Dim Build As Integer '28
        Try
            Build = My.Application.Info.Version.Build   '得到系统的版本

            ' ids holds four-character build numbers as strings, highest first, read from the
            ' database.
            ids = GetRevisionCollection()
            If ids.Count = 0 Then
                If Build > 999 Then '数据库版本为0，软件算法版本是1300之后的起始版本1000，匹配错误
                    Return False
                Else
                    Return True
                End If
            Else
                ' Option Strict Off lets the first string convert to Integer; the software build
                ' may not be higher than the newest database build.
                revision = ids(1)
                If Build > revision Then
                    Return False
                Else
                    ' Counts how many numbers from revision down to 1000 appear in ids. Every one
                    ' must be present: for revision 1003, builds 1000, 1001, 1002 and 1003 give
                    ' count 4 = 1003-1000+1.
                    For j = revision To 1000 Step -1
                        For Each rev As Integer In ids
                            If j = rev Then
                                count = count + 1
                                Exit For
                            End If
                        Next
                    Next
                End If

                If count = revision - 1000 + 1 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            ' After the message box the function returns its default False.
            MsgBox(ResourceComm.GetResourceInfo("M_CheckDatabaseVersionMatchTips") & ex.Message)
        End Try

    End Function

    Public Shared Function GetRevisionCollection() As Collection
        Dim sSql As String
        Dim ids As New Collection
        Try
            ' Reversing the string takes the part between the last two dots: x.0.1003.7 reverses
            ' to 7.3001.0.x, the dots sit at 2 and 7, so substring(3, 4) gives 3001, reversed
            ' 1003. The like pattern limits that part to four characters, so descending text order
            ' matches numeric order when they are digits. The alias and functions are SQL Server
            ' syntax.
            sSql = "select BuildVersion = reverse(substring(reverse(pdmRevision),charindex('.',reverse(pdmRevision))+1,charindex('.',reverse(pdmRevision),charindex('.',reverse(pdmRevision))+1)-charindex('.',reverse(pdmRevision))-1))FROM FenmeNo_ProductVer where pdmrevision like '%.0.____.%' order by BuildVersion desc"
            Dim dr As New DEL.Common.Data.BaseDataReader(sSql)
            While dr.Read()
                ids.Add(dr(0).ToString())
            End While
            dr.Close()
        Catch ex As Exception
            ' On error the message is shown and whatever was read before the failure is still
            ' returned.
            MsgBox(ResourceComm.GetResourceInfo("M_ReadDatabaseVersionMatchTip") & ex.Message)
        End Try
        Return ids
    End Function

    '判断PropID这个属性是否在TypeID这个对象是唯一的
    Public Shared Function IsOnlyProp(ByVal typeId As String, ByVal propId As String) As Boolean
        Dim sSql As String
        Dim MyDar As BaseDataReader
        sSql = "select IsOnly from classprops where class='" & Replace(typeId, "'", "''") & "' and prop = '" & Replace(propId, "'", "''") & "'"
        MyDar = New BaseDataReader(sSql)
        ' True only if the first matching row has IsOnly equal to 1; with no row the result stays
        ' False.
        If MyDar.HasRows Then
            MyDar.Read()
            If CInt(MyDar(0)) = 1 Then
                IsOnlyProp = True
            Else
                IsOnlyProp = False
            End If
        End If
        MyDar.Close()
    End Function

    '取得该对象所有唯一的属性
    Public Shared Function GetAllOnlyProp(ByVal typeId As String) As Collection
        Dim coll As New Collection
        Dim sSql As String
        Dim MyDar As BaseDataReader
        ' Returns the names of every property flagged IsOnly = 1 for the class, in query order.
        sSql = "select Prop from classprops where class='" & Replace(typeId, "'", "''") & "' and IsOnly = 1"
        MyDar = New BaseDataReader(sSql)
        Do While MyDar.Read()
            coll.Add(CStr(MyDar(0)))
        Loop
        MyDar.Close()
        GetAllOnlyProp = coll
    End Function

    '取得所有对象类型的唯一属性，返回结果是一个collection集合，每个集合元素是一个虚拟表，包含name，value
    Public Shared Function GetAllOnlyProp() As Collection
        Dim coll As New Collection
        Dim otherColl As Collection
        Dim sSql As String
        Dim MyDar As BaseDataReader
        Dim i As Integer
        Dim typeId(,) As String
        typeId = g_PartTypeProcess.ColPartType
        ' Covers the same columns as IsPartType (0 to UBound-1). Each element is a Collection of
        ' property names for one part type, keyed by that type id; an id appearing twice makes Add
        ' throw.
        For i = 0 To UBound(typeId, 2) - 1
            sSql = "select Prop from classprops where class='" & typeId(0, i) & "' and IsOnly = 1"
            MyDar = New BaseDataReader(sSql)
            otherColl = New Collection
            Do While MyDar.Read()
                otherColl.Add(CStr(MyDar(0)))
            Loop
            MyDar.Close()
            coll.Add(otherColl, typeId(0, i))
        Next
        Return coll
    End Function

    '判断值是否已经在数据库中存在，true 代表属性的值唯一，false 表示 已经存在
    Public Shared Function PropValueIsOnly(ByVal typeId As String, ByVal clsId As String, ByVal propId As String, ByVal propValue As String, ByRef id As String, ByRef objectId As String) As Boolean
        Dim sSql As String
        Dim MyDar As BaseDataReader
        ' typeId "1" searches partrevision filtered by class; any other typeId uses clsId itself
        ' as the table. propId is placed in the SQL as a column name.
        If typeId = "1" Then
            sSql = "select id,EvvovoObjectId from partrevision  where " & propId & " = '" & Replace(propValue, "'", "''") & "' and type = '" & Replace(clsId, "'", "''") & "'"
        Else
            sSql = "select oid,EvvovoObjectId from " & clsId & " where " & propId & " = '" & Replace(propValue, "'", "''") & "'"
        End If
        MyDar = New BaseDataReader(sSql)
        If MyDar.HasRows Then
            ' On a hit, id and objectId come from the first row (id or oid, then EvvovoObjectId)
            ' and False means the value is already taken; with no row the outputs are left
            ' unchanged.
            MyDar.Read()
            id = MyDar(0)
            objectId = MyDar(1)
            PropValueIsOnly = False
        Else
            PropValueIsOnly = True
        End If
        MyDar.Close()
    End Function

    '判断该对象类型是否有指定的属性
    Public Shared Function PropIsExists(ByVal objClass As String, ByVal prop As String) As Boolean
        Dim sSql As String
        Dim MyDar As BaseDataReader
        sSql = "select prop from classprops where class='" & Replace(objClass, "'", "''") & "' and prop = '" & Replace(prop, "'", "''") & "'"
        MyDar = New BaseDataReader(sSql)
        ' Only checks that the class has the property at all, whatever its IsOnly flag.
        If MyDar.HasRows Then
            PropIsExists = True
        Else
            PropIsExists = False
        End If
        MyDar.Close()
    End Function

    ' 删去数据集ColProperties中的系统属性，只保留自定义的属性，便于其他模块将属性保存到数据库
    Public Shared Function GetCustomProp(ByVal dataObj As DEL.ClassProp.ColProperties) As String
        Dim CustomProp As String = ""
        ' name, type, id and predefined properties are skipped; each remaining one adds
        ' alias:value; with a null value written as empty.
        For Each item As DEL.ClassProp.ClassProperty In dataObj
            If item.Name = "name" Or item.Name = "type" Or item.Name = "id" Then 'name、type、id不保存
            ElseIf Not item.IsPredefined Then
                CustomProp = CustomProp & item.PdmAlias & ":" & IIf(IsDBNull(item.Value), "", item.Value) & ";"
            End If
        Next
        ' Removes the final semicolon, so properties A=1 and B=null give A:1;B: and none gives an
        ' empty string.
        If CustomProp.Length > 0 Then
            CustomProp = Mid(CustomProp, 1, CustomProp.Length - 1)
        End If
        GetCustomProp = CustomProp
    End Function

    Private Shared Function SqlText(ByVal value As Object) As String
        ' Convert.ToString turns Nothing and DBNull into an empty string, and doubling quotes
        ' keeps a value such as O'Neil inside one SQL literal.
        Return Convert.ToString(value).Replace("'", "''")
    End Function

End Class
