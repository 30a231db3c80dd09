' Handles document versions at the business layer. Update and AddNew pass a document property
' collection through EditObj or NewObj and then UpdateObj, and can show a message box on failure.
' The other methods change the database directly with SQL, using the document type ID as the table
' name and the oid as the key. DeleteOneVer first calls DeleteOneRevObj to remove one version and
' its linked rows and files. It then rebuilds the pdmdocmaster row and the parttodoc links from
' the highest version that is left. DeleteAllVer removes every version and its links, and
' ForbidAll and RenewAll write a fixed status to all versions of an oid.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.[Declare]
Imports Evvovo.FenmeNo.BRL.Common
Public Class PdmDocVersion

    Private Const moduleName As String = "Class.newDocRevision"
    Private Const defDB As String = "newDocRevision"

    ''' <summary>
    ''' Set through IsShowMessage; when True, the Update and AddNew overloads show the UpdateObj
    ''' error text in a message box before returning False.
    ''' </summary>
    Private m_isShowMessage As Boolean
    Public Property IsShowMessage() As Boolean
        Get
            Return m_isShowMessage
        End Get
        Set(ByVal Value As Boolean)
            m_isShowMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' EditObj must run before UpdateObj so the save is treated as an edit. UpdateObj returns "0"
    ''' on success; any other string is its error text, which is appended to the resource message.
    ''' </summary>
    Public Function Update(ByVal objDoc As PdmDocFactories) As Boolean
        Dim errMsg As String = ""
        Dim isSuccessful = False

        objDoc.EditObj()
        errMsg = objDoc.UpdateObj()
        If (errMsg = "0") Then
            isSuccessful = True
        Else
            If (m_isShowMessage) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_UpdateTFailureReason") + errMsg, MsgBoxStyle.Information)
            End If
            isSuccessful = False
        End If

        Return isSuccessful
    End Function

    ''' <summary>
    ''' Same flow as the PdmDocFactories overload, applied to a ColProperties collection.
    ''' </summary>
    Public Function Update(ByVal objDoc As ColProperties) As Boolean
        Dim errMsg As String = ""
        Dim isSuccessful = False

        objDoc.EditObj()
        errMsg = objDoc.UpdateObj()
        If (errMsg = "0") Then
            isSuccessful = True
        Else
            If (m_isShowMessage) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_UpdateTFailureReason") + errMsg, MsgBoxStyle.Information)
            End If
            isSuccessful = False
        End If

        Return isSuccessful
    End Function

    ''' <summary>
    ''' Calls NewObj before UpdateObj so the save inserts a new object instead of editing one. "0"
    ''' means success, and any other text is reported with the add-error resource message.
    ''' </summary>
    Public Function AddNew(ByVal objDoc As PdmDocFactories) As Boolean
        Dim errMsg As String
        objDoc.NewObj()
        errMsg = objDoc.UpdateObj()
        If (errMsg = "0") Then
            AddNew = True
        Else
            If (m_isShowMessage) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_AddTErrorReason") + errMsg, MsgBoxStyle.Information)
            End If
            AddNew = False
        End If
    End Function

    Public Function AddNew(ByVal objDoc As ColProperties) As Boolean
        Dim errMsg As String
        objDoc.NewObj()
        errMsg = objDoc.UpdateObj()
        If (errMsg = "0") Then
            AddNew = True
        Else
            If (m_isShowMessage) Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_AddTErrorReason") + errMsg, MsgBoxStyle.Information)
            End If
            AddNew = False
        End If
    End Function

    ''' <summary>
    ''' Writes the status "16" to every version row of the oid in the table named by docTypeID. Any
    ''' database exception is swallowed and returns False with no message.
    ''' </summary>
    Public Function ForbidAll(ByVal docTypeID As String, ByVal oid As String) As Boolean
        Try
            AccessDatabase.ExecuteNonQuery("update " & docTypeID & " set status ='" & CStr(16) & "' where oid='" & oid & "'")
            ForbidAll = True
        Catch
            ForbidAll = False
        End Try
    End Function

    '删除所有版本
    Public Function DeleteAllVer(ByVal oid As String, ByVal docTypeID As String) As Boolean
        ' An empty vault name is treated as "pdmBinVault", meaning files are kept as rows in
        ' binaryfiles; any other name is passed to DelFtpFile as an FTP vault.
        Dim dataValutName As String = g_DocType.GetTypeDataVault(docTypeID)
        Dim sqlStr As String
        Dim condStr As String
        If dataValutName = "" Then
            dataValutName = "pdmBinVault"
        End If
        ' The deletes run one by one, and an exception ends the method with False. Statements that
        ' already ran are not reversed here, so a failure partway through leaves some linked rows
        ' removed and others kept.
        Try
            DeleteAllVer = False
            condStr = "oid='" & oid & "'"
            sqlStr = "delete FROM " & docTypeID & " where " & condStr
            AccessDatabase.ExecuteNonQuery(sqlStr)

            If (dataValutName = "pdmBinVault") Then
                condStr = "filename='" & oid & "'"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
                ' The prefix match removes every binaryfiles row whose name starts with the oid.
                ' This includes derived names such as oid_drw and oid_ideas, as well as the exact
                ' match deleted just above.
                condStr = "filename like '" & oid & "%'"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
            Else
                'Ftp
                Evvovo.FenmeNo.BRL.FileService.FtpCommfunc.DelFtpFile(dataValutName, docTypeID, oid, "")
            End If

            If g_DocType.Is3DType(docTypeID) Then
                If (dataValutName = "pdmBinVault") Then
                    condStr = "filename='" & oid & "_drw'"
                    AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
                Else
                    'Ftp
                    Evvovo.FenmeNo.BRL.FileService.FtpCommfunc.DelFtpFile(dataValutName, docTypeID, oid & "_drw", "")
                End If

                ' Assembly links are removed whether this document is the parent (superdocoid) or
                ' the child (subdocoid).
                condStr = "superdocoid='" & oid & "' or subdocoid='" & oid & "'"
                AccessDatabase.ExecuteNonQuery("delete from SWDocAssembly where " & condStr)
            End If

            ' The folder tables and parttodoc are keyed by the type name from
            ' g_DocType.GetTypeName. FenmeNoDocToDoc and manageableaccess use the raw docTypeID
            ' instead.
            condStr = "delete from pdmprivatefolder where oid='" & oid & "' and  typename='" & g_DocType.GetTypeName(docTypeID) & "'"
            AccessDatabase.ExecuteNonQuery(condStr)

            condStr = "delete from pdmfolder where goodsoid='" & oid & "' and  goodsclsname='" & g_DocType.GetTypeName(docTypeID) & "'"
            AccessDatabase.ExecuteNonQuery(condStr)

            ' The test is case-insensitive on the type ID ending. For example, "PartDRW" gives
            ' "drw" and "ProcTechD" gives "techd", so both remove the oid_ideas file row.
            If g_ClientConfig.ZfjVer AndAlso (LCase(Right(docTypeID, 3)) = "drw" Or LCase(Right(docTypeID, 5)) = "techd") Then
                condStr = "filename='" & oid & "_ideas'"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
            End If

            condStr = "delete from parttodoc where docid='" & oid & "' and  typename='" & g_DocType.GetTypeName(docTypeID) & "'"
            AccessDatabase.ExecuteNonQuery(condStr)
            condStr = "delete from FenmeNoDocToDoc where (SuperDocId='" & oid & "' and  SuperDocType='" & docTypeID & "') or (SubDocId='" & oid & "' and  SubDocType='" & docTypeID & "')"
            AccessDatabase.ExecuteNonQuery(condStr)

            condStr = "delete from pdmbroadcast where oid='" & oid & "'"
            AccessDatabase.ExecuteNonQuery(condStr)

            sqlStr = "delete from manageableaccess where manageableobj='" & oid & "' and manageable='" & docTypeID & "'"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            sqlStr = "delete from pdmstandard where docid='" & oid & "'"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            DeleteAllVer = True
        Catch e As Exception
            DeleteAllVer = False
        End Try
    End Function

    '删除某一版本
    '提示：这里并没有做图纸是否引用的检查。
    Public Function DeleteOneVer(ByVal oid As String, ByVal docTypeID As String, ByVal version As String) As Boolean
        Dim sqlStr As String
        Try
            ' If deleting the version rows fails, the method returns before pdmdocmaster or
            ' parttodoc are touched.
            If Not DeleteOneRevObj(oid, docTypeID, version) Then
                DeleteOneVer = False
                Exit Function
            End If

            '删除此版本，重新计算最大版本的文件名，创建者，创建时间，备注，并更新pdmDocMaster表，更新parttodoc表。
            '更新最大版本, 创建者，创建时间，备注
            Dim maxRevision, creater, createTime, docName, fileName As String
            Dim dsMaxVer As BaseDataSet

            '获取元数据中的其他自定义属性
            sqlStr = "select max(version) from " & docTypeID & " where " & docTypeID & ".oid='" & oid & "' and " & docTypeID & ".status='" & CStr(8) & "'"
            Dim r As New BaseDataReader(sqlStr)
            Try
                r.Read()
                If IsDBNull(r.Item(0)) Then
                    r.Close()
                    r = New BaseDataReader("select max(version) from " & docTypeID & " where " & docTypeID & ".oid='" & oid & "'")
                    r.Read()
                End If
                maxRevision = r.Item(0)
            Finally
                r.Close()
            End Try

            ' The version is compared without quotes, so maxRevision must be a numeric string. The
            ' name, creator, time and file name are taken from the dataset's current row, which is
            ' the first one returned.
            sqlStr = "select * from " & docTypeID & " where " & docTypeID & ".oid='" & oid & "' and " & docTypeID & ".version=" & maxRevision
            dsMaxVer = New BaseDataSet
            dsMaxVer.DbSelectFullSql(sqlStr, CType(0, BaseDataSet.SelectType))
            docName = dsMaxVer.CurrentDataRow().Item("name")
            creater = dsMaxVer.CurrentDataRow().Item("creater")
            createTime = dsMaxVer.CurrentDataRow().Item("createtime")
            fileName = dsMaxVer.CurrentDataRow().Item("filename")

            'begin：获取自定义属性
            Dim objCustomPros As New PdmDocFactories
            objCustomPros.ClassprosInitialize(docTypeID)

            Dim otherPros As String = ""
            ' Builds "alias:value;" pairs from the non-predefined class properties, skipping
            ' "name", and then drops the trailing semicolon. For example, aliases A and B with
            ' values x and y give "A:x;B:y".
            For Each objProp As PdmDocFactory In objCustomPros
                Select Case objProp.Name
                    Case "name"
                    Case Else
                        If Not objProp.IsPredefined() Then
                            otherPros = otherPros & objProp.PdmAlias & ":" & Convert.ToString(dsMaxVer.CurrentDataRow().Item(objProp.Name)) & ";"
                        End If
                End Select
            Next
            If (otherPros.Length > 0) Then
                otherPros = Mid(otherPros, 1, otherPros.Length - 1)
            End If
            'end.

            '此时应该更新docmaster表
            sqlStr = "update pdmdocmaster set currevision='" & maxRevision & "',name = '" & Replace(docName, "'", "''") & "',creater = '" & Replace(creater, "'", "''") & _
                "', createtime='" + createTime + "',filename='" + fileName + "',allcustomprop='" + Replace(otherPros, "'", "''") + "' where pdmdocmaster.oid='" + oid + "' and pdmdocmaster.doctype ='" + _
                g_DocType.GetTypeName(docTypeID) + "'"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            'begin: 若目标版本存在的话(只有可能是最大版本，其他版本不能作为目标版本)，则需要更新parttodoc表
            sqlStr = "select docversion from parttodoc where docid='" & oid & "' and docversion=" & Val(version) & " and typename='" & g_DocType.GetTypeName(docTypeID) & "'"
            Dim r1 As New BaseDataReader(sqlStr)
            If Not r1.HasRows Then
                r1.Close()
            Else
                r1.Close()
                sqlStr = "update parttodoc set docversion=" & Val(maxRevision) & "  where docid='" & oid & "' and docversion=" & Val(version) & " and typename='" & g_DocType.GetTypeName(docTypeID) & "'"
                AccessDatabase.ExecuteNonQuery(sqlStr)
            End If
            'end.
            DeleteOneVer = True
        Catch
            DeleteOneVer = False
        End Try
    End Function

    '更新所有版本的状态。
    Public Function RenewAll(ByVal docTypeID As String, ByVal oid As String) As Boolean
        Try
            ' Writes the status "8" to every version of the oid. DeleteOneVer's first max-version
            ' query looks only at this status.
            AccessDatabase.ExecuteNonQuery("update " & docTypeID & " set status ='" & CStr(8) & "' where oid='" & oid & "'")
            RenewAll = True
        Catch
            RenewAll = False
        End Try
    End Function

    '删除某一版本
    Private Function DeleteOneRevObj(ByVal oid As String, ByVal objTypeId As String, ByVal version As String) As Boolean
        Dim dataValutName As String = g_DocType.GetTypeDataVault(objTypeId)
        Dim condStr As String
        Dim objTypeAttr As Integer
        If dataValutName = "" Then
            dataValutName = "pdmBinVault"
        End If

        Try
            ' The version is placed unquoted in this and some later WHERE clauses, and quoted in
            ' others such as docrevision, so the caller must pass a numeric string.
            condStr = "oid='" & oid & "' and version=" & version
            AccessDatabase.ExecuteNonQuery("delete FROM " & objTypeId & " where " & condStr)


            If (dataValutName = "pdmBinVault") Then
                condStr = "filename='" & oid & "'" & "and docrevision='" & version & "'"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
                ' Within the given revision, the prefix match also removes derived files such as
                ' oid_drw and oid_ideas that share the oid as their name start.
                condStr = "(filename like '" & oid & "%')" & " and (docrevision='" & version & "')"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
            Else
                'Ftp
                Evvovo.FenmeNo.BRL.FileService.FtpCommfunc.DelFtpFile(dataValutName, objTypeId, oid, version)
            End If

            If g_DocType.Is3DType(objTypeId) Then
                If (dataValutName = "pdmBinVault") Then
                    condStr = "filename='" & oid & "_drw'" & " and docrevision='" & version & "'"
                    AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
                Else
                    ' Unlike DeleteAllVer, the FTP drawing file of a 3D type is left in place when
                    ' g_PdmSystem.IsFTPAutomaticSynchronization is set.
                    If Not g_PdmSystem.IsFTPAutomaticSynchronization Then
                        'Ftp
                        Evvovo.FenmeNo.BRL.FileService.FtpCommfunc.DelFtpFile(dataValutName, objTypeId, oid & "_drw", version)
                    End If
                End If

                condStr = "(subdocoid='" & oid & "' and subdocver='" & version & "') or (superdocoid='" & oid & "' and superdocver='" & version & "')"
                AccessDatabase.ExecuteNonQuery("delete from SWDocAssembly where " & condStr)

            End If

            condStr = "delete from pdmprivatefolder where oid='" & oid & "' and  typename='" & g_DocType.GetTypeName(objTypeId) & "' and version='" _
                    & version & "'"
            AccessDatabase.ExecuteNonQuery(condStr)

            condStr = "delete from pdmbroadcast where oid='" & oid & "' and version=" & version
            AccessDatabase.ExecuteNonQuery(condStr)

            condStr = "delete from FenmeNoDocToDoc where (SuperDocId='" & oid & "' and  SuperDocType='" & objTypeId & "' and SuperDocVer=" & version & ")  or (SubDocId='" & oid & _
            "' and  SubDocType='" & objTypeId & "' and SubDocVer=" & version & ")"
            AccessDatabase.ExecuteNonQuery(condStr)

            ' Mid takes the last three characters of the type ID; for example, "PartDrw" has
            ' length 7, so Mid starts at 5 and yields "Drw". Unlike DeleteAllVer, type IDs ending
            ' in "techd" are not matched here.
            If g_ClientConfig.ZfjVer AndAlso LCase(Mid(objTypeId, Len(objTypeId) - 2, 3)) = "drw" Then
                condStr = "filename='" & oid & "_ideas'" & "and docrevision='" & version & "'"
                AccessDatabase.ExecuteNonQuery("delete from binaryfiles where " & condStr)
            End If

            ' The type attribute is a bit mask. If the system flag is set, relationship rows with
            ' this version as the source are deleted. The library flag is checked only when the
            ' system flag is clear, and its putoutinfo delete matches on id alone, whatever the
            ' version.
            objTypeAttr = g_DocType.GetTypeAttr(objTypeId)
            If (objTypeAttr And DocTypeAttr.IsSystemDocType) = DocTypeAttr.IsSystemDocType Then
                condStr = "delete from pdmrelationship where source='" & oid & "' and souver='" & version & "' and soutypename='" & g_DocType.GetTypeName(objTypeId) & "'"
                AccessDatabase.ExecuteNonQuery(condStr)
            ElseIf (objTypeAttr And DocTypeAttr.IsLibDocType) = DocTypeAttr.IsLibDocType Then
                condStr = "delete from putoutinfo where id='" & oid & "'"
                AccessDatabase.ExecuteNonQuery(condStr)
            End If
            DeleteOneRevObj = True
        Catch e As Exception
            DeleteOneRevObj = False
        End Try

    End Function
End Class
