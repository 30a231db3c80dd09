' Updates, deletes and reads part records by building SQL text and running it through
' AccessDatabase. Text values pass through SqlText and numeric values through SqlNumber before
' they go into a statement. UpdatePart writes the base fields to several tables, then the dynamic
' properties to partrevision and a summary string to pmaster.allcustomprop, and then logs the
' change. DelPart runs a chain of checks, and each failed check returns a message. When every
' check passes, it deletes documents linked only to this part and removes the part's rows from the
' related tables. It returns "" on success. The lookup functions return "" or a default when no
' row matches.
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Part


Partial Public Class PartCommFunc

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' CDec converts the value, and InvariantCulture formats it with a period as the decimal
    ''' separator whatever the current culture is, so 3.5 is written as "3.5". A value CDec cannot
    ''' convert throws.
    ''' </summary>
    Private Shared Function SqlNumber(ByVal value As Object) As String
        Return CDec(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

#Region "使用更新零件属性函数UpdatePartMaster或oldUpdatePart"

    ''' <summary>
    ''' 功能1,根据更新的零件，更新零件下挂的所有属性
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="colAttr"></param>
    ''' <param name="colValue"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdatePart(ByVal partId As String, ByVal partVer As Integer, _
       ByVal colAttr As Collection, ByVal colValue As Collection, _
       ByVal partType As String, ByVal partName As String, ByVal objectId As String)

        ' Collects "alias:value;" pairs, which are later written to pmaster.allcustomprop.
        Dim strAllCustomProp As String = ""
        ' Becomes True as soon as colAttr has one entry. An empty colAttr skips both the
        ' dynamic-property update and the allcustomprop update.
        Dim bChange As Boolean = False
        Dim intIndex As Integer
        Dim strSql As String
        Dim cp As ClassProperty

        'base属性要更新
        strSql = "update pmaster set name='" & SqlText(partName) & "',EvvovoObjectId = '" & SqlText(objectId) & "' where id='" & SqlText(partId) & "'"
        ' pmaster is matched by id alone, so the name and object id change for the part as a
        ' whole, not per version.
        AccessDatabase.ExecuteNonQuery(strSql)
        ' The workspace row is matched by oid and by a type name read from resources.
        strSql = "update pdmworkspace set name='" & SqlText(partName) & "' where oid='" & SqlText(partId) & "' and type='" & ResourceComm.GetResourceInfo("M_ProductClsss") & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
        ' Only the given version's revision row gets the new name, type and object id.
        strSql = "update partrevision set name='" & SqlText(partName) & "',type='" & SqlText(partType) & "',EvvovoObjectId = '" & SqlText(objectId) & "' where id='" & SqlText(partId) & "' and version=" & partVer
        AccessDatabase.ExecuteNonQuery(strSql)
        'update the pdmdescription when called update ug/pro/se part common function
        strSql = "update FenmeNoTaskRelation set pdmobjid ='" & SqlText(objectId) & "' ,pdmdescription='" & SqlText(partName) & "' where pdmwkf='" & SqlText(partId) & "' and pdmmust=" & partVer
        ' Task relation rows are matched with pdmwkf as the part id and pdmmust as the version.
        AccessDatabase.ExecuteNonQuery(strSql)

        '动态属性写入库
        strSql = "update partrevision set "
        ' colAttr and colValue are 1-based and parallel: item i of colValue is the value for the
        ' ClassProperty at item i of colAttr. colValue must hold at least as many items as
        ' colAttr.
        For intIndex = 1 To colAttr.Count
            bChange = True
            cp = colAttr.Item(intIndex)
            ' The column name is taken from cp.Name as it stands, without quoting.
            strSql = strSql & cp.Name & "="
            ' Character types are quoted as text, and an empty value stays an empty string rather
            ' than null.
            If cp.DataType = "char" Or cp.DataType = "varchar" Then
                strSql = strSql & "'" & SqlText(colValue.Item(intIndex).ToString) & "',"
            ElseIf cp.DataType = "datetime" Then
                ' An empty datetime becomes null. Otherwise CDate parses the value and writes it
                ' as a fixed yyyy-MM-dd HH:mm:ss literal.
                If CStr(colValue.Item(intIndex)) = "" Then
                    strSql = strSql & "null,"
                Else
                    strSql = strSql & "'" & CDate(colValue.Item(intIndex)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                End If
            Else
                ' Every other data type is treated as numeric: empty text gives null, and anything
                ' else goes through SqlNumber. A value that does not convert throws here. There is
                ' no Try, so the base-field updates above stay applied while the rest is skipped.
                If CStr(colValue.Item(intIndex)) = "" Then
                    strSql = strSql & "null,"
                Else
                    strSql = strSql & SqlNumber(colValue.Item(intIndex)) & ","
                End If
            End If
            ' The summary uses the alias and the raw value. For example, aliases Weight and Color
            ' with values 2.5 and red give "Weight:2.5;Color:red;".
            strAllCustomProp = strAllCustomProp & cp.PdmAlias & ":" & colValue(intIndex).ToString & ";"
        Next

        If bChange Then
            ' Mid drops the trailing comma. For example, "update partrevision set a='x',b=null,"
            ' becomes "... b=null where id='P1' and version=2".
            strSql = Mid(strSql, 1, strSql.Length - 1) & " where id='" & SqlText(partId) & "' and version=" & CStr(partVer)
            AccessDatabase.ExecuteNonQuery(strSql)
            ' Drops the final semicolon, so the example becomes "Weight:2.5;Color:red".
            strAllCustomProp = Mid(strAllCustomProp, 1, strAllCustomProp.Length - 1)
            ' allcustomprop is replaced with the summary of only the properties passed in this
            ' call.
            strSql = "update pmaster set allcustomprop='" & SqlText(strAllCustomProp) & "' where id='" & SqlText(partId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
        End If
        '功能8,记录日志到数据库
        BrlCommFunc.SaveToLog(objectId, partName, partType, Define.g_PdmSystem.CurUser, "修改零件属性", True, "")
    End Sub

    ''' <summary>
    ''' 功能2,根据传递的文档状态修改零件状态
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="partVer"></param>
    ''' <param name="docStatus"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdatePartWithDocStatus(ByVal partId As String, ByVal partVer As Integer, ByVal docStatus As String)
        Dim strSql As String

        ' The document status is stored in the supplier column of the given version.
        strSql = "update partrevision set supplier='" & SqlText(docStatus) & "' where id='" & SqlText(partId) & "' and version = " & partVer
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    ''' <summary>
    ''' 功能2,根据传递的状态修改零件状态
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="partVer"></param>
    ''' <param name="status"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdatePartStatus(ByVal partId As String, ByVal partVer As Integer, ByVal status As String)
        Dim strSql As String

        ' The id is trimmed before matching, and only one version is changed.
        strSql = "update partrevision set status='" & SqlText(status) & "' where id='" & SqlText(Trim(partId)) & "' and version = " & partVer
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    ''' <summary>
    ''' 功能2,根据传递的状态修改零件状态
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="status"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdatePartStatus(ByVal partId As String, ByVal status As String)
        Dim strSql As String
        ' With no version filter, every revision of the part receives the status.
        strSql = "update partrevision set status='" & SqlText(status) & "' where id='" & SqlText(Trim(partId)) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    Public Shared Sub UpdatePmasterStatus(ByVal partId As String, ByVal status As Integer)
        Dim strSql As String
        ' DelPart refuses to delete a part whose attr is 1.
        strSql = "UPDATE pmaster set attr= " & status & " where id = '" & SqlText(partId) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub


    ''' <summary>
    ''' 功能3,根据文档的入库，将相应零件的版本修改
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="partVer"></param>
    ''' <param name="docId"></param>
    ''' <param name="docVer"></param>
    ''' <remarks></remarks>
    Public Shared Sub UpdatePartToDocVersion(ByVal partId As String, ByVal partVer As Integer, ByVal docId As String, ByVal docVer As Integer)
        Dim strSql As String
        ' Only docversion changes. The row is found by part id, part version and document id
        ' together.
        strSql = "update parttodoc set docversion=" & docVer & " where partid='" & SqlText(partId) & "' and partversion=" & partVer & " and docid='" & SqlText(docId) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    ''' <summary>
    ''' 功能8,删除零件，同时删除只与该零件相关联的文档
    ''' </summary>
    ''' <param name="id"></param>
    ''' <param name="ver"></param>
    ''' <returns>成功返回"",失败返回错误信息</returns>
    ''' <remarks></remarks>
    Public Shared Function DelPart(ByVal id As String, ByVal ver As Integer) As String
        Dim strSqlState As String
        Dim dr As BaseDataReader
        Dim strObjectId As String
        Dim strUsedByObjectId As String

        ' Each check below closes its reader and exits with a message. For database type "sql" the
        ' ids are compared directly; otherwise both sides are upper-cased for a case-insensitive
        ' match.
        Try
            '检查零件是否存在
            If AccessDatabase.DatabaseType = "sql" Then
                strSqlState = "select * from pmaster where id='" & SqlText(id) & "'"
            Else
                strSqlState = "select * from pmaster where upper(id)='" & SqlText(UCase(id)) & "'"
            End If
            dr = New BaseDataReader(strSqlState)
            ' A missing pmaster row gives a not-found message that shows the id as given.
            If Not dr.Read Then
                DelPart = ResourceComm.GetResourceInfoReplace("M_CannotFindPart") & " [ " & id & " ]。"
                dr.Close()
                Exit Function
            End If
            ' attr 1 blocks deletion. A null attr makes CInt throw, and the Catch below returns
            ' that error text.
            If CInt(dr("attr")) = 1 Then '2003-05-12增加是否被检出状态影响删除零件功能
                DelPart = ResourceComm.GetResourceInfoReplace("M_PartHadBeDetected")
                dr.Close()
                Exit Function
            End If
            ' The object id is kept for the messages of the later checks.
            strObjectId = dr("EvvovoObjectId")
            dr.Close()

            '检查零件版本是否存在
            If AccessDatabase.DatabaseType = "sql" Then
                strSqlState = "select * from partrevision where id='" & SqlText(id) & "' and version=" & ver
            Else
                strSqlState = "select * from partrevision where upper(id)='" & SqlText(UCase(id)) & "' and version=" & ver
            End If
            dr = New BaseDataReader(strSqlState)
            ' HasRows is enough here because only the version's existence matters.
            If Not dr.HasRows Then
                DelPart = ResourceComm.GetResourceInfoReplace("M_CannotFindPart") & " [ " & strObjectId & " ] " & ResourceComm.GetResourceInfo("M_of") & ResourceComm.GetResourceInfo("C_rev") & ver & "。"
                dr.Close()
                Exit Function
            End If
            dr.Close()

            '检查零件是否被其它零件使用
            If AccessDatabase.DatabaseType = "sql" Then
                ' Parents are found by joining parttopart to partrevision on superid and superver.
                ' The object id of the first row, with the highest superid, is named in the
                ' message.
                strSqlState = "select EvvovoObjectId from parttopart pp,partrevision p where pp.subid='" & SqlText(id) & "' and pp.superid = p.id and pp.superver = p.version order by superid DESC "
            Else
                strSqlState = "select EvvovoObjectId from parttopart pp,partrevision p where upper(pp.subid)='" & SqlText(UCase(id)) & "' and pp.superid = p.id and pp.superver = p.version order by superid DESC "
            End If
            dr = New BaseDataReader(strSqlState)
            If dr.Read Then
                strUsedByObjectId = dr("EvvovoObjectId")
                DelPart = ResourceComm.GetResourceInfo("l") & " [ " & strObjectId & " ] " & ResourceComm.GetResourceInfo("M_being") & " [ " & strUsedByObjectId & " ] " & ResourceComm.GetResourceInfo("M_UseCannotDelete")
                dr.Close()
                Exit Function
            End If
            dr.Close()

            '检查零件是否存在于Condition中，是否已被配置
            If AccessDatabase.DatabaseType = "sql" Then
                ' Both branches compare against the upper-cased id, but only the second applies
                ' upper() to the column as well.
                strSqlState = "select * from cfgCondition where subid='" & SqlText(UCase(id)) & "'"
            Else
                strSqlState = "select * from cfgCondition where upper(subid)='" & SqlText(UCase(id)) & "'"
            End If
            dr = New BaseDataReader(strSqlState)
            If dr.HasRows Then
                DelPart = ResourceComm.GetResourceInfo("l") & " [ " & strObjectId & " ] " & ResourceComm.GetResourceInfo("M_HadBeConfiguredCannotDel") & vbCrLf & ResourceComm.GetResourceInfoReplace("M_AscertainPartNotUseThenDel")
                dr.Close()
                Exit Function
            End If
            dr.Close()

            '检查零件组是否存在于Condition中，是否已被配置
            If AccessDatabase.DatabaseType = "sql" Then
                strSqlState = "select * from cfgGroupCondition where subid='" & SqlText(UCase(id)) & "'"
            Else
                strSqlState = "select * from cfgGroupCondition where upper(subid)='" & SqlText(UCase(id)) & "'"
            End If
            dr = New BaseDataReader(strSqlState)
            If dr.HasRows Then
                DelPart = ResourceComm.GetResourceInfo("l") & " [ " & strObjectId & " ] " & ResourceComm.GetResourceInfo("M_HadBeConfiguredCannotDel") & vbCrLf & ResourceComm.GetResourceInfoReplace("M_AscertainPartNotUseThenDel")
                dr.Close()
                Exit Function
            End If
            dr.Close()

            '检查零件是否有流程在走

            If AccessDatabase.DatabaseType = "sql" Then
                ' Any pdmrelationship row that targets the part blocks deletion.
                strSqlState = "select * from pdmrelationship where target='" & SqlText(UCase(id)) & "'"
            Else
                strSqlState = "select * from pdmrelationship where upper(target)='" & SqlText(UCase(id)) & "'"
            End If
            dr = New BaseDataReader(strSqlState)
            If dr.HasRows Then
                DelPart = ResourceComm.GetResourceInfo("l") & " [ " & strObjectId & " ]" & " 存在相关流程实例，不允许删除。"
                dr.Close()
                Exit Function
            End If
            dr.Close()

            ' These are the documents of the given version. Index 0 of each array is the document
            ' id, index 3 is passed to GetUsedPart, and index 4 goes to Delete and to GetTypeName.
            Dim colDocFile As Collection = GetPartDocFile(id, ver)
            Dim docMnt As New PdmDocMaster
            Dim bExist As Boolean = False

            ' A document is deleted only when every part that GetUsedPart returns is this one. For
            ' example, users [id, id] leave bExist True and the document is deleted; [id, other]
            ' stops at the second entry with False and the document is kept.
            For Each strArr() As String In colDocFile
                Dim colUsed As Collection = DocCommFunc.GetUsedPart(strArr(0), strArr(3), 1)
                For Each strT() As String In colUsed
                    If strT(0) = id Then
                        bExist = True
                    Else
                        bExist = False
                        Exit For
                    End If
                Next
                If bExist Then
                    docMnt.Delete(strArr(0), strArr(4), Define.g_DocType.GetTypeName(strArr(4)), "")
                    bExist = False
                Else
                    bExist = True
                End If

            Next

            'pmaster,partrevision
            strSqlState = "delete from pmaster where id='" & SqlText(id) & "'"
            ' The deletes run only after every check has passed. Every revision of the part is
            ' removed, even though ver only chose which version was checked and whose documents
            ' were examined.
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from partrevision where id='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)


            'parttodoc
            strSqlState = "delete from parttodoc where partid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            ' Only relationship rows whose tartypename equals the resource text "l" are removed.
            strSqlState = "delete from pdmrelationship where target='" & SqlText(id) & "' and tartypename='" & ResourceComm.GetResourceInfo("l") & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from manageableaccess where manageableobj='" & SqlText(id) & "' and manageable='partmaster'"
            AccessDatabase.ExecuteNonQuery(strSqlState)

            'parttopart
            strSqlState = "delete from parttopart where superid='" & SqlText(id) & "'"
            ' Both directions of the part-to-part link are removed, so no parent or child row
            ' still refers to the id.
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from parttopart where subid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            'parttogroup
            strSqlState = "delete from parttogroup where superid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)

            'grouptopart
            strSqlState = "delete from grouptopart where superid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from grouptopart where subid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)

            'cfgcondition
            strSqlState = "delete from cfgcondition where superid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from cfgcondition where subid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            'cfggroupcondition
            strSqlState = "delete from cfggroupcondition where superid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            strSqlState = "delete from cfggroupcondition where subid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)
            'cfgprdcondition
            strSqlState = "delete from cfgprdcondition where partid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)


            strSqlState = "delete from producttopart where partid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)

            ' putoutinfo rows are removed only when the workflow feature is configured.
            If Define.g_FunctionConfig.HasWorkFlow Then
                'putoutinfo
                strSqlState = "delete from putoutinfo where objid='" & SqlText(id) & "' and objtype='part'"
                AccessDatabase.ExecuteNonQuery(strSqlState)
            End If

            ' The photo tables are cleaned only when the photo feature is configured.
            If Define.g_FunctionConfig.HasPhoto Then
                'prdphoto
                strSqlState = "delete from prdphoto where partid='" & SqlText(id) & "'"
                AccessDatabase.ExecuteNonQuery(strSqlState)

                'prdphotopsm
                strSqlState = "delete from prdphotopsm where superid='" & SqlText(id) & "'"
                AccessDatabase.ExecuteNonQuery(strSqlState)
                strSqlState = "delete from prdphotopsm where subid='" & SqlText(id) & "'"
                AccessDatabase.ExecuteNonQuery(strSqlState)

            End If


            'Delete All it's Children From PdmFolder
            strSqlState = "delete from pdmfolder where goodsoid='" & SqlText(id) & "' and (goodsclsid='partmaster' or goodsclsid='partrevision')"
            ' Folder entries are removed under both the master and the revision class ids.
            AccessDatabase.ExecuteNonQuery(strSqlState)

            'delete from pdmstandard
            strSqlState = "delete from pdmstandard where partid='" & SqlText(id) & "'"
            AccessDatabase.ExecuteNonQuery(strSqlState)

            ' An empty string tells callers that the deletion completed.
            DelPart = ""
        Catch ex As Exception
            ' The open reader is closed and the exception text is returned. Statements that
            ' already ran are not undone.
            If dr IsNot Nothing Then dr.Close()
            DelPart = ResourceComm.GetResourceInfo("M_ErrorMessage") & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' 获取要求类asofdate最新的版本
    ''' </summary>
    ''' <param name="partID">零件id</param>
    ''' <param name="strDate">时间（默认为空）</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetPartVer(ByVal partID As String, Optional ByRef bExist As Boolean = True, Optional ByVal strDate As String = "") As Integer
        Dim strSql As String
        ' With no date, the highest version is read. A part with no rows returns 1 and sets the
        ' ByRef bExist to False.
        If strDate = "" Then
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select version from partrevision where id='" & SqlText(partID) & "' order by version desc"
            Else
                strSql = "select version from partrevision where upper(id)='" & SqlText(UCase(partID)) & "' order by version desc"
            End If
        Else
            ' The dated query uses upper() and cdate() on every database type. It counts only
            ' versions created strictly before strDate.
            strSql = "select version from partrevision where upper(id)='" & SqlText(UCase(partID)) & "' and createtime< cdate('" & SqlText(strDate) & "') order by version desc"
        End If
        Dim dr As New BaseDataReader(strSql)

        If Not dr.Read Then
            bExist = False
            GetPartVer = 1
        Else
            bExist = True
            GetPartVer = CInt(dr("version"))
        End If
        dr.Close()
    End Function
#End Region

    Public Shared Function GetPartName(ByVal partId As String, Optional ByVal partVer As Integer = 0) As String
        Dim dr As BaseDataReader
        Dim strSql As String
        ' partVer 0 reads the name from pmaster; any other value reads that version's name from
        ' partrevision. No match gives "".
        If partVer = 0 Then
            strSql = "select name from pmaster where id='" & SqlText(partId) & "'"
        Else
            strSql = "select name from partrevision where id='" & SqlText(partId) & "' and version=" & partVer & ""
        End If
        dr = New BaseDataReader(strSql)

        If dr.Read = True Then
            GetPartName = Trim(dr("Name").ToString)
        Else
            GetPartName = ""
        End If
        dr.Close()
    End Function

    Public Shared Function GetPartNameForObjectId(ByVal objectId As String, Optional ByVal partVer As Integer = 0) As String
        Dim dr As BaseDataReader
        Dim strSql As String
        ' Same rule as GetPartName, but the row is found by EvvovoObjectId instead of id.
        If partVer = 0 Then
            strSql = "select name from pmaster where EvvovoObjectId='" & SqlText(objectId) & "'"
        Else
            strSql = "select name from partrevision where EvvovoObjectId='" & SqlText(objectId) & "' and version=" & partVer & ""
        End If
        dr = New BaseDataReader(strSql)

        If dr.Read = True Then
            GetPartNameForObjectId = Trim(dr("Name").ToString)
        Else
            GetPartNameForObjectId = ""
        End If
        dr.Close()
    End Function

    Public Shared Function GetPropValue(ByVal objectId As String, ByVal propId As String, Optional ByVal partVer As Integer = 0) As String
        Dim dr As BaseDataReader
        Dim strSql As String
        If partVer = 0 Then
            ' propId is inserted directly as the column name, so it must be a column of pmaster or
            ' partrevision. A null value reads as "".
            strSql = "select " & propId & " from pmaster where EvvovoObjectId='" & SqlText(objectId) & "'"
        Else
            strSql = "select " & propId & " from partrevision where EvvovoObjectId='" & SqlText(objectId) & "' and version=" & partVer & ""
        End If
        dr = New BaseDataReader(strSql)

        If dr.Read = True Then
            GetPropValue = Trim(dr(propId).ToString)
        Else
            GetPropValue = ""
        End If
        dr.Close()
    End Function

    Public Shared Function GetPropId(ByRef propId As String) As String
        Dim m As Integer
        ' Scans g_GetPartProp from item 1 and returns the column Name of the first entry whose
        ' PdmAlias equals propId. No match gives "".
        For m = 1 To Define.g_GetPartProp.Count
            If CType(Define.g_GetPartProp.Item(m), ClassProperty).PdmAlias = propId Then
                Return CType(Define.g_GetPartProp.Item(m), ClassProperty).Name
            End If
        Next

        Return ""
    End Function


End Class
