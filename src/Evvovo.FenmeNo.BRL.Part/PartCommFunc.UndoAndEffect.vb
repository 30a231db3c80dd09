' Undoes a part's check-out and makes a part version take effect, working directly on the part,
' relation, folder and workspace tables with SQL built per database type. The code compares the id
' exactly when DatabaseType is "sql" and through upper() on both sides otherwise. UndoPart first
' calls PartChkOutNoIncreateVer to learn from the workspace row whether the check-out added a new
' version. If it did not, UndoPart calls EffectPart; if it did, it rolls the part back and then
' deletes the workspace row. EffectPart moves document statuses, collects affected parts for
' DoPublicDoc, and rotates partrevision status values.
Option Strict Off
Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Part

Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Document
Partial Public Class PartCommFunc

    '判断零件是否可以不增加版本，通过编号和版本直接获得当前状态，不再要传入状态
    Public Shared Sub PartChkOutNoIncreateVer(ByVal id As String, ByVal ver As String, ByRef noIncreateVer As Boolean, ByRef inWkfIns As Boolean, Optional ByVal clsName As String = "", Optional ByRef intsta As Integer = 0)
        ' Reads the workspace row for the id, the integer revision and class name clsName, which
        ' falls back to resource "l" when empty. noIncreateVer becomes True only when the trimmed
        ' remark equals the resource text M_NotUpdateVersion. inWkfIns becomes True only when
        ' status is 1. intsta receives the raw status, or 9999 when no row matches.
        Dim reader As BaseDataReader
        If clsName = "" Then
            clsName = ResourceComm.GetResourceInfo("l")
        End If
        ' ver must convert with CInt after Trim, so a string from Str such as " 3" is accepted but
        ' a non-numeric version throws here.
        reader = New BaseDataReader("select remark,status from pdmworkspace where oid='" & SqlText(Trim(id)) & "' and rev=" & CInt(Trim(ver)) & " and type='" & SqlText(clsName) & "'")
        If reader.Read Then
            '判断重新关联版本的时候不能增加一个新版本(可用非数据库记录字段 Remark 来判断的)
            If Len(Trim(reader.Item("remark").ToString)) > 0 Then

                If Trim(reader.Item("remark").ToString) = ResourceComm.GetResourceInfo("M_NotUpdateVersion") Then
                    noIncreateVer = True
                Else
                    noIncreateVer = False
                End If
            Else
                noIncreateVer = False
            End If
            intsta = CInt(reader.Item("Status"))
            ' Only status 1 sets inWkfIns, but intsta still carries every status back to callers;
            ' EffectPart treats 1 and 2 alike.
            If intsta = 1 Then
                inWkfIns = True
            Else
                inWkfIns = False
            End If
        Else
            noIncreateVer = False
            inWkfIns = False
            ' 9999 marks "no workspace row"; EffectPart tests for exactly this value to choose its
            ' new-version entry.
            intsta = 9999

        End If
        reader.Close()
    End Sub

    '可以有选择的不进行消息提示
    '将当前检出的零件撤消检出,并将先前所建立的工作空间，删除(此函数已经考虑零件文件夹的因素)
    '如果没有增加版本，则删除工作空间
    '零件编号
    '零件版本
    '是否显示消息提示
    '考虑到没有增加版本的情况，返回一个布尔值出去
    Public Shared Function UndoPart(ByVal id As String, ByVal ver As Integer, Optional ByVal bMsg As Boolean = True, Optional ByRef isNotAddVer As Boolean = True) As Boolean
        ' Returns False only when the user answers No to a reference prompt, and in that case
        ' nothing has been changed yet; every other path returns True.
        Dim sql As String
        Dim succeed As Boolean = True '存放接收除检入零件外所有函数返回值,如果有一个不成功就返回
        Dim workSpace As PdmWorkSpace
        Dim inWkfIns As Boolean
        ' Str puts a leading space before non-negative numbers, so Trim is needed. isNotAddVer is
        ' ByRef and is overwritten here whatever the caller passed.
        PartChkOutNoIncreateVer(id, Trim(Str(ver)), isNotAddVer, inWkfIns)

        If isNotAddVer Then
            ' When no version was added, the part simply takes effect and only its workspace row
            ' is removed; no revision rows are deleted.
            EffectPart(id, ver)
            '删除工作空间
            workSpace = New PdmWorkSpace
            workSpace.Delete(id, ver, ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser)

        ElseIf isNotAddVer = False Then '增加一个新版本撤消--------------------------------------------
            ' Version 1 has no earlier version to fall back to, so this branch removes the whole
            ' part, not just one revision.
            If ver = 1 Then
                Dim reader As BaseDataReader  '提示是否有零件引用
                If bMsg Then
                    If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                        ' Finds parent parts whose current revision lists this id as a child, so
                        ' the user can be warned before the part disappears.
                        sql = "select EvvovoObjectId from parttopart,partrevision where subid='" & SqlText(id) & "' and superid = id and superver=version"
                    Else
                        sql = "select EvvovoObjectId from parttopart,partrevision where upper(subid)='" & SqlText(UCase(id)) & "' and superid = id and superver=version"
                    End If

                    reader = New BaseDataReader(sql)
                    If reader.HasRows Then
                        sql = ""
                        Do While reader.Read
                            sql = sql & "[" & Trim((reader.Item("EvvovoObjectId").ToString)) & " ]、"
                        Loop
                        reader.Close()
                        '去掉末尾多余的顿号
                        If Not sql = "" Then
                            ' Drops the trailing separator, e.g. "[A ]、[B ]、" becomes "[A ]、[B ]".
                            sql = sql.Substring(0, sql.Length - 1)
                        End If
                        ' Answering No leaves the database untouched, because all deletes come
                        ' after both prompts.
                        If MsgBox(ResourceComm.GetResourceInfo("l") + ResourceComm.GetResourceInfoReplace("M_HadBeQuoteByPartWhetherRevocation") + vbCrLf + vbCrLf + sql, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Return False
                        End If
                    End If
                    reader.Close()
                    '查询属于分组零件，引用该零件的分组
                    If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                        ' Second prompt lists the group names under which this part is filed.
                        sql = "select name from grouptopart where subid='" & SqlText(id) & "'"
                    Else
                        sql = "select name from grouptopart where upper(subid)='" & SqlText(UCase(id)) & "'"
                    End If

                    reader = New BaseDataReader(sql)
                    If reader.HasRows Then
                        sql = ""
                        Do While reader.Read
                            sql = sql & vbCrLf & "[" & Trim((reader.Item("Name").ToString)) & "]"
                        Loop
                        reader.Close()
                        If MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & id & " ] " & ResourceComm.GetResourceInfoReplace("M_HadBeQuoteByPartWhetherRevocation") + vbCrLf + vbCrLf + sql, MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Return False
                        End If
                    End If
                    reader.Close()
                End If
                Dim coll As Collection
                If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then

                    ' Documents are handled only for the "sql" database type; the other branch
                    ' skips straight to the table deletes.
                    coll = GetPartDocFile(id, ver)
                    Dim mPdmMaster As New PdmDocMaster
                    Dim collPubDoc As New Collection
                    For Each doc As String() In coll    '撤消检出此零件所有检出文档
                        ' Only entries with a non-empty doc(5) are processed; doc(0), doc(3) and
                        ' doc(4) are passed on as the document id, version and type code.
                        If doc(5) <> "" Then
                            ' When PartHasPublicDoc returns True the document's check-out is
                            ' undone and the document kept; otherwise it is deleted.
                            If PartHasPublicDoc(id, doc(0), doc(3), collPubDoc) Then
                                mPdmMaster.UndoCheckOut(doc(0), doc(3), g_DocType.GetTypeName(doc(4)), g_PdmSystem.CurUser, (doc(4)))
                            Else
                                mPdmMaster.Delete(doc(0), doc(4), g_DocType.GetTypeName(doc(4)))
                            End If

                        End If
                    Next

                    '删除该零件，及其零件分组
                    sql = "delete from grouptopart where subid='" & SqlText(id) & "'"
                    ' Every delete in this block is keyed by the part id alone, not a version, so
                    ' all its child links, product links, master row, access entry and folder
                    ' entries go. Rows where it is a parent are removed after this If.
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfggroupcondition where subid='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from parttopart where subid='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfgcondition where subid='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from producttopart where partid='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfgprdcondition where partid='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from pmaster where id='" & SqlText(id) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from manageableaccess where manageableobj='" & SqlText(id) & "' and manageable='partmaster'"
                    ' The access row is limited to entries whose manageable value is 'partmaster'.
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    '将其从零件文件夹中删除
                    sql = "delete from pdmfolder where goodsoid='" & SqlText(id) & "' and (goodsclsid='partmaster' or goodsclsid='partrevision')"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)

                    '删除标准件关联
                    sql = "delete from pdmstandard where partid='" & SqlText(id) & "'"
                    AccessDatabase.ExecuteUpdateSQL(sql)

                Else
                    '删除该零件，及其零件分组
                    sql = "delete from grouptopart where upper(subid)='" & SqlText(UCase(id)) & "'"
                    ' Same master-level deletes as above, matched case-insensitively, with no
                    ' document handling.
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfggroupcondition where upper(subid)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from parttopart where upper(subid)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfgcondition where upper(subid)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from producttopart where upper(partid)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from cfgprdcondition where upper(partid)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from pmaster where upper(id)='" & SqlText(UCase(id)) & "'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from manageableaccess where upper(manageableobj)='" & SqlText(UCase(id)) & "' and upper(manageable)='PARTMASTER'"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "delete from pdmfolder where upper(goodsoid)='" & SqlText(UCase(id)) & "' and (goodsclsid='partmaster' or goodsclsid='partrevision')"
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    '删除标准件关联

                    sql = "delete from pdmstandard where upper(partid)='" & SqlText(UCase(id)) & "'"
                    AccessDatabase.ExecuteUpdateSQL(sql)

                End If
            Else
                ' Later versions roll back to ver-1 instead of removing the part.
                Dim myPart As PDMPart
                '读取上一版本的信息
                myPart = New PDMPart
                ' Loads the previous version with its custom properties, but without date,
                ' document-date or configuration data, so its values can be written back.
                myPart.PartID = id : myPart.Ver = ver - 1
                myPart.PartProperty = g_GetPartProp '自定义属性也读出来，可以恢复老版本的自定义属性
                myPart.BDate = False : myPart.BDocDate = False : myPart.IsCfg = False
                myPart.GetProperty()
                Dim propValue As String = ""
                Dim partProp As ClassProperty
                ' Builds alias:value pairs for user-defined partrevision properties, e.g. aliases
                ' Color and Size with values red and 10 give "Color:red;Size:10;", trimmed at the
                ' next step to "Color:red;Size:10".
                For Each partProp In PartProperty.GetPartProperty(myPart.PartType)
                    If partProp.IsUserDefine And partProp.ClsId = "partrevision" Then
                        propValue = propValue + partProp.PdmAlias + ":" + myPart.GetValue(partProp.Name) + ";"
                    End If
                Next partProp
                If propValue.Length > 0 Then
                    propValue = Mid(propValue, 1, propValue.Length - 1)
                End If
                '恢复零件公有信息
                If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                    ' Restores the master name and custom property text from the previous version
                    ' and clears attr and holder.
                    sql = "update pmaster set attr=0 , holder='',name = '" + SqlText(myPart.GetValue("name")) + "',allcustomprop = '" + SqlText(propValue) + "' where id='" & SqlText(id) & "'"
                Else
                    sql = "update pmaster set attr=0 , holder='',name = '" + SqlText(myPart.GetValue("name")) + "',allcustomprop = '" + SqlText(propValue) + "' where upper(id)='" & SqlText(UCase(id)) & "'"
                End If
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                '更新版本信息
                If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                    ' For ver=3, version 1 gets status 0 and version 2 gets status 1; version 3's
                    ' own row is deleted further down.
                    sql = "update partrevision set status=0 where id='" & SqlText(id) & "' and version=" & ver - 2
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "update partrevision set status=1 where id='" & SqlText(id) & "' and version=" & ver - 1
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                Else
                    sql = "update partrevision set status=0 where upper(id)='" & SqlText(UCase(id)) & "' and version=" & ver - 2
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                    sql = "update partrevision set status=1 where upper(id)='" & SqlText(UCase(id)) & "' and version=" & ver - 1
                    Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                End If
                '删除相关信息
                Dim doc As String() '文档信息
                Dim coll As Collection '撤消检出此零件所有检出文档
                ' Documents whose doc(3) is "1" are deleted outright, and the rest have their
                ' check-out undone.
                coll = GetPartDocFile(id, ver)
                Dim mPdmMaster As New PdmDocMaster
                For Each doc In coll
                    If doc(5) <> "" Then
                        If doc(3) = "1" Then '检入文档
                            mPdmMaster.Delete(doc(0), doc(4), g_DocType.GetTypeName(doc(4)))
                        Else '撤消检出文档
                            mPdmMaster.UndoCheckOut(doc(0), doc(3), g_DocType.GetTypeName(doc(4)), g_PdmSystem.CurUser, (doc(4)))
                        End If
                    End If
                Next
            End If
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                ' These deletes run for both new-version cases and remove every row where this
                ' part and version are the parent, then the revision and its document links.
                sql = "delete from parttopart where superid='" & SqlText(id) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from parttogroup where superid='" & SqlText(id) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from cfgcondition where superid='" & SqlText(id) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from grouptopart where superid='" & SqlText(id) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from cfggroupcondition where superid='" & SqlText(id) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from partrevision where id='" & SqlText(id) & "' and version= " & ver
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from parttodoc where partid='" & SqlText(id) & "' and partversion=" & ver
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            Else
                sql = "delete from parttopart where upper(superid)='" & SqlText(UCase(id)) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from parttogroup where upper(superid)='" & SqlText(UCase(id)) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from cfgcondition where upper(superid)='" & SqlText(UCase(id)) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from grouptopart where upper(superid)='" & SqlText(UCase(id)) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from cfggroupcondition where upper(superid)='" & SqlText(UCase(id)) & "' and superver=" & ver & ""
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from partrevision where upper(id)='" & SqlText(UCase(id)) & "' and version= " & ver
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
                sql = "delete from parttodoc where upper(partid)='" & SqlText(UCase(id)) & "' and partversion=" & ver
                Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            End If
            Dim verWorkSpace As PdmWorkSpace
            '删除工作空间
            verWorkSpace = New PdmWorkSpace
            ' The workspace row goes last in every path that reaches here, after the revision data
            ' it refers to.
            verWorkSpace.Delete(id, ver, ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser)
        Else
            succeed = False
        End If
        ' succeed keeps its initial True on every path that reaches this line.
        Return succeed
    End Function

    '零件生效函数
    Public Overloads Shared Sub EffectPart(ByVal id As String, ByVal ver As Integer)
        ' Passes a fresh collection, so the list built for DoPublicDoc stays inside the call.
        Dim pubilcDocPart As New Collection
        EffectPart(id, ver, pubilcDocPart)

    End Sub

    ''' <summary>
    ''' pubilcDocPart collects one keyed sub-collection per affected part reference and is handed to
    ''' DoPublicDoc. Callers can pass a shared collection to see what was queued.
    ''' </summary>
    Public Overloads Shared Sub EffectPart(ByVal id As String, ByVal ver As Integer, ByRef pubilcDocPart As Collection)

        Dim sql As String

        ' Document status changes and the DoPublicDoc call happen only for the "sql" database
        ' type.
        If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            Dim coll As Collection '撤消检出此零件所有检出文档
            coll = GetPartDocFile(id, ver)
            Dim aPartDoc As New Collection
            Dim factories As New PdmDocFactories
            Dim partDoc As New Collection
            For Each doc As String() In coll

                If doc(5) <> "" Then    '检入文档
                    ' Loads the document object by oid and version for its type, sets its status
                    ' to pdmIn and saves it before UpdateEffect runs.
                    factories.ClassprosInitialize(doc(4))
                    factories.GetObjWhere("oid='" & SqlText(doc(0)) & "' and version= " & CInt(doc(3)) & "", False)

                    factories.Item("status").Value = PDMGlobal.pdmDocMetaStatus.pdmIn
                    factories.EditObj()
                    factories.UpdateObj()

                    Dim updatedoc As New PdmDocMaster
                    updatedoc.UpdateEffect(factories)
                    aPartDoc = New Collection
                    ' PartHasPublicDoc fills aPartDoc with part references for the document; each
                    ' carries "partid" and "partversion".
                    If PartHasPublicDoc(id, doc(0), doc(3), aPartDoc) Then
                        For Each partDoc In aPartDoc
                            Dim tempCollDoc As New Collection
                            Dim bCfg As Boolean
                            Dim inWkfIns As Boolean
                            Dim intsta As Integer
                            ' Reads that referencing part's workspace state with a literal class
                            ' name. intsta tells whether it has a row (1 or 2) or none (9999).
                            PartChkOutNoIncreateVer(CStr(partDoc("partid")), CStr(partDoc("partversion")), bCfg, inWkfIns, "零件", intsta)
                            ' A part with status 1 or 2 and no M_NotUpdateVersion remark is queued
                            ' with its current version kept as the new version. Status "检出" is
                            ' recorded.
                            If (intsta = 2 Or intsta = 1) And bCfg = False Then
                                tempCollDoc.Add(partDoc("partid"), "partid")
                                tempCollDoc.Add(partDoc("partversion"), "partver")
                                tempCollDoc.Add(partDoc("partversion"), "partnewversion")
                                tempCollDoc.Add(doc(0), "docid")
                                tempCollDoc.Add("检出", "status")
                                ' dopart is "not" when pubilcDocPart already holds an item under a
                                ' key equal to this part id, otherwise "yes".
                                If pubilcDocPart.Contains(partDoc("partid").ToString()) Then
                                    tempCollDoc.Add("not", "dopart")
                                Else
                                    tempCollDoc.Add("yes", "dopart")
                                End If

                            ElseIf intsta = 9999 Then
                                '添加普通工作空间
                                tempCollDoc.Add(partDoc("partid"), "partid")
                                tempCollDoc.Add(partDoc("partversion"), "partver")
                                ' With no workspace row the new version is one higher: partversion
                                ' 2 gives Str(3), i.e. " 3" with Str's leading space.
                                tempCollDoc.Add(Str(CInt(partDoc("partversion")) + 1), "partnewversion")
                                tempCollDoc.Add(doc(0), "docid")
                                tempCollDoc.Add("生效", "status")
                                If pubilcDocPart.Contains(partDoc("partid").ToString()) Then
                                    tempCollDoc.Add("not", "dopart")
                                Else
                                    tempCollDoc.Add("yes", "dopart")
                                End If

                            End If

                            ' Parts matching neither case produce an empty collection and are not
                            ' queued.
                            If tempCollDoc.Count > 0 Then
                                pubilcDocPart.Add(tempCollDoc)
                            End If
                        Next
                    End If
                End If
            Next
            ' Runs once, after all documents, over everything queued in this call and any entries
            ' the caller passed in.
            DoPublicDoc(pubilcDocPart)


            ' Clears the master's attr and sets holder to a single space.
            sql = "update pmaster set attr=0 where id='" + SqlText(id) + "'"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update pmaster set holder=' ' where id='" + SqlText(id) + "'"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            ' Order matters: the current status-1 revision drops to 0 before the status-2 revision
            ' is promoted. Reversing them would demote the revision just promoted.
            sql = "update partrevision set status=0 where id='" + SqlText(id) + "' and status=1"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update partrevision set status=1 where id='" + SqlText(id) + "' and status=2"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            ' After the two updates above, the only status-1 rows are the ones just promoted, so
            ' only they get the effect time.
            sql = "update partrevision set effecttime=getdate() where id='" + SqlText(id) + "' and status=1"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)

        Else
            ' Same master and revision updates as the "sql" branch, with sysdate and
            ' case-insensitive id matching, but no document processing.
            sql = "update pmaster set attr=0 where upper(id)='" + SqlText(UCase(id)) + "'"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update pmaster set holder=' ' where upper(id)='" + SqlText(UCase(id)) + "'"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update partrevision set status=0 where upper(id)='" + SqlText(UCase(id)) + "' and status=1"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update partrevision set status=1 where upper(id)='" + SqlText(UCase(id)) + "' and status=2"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
            sql = "update partrevision set effecttime=sysdate where upper(id)='" + SqlText(UCase(id)) + "' and status=1"
            Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
        End If
    End Sub

End Class
