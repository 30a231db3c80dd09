' Checks out, clones and loads parts in the PDM database by building SQL against the pmaster,
' partrevision, parttodoc and producttopart tables. CheckoutPart either copies the current
' revision into the next version or locks the existing one, and runs its statements as one unit
' between StartTransTasks and ExecuteTransTasks. ClonePart copies a part's master row and one
' revision under a new id at version 1, then calls ClonePartStructure to copy document links,
' configuration conditions and the sub-part and group structure. GetProductPart loads the parts
' attached to a product for one view type and uses CheckPart to filter them when configuration is
' on. Id comparisons branch on DatabaseType: an exact match for "sql", and upper() on both sides
' otherwise.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ViewType

Partial Public Class PartCommFunc

    ''' <summary>
    ''' Returns an empty string on success, otherwise the transaction's error text, an exception
    ''' message or a refusal message. In both paths pmaster is set to attr=1 with holder = current
    ''' user; isAddVer decides whether a new revision row is created or the existing one is reused.
    ''' </summary>
    Public Shared Function CheckoutPart(ByVal partId As String, ByVal objectId As String, ByVal partName As String, ByVal ver As Integer, ByVal isAddVer As Boolean) As String
        Dim sRet, sSql As String

        ' Everything up to ExecuteTransTasks is one unit. The early return and the Catch both call
        ' CancelTransTasks, so a refused or failed checkout leaves nothing behind.
        AccessDatabase.StartTransTasks()
        Try
            If isAddVer Then
                Dim cln As New Collection
                Dim clsPro As New ClassProperty
                Dim clsPros As New ColProperties
                ' Example: checking out version 3 with isAddVer produces a revision row with
                ' version 4, and configuration conditions and the workspace entry use 4.
                Dim NewVer As Integer = ver + 1
                clsPros.ClsId = "partrevision"
                clsPros.ClassprosInitialize()
                ' Only user-defined properties are kept. The same collection is walked twice, so
                ' the insert column list and the select list name the custom columns in the same
                ' order.
                For Each clsPro In clsPros
                    If clsPro.IsUserDefine = True Then
                        cln.Add(clsPro)
                    End If
                Next
                sSql = "insert into partrevision(id,EvvovoObjectId,supplier,name,version,status,type,"
                For Each clsPro In cln
                    sSql = sSql & clsPro.Name & ","
                Next
                ' The new row copies the source row's columns except version, which becomes
                ' NewVer, and status, which becomes 2. creater and createtime take the current
                ' user and DatNow instead of the source values.
                sSql = sSql & "creater,createtime) select id,EvvovoObjectId,supplier,name," & NewVer & ",2,type,"
                For Each clsPro In cln
                    sSql = sSql & clsPro.Name & ","
                Next
                sSql = sSql & "'" & QuoteText(g_PdmSystem.CurUser) & "','" & DelCommFunc.DatNow & "' from partrevision where id ='" & QuoteText(partId) & "' and version = " & ver
                AccessDatabase.ExecuteNonQuery(sSql)

                If AccessDatabase.DatabaseType = "sql" Then
                    sSql = "update pmaster set attr=1,holder='" + QuoteText(g_PdmSystem.CurUser) + "' where id='" + QuoteText(partId) + "'"
                Else
                    sSql = "update pmaster set attr=1,holder='" + QuoteText(g_PdmSystem.CurUser) + "' where upper(id)='" + UCase(QuoteText(partId)) + "'"
                End If
                AccessDatabase.ExecuteNonQuery(sSql)

                ' Runs after the new revision row has been queued, copying the configuration
                ' conditions from the old version to the new one.
                Call CopyCfgCondition(partId, ver, partId, NewVer, 1)
                Call PartIncreateVer(partId, ver, NewVer)
                Dim cs As New PdmWorkSpace
                ' Records the new version, not the old one, in the user's workspace.
                cs.AddNew(partId, NewVer, ResourceComm.GetResourceInfo("l"), Trim(partName), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_UpdateVersion"), False)

                BrlCommFunc.SaveToLog("代号" & objectId & "版本" & ver, "", ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_UpdateVersionDetect"), True, "")

            Else
                ' Each item is a string array whose element 0 is a document id. If that document's
                ' status text has "1" before the first "%%%%", checkout without a version upgrade
                ' is refused and the transaction is cancelled.
                Dim cln As Collection = GetPartDocFile(partId, ver)
                For Each prodoc() As String In cln
                    If Split(PdmDocMaster.GetDocStatus(prodoc(0), 0), "%%%%", -1)(0) = "1" Then
                        sRet = "检出的零件有共图附件被检出，不允许不升版检出。"
                        AccessDatabase.CancelTransTasks()
                        Return sRet
                    End If
                Next
                If AccessDatabase.DatabaseType = "sql" Then
                    sSql = "update pmaster set attr=1,holder='" + QuoteText(g_PdmSystem.CurUser) + "' where id='" + QuoteText(partId) + "'"
                    AccessDatabase.ExecuteNonQuery(sSql)
                    ' The checked-out version gets status 2 and the version below it is set back
                    ' to 1. Example: ver 2 marks version 2 as 2 and version 1 as 1; for ver 1
                    ' there is no lower version, so the second update is skipped.
                    sSql = "update partrevision set status=2 where id='" + QuoteText(partId) + "' and version=" & ver
                    AccessDatabase.ExecuteNonQuery(sSql)
                    If ver > 1 Then
                        sSql = "update partrevision set status=1 where id='" + QuoteText(partId) + "' and version=" & ver - 1
                        AccessDatabase.ExecuteNonQuery(sSql)
                    End If
                Else
                    sSql = "update pmaster set attr=1,holder='" + QuoteText(g_PdmSystem.CurUser) + "' where upper(id)='" + UCase(QuoteText(partId)) + "'"
                    AccessDatabase.ExecuteNonQuery(sSql)
                    sSql = "update partrevision set status=2 where upper(id)='" + UCase(QuoteText(partId)) + "' and version=" & ver
                    AccessDatabase.ExecuteNonQuery(sSql)
                    If ver > 1 Then
                        sSql = "update partrevision set status=1 where upper(id)='" + UCase(QuoteText(partId)) + "' and version=" & ver - 1
                        AccessDatabase.ExecuteNonQuery(sSql)
                    End If
                End If
                Dim cs As New PdmWorkSpace
                cs.AddNew(partId, ver, ResourceComm.GetResourceInfo("l"), Trim(partName), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_NotUpdateVersion"), False)
                ' Copies the revision's createtime onto the workspace row just added, matching on
                ' oid = id and rev = version.
                sSql = "update partrevision b,pdmworkspace a  set a.createtime = b.createtime  where a.oid = b.id and a.rev = b.version and b.id = '" + QuoteText(partId) + "' and b.version = " & ver
                AccessDatabase.ExecuteNonQuery(sSql)
                BrlCommFunc.SaveToLog("代号" & objectId & "版本" & ver, "", ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_upgradecheckout"), True, "")
            End If

            ' An empty result from ExecuteTransTasks means the queued statements succeeded; the
            ' text is returned unchanged either way.
            sRet = AccessDatabase.ExecuteTransTasks
            If sRet = "" Then
                sRet = ""
            Else
                sRet = sRet
            End If
            Return sRet

        Catch ex As Exception

            sRet = ex.Message
            AccessDatabase.CancelTransTasks()
        End Try
        Return sRet
    End Function

    ''' <summary>
    ''' Returns an empty string on success, otherwise a localized message. The new part gets newId
    ''' at version 1 whatever ver was, and it starts checked out to the current user.
    ''' </summary>
    Public Shared Function ClonePart(ByVal id As String, ByVal ver As Integer, ByVal newId As String) As String
        Dim sErr, sPartProp, sPartName, sSql As String
        Dim cln As Collection
        Dim clnCol As Collection
        Dim i, newVer As Integer
        Dim partClass As Short
        Dim esecuLevel As Short
        Dim clsPro As ClassProperty
        Dim cprops As ColProperties = New ColProperties
        Dim PartType As String
        Try
            ' Refuses to clone onto an id that already has a master row. This check uses an exact
            ' match on both database types.
            sSql = "select * from pmaster where id='" + QuoteText(newId) + "'"
            Dim dr As BaseDataReader = New BaseDataReader(sSql)
            If dr.HasRows = False Then
                dr.Close()
            Else
                dr.Close()
                sErr = ResourceComm.GetResourceInfoReplace("M_PartHadExistInputOtherId")
                Return sErr
            End If

            Dim cols(1) As ProCol
            newVer = 1
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = "select * from pmaster where id='" & QuoteText(id) & "'"
            Else
                sSql = "select * from pmaster where upper(id)='" & UCase(QuoteText(id)) & "'"
            End If
            dr = New BaseDataReader(sSql)
            If Not dr.Read() Then
                sErr = ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") + " [ " & id & " ]。"
                dr.Close()
                Return sErr
            End If
            Try
                ' Name, the allcustomprop text, security level and class are read here so the new
                ' master row can carry them over unchanged.
                sPartName = Trim(dr.Item("Name").ToString())
                sPartProp = Trim(dr.Item("allcustomprop").ToString())
                esecuLevel = dr.Item("securityLevel")
                partClass = dr.Item("Class")
            Finally
                dr.Close()
            End Try

            ' Only a where clause is built, because DbSelect is given the filter for the
            ' partrevision data set created below.
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = "where id='" & QuoteText(id) & "' and version=" & ver
            Else
                sSql = "where upper(id)='" & UCase(QuoteText(id)) & "' and version=" & ver
            End If
            Dim ds As New BaseDataSet("partrevision")
            ds.DbSelect(sSql)
            If ds.RecordCount = 0 Then
                Dim _curver As String = ResourceComm.GetResourceInfo("C_rev")
                Return ResourceComm.GetResourceInfoReplace("M_ErrorNotFindPart") + " [ " & id & " ] " & ResourceComm.GetResourceInfo("M_of") & _curver & ver
            End If
            cln = New Collection
            clnCol = New Collection
            cprops.ClsId = "partrevision"
            ' A null type becomes an empty string, so the insert writes '' rather than null for
            ' it.
            PartType = Trim(IIf(IsDBNull(ds.CurrentDataRow("type")), "", ds.CurrentDataRow("type")).ToString)
            cprops.ClassprosInitialize()
            For Each clsPro In cprops
                If clsPro.IsUserDefine = True Then
                    cln.Add(clsPro)
                    ' cln and clnCol are filled in step, so item i of clnCol holds the source
                    ' value of property i; DBNull values become "".
                    clnCol.Add(Trim(IIf(IsDBNull(ds.CurrentDataRow(clsPro.Name)), "", ds.CurrentDataRow(clsPro.Name)).ToString))
                End If
            Next

            ' Called after the values have been captured into clnCol, so the insert below relies
            ' only on cln and clnCol.
            cprops.SetNull()

            newVer = 1
            sSql = "insert into partrevision(id,name,version,status,type,"

            For Each clsPro In cln
                sSql = sSql & clsPro.Name & ","
            Next
            sSql = sSql & "creater,createtime) values('" & _
                QuoteText(newId) & "','" & QuoteText(sPartName) & "'," & newVer & ",2,'" & _
                QuoteText(PartType) & "'"

            For i = 1 To cln.Count
                clsPro = CType(cln.Item(i), ClassProperty)
                ' Text and datetime values are quoted and escaped, other types are written raw,
                ' and empty values become null. Example: a varchar holding a'b becomes 'a''b', a
                ' numeric 5 becomes 5, and an empty string becomes null.
                If clsPro.DataType = "char" Or clsPro.DataType = "varchar" Or clsPro.DataType = "datetime" Then
                    If (clnCol.Item(i).ToString <> "") Then
                        sSql = sSql & ",'" & QuoteText(clnCol.Item(i).ToString) & "'"
                    Else
                        sSql = sSql & ",null"
                    End If
                Else
                    If (clnCol.Item(i).ToString <> "") Then
                        sSql = sSql & "," & clnCol.Item(i).ToString
                    Else
                        sSql = sSql & ",null"
                    End If
                End If
            Next i
            sSql = sSql & ",'" & QuoteText(g_PdmSystem.CurUser) & "'"
            ' createtime comes from the database server's clock, using getdate() for "sql" and
            ' sysdate otherwise, not from DatNow.
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = sSql & ",getdate())"
            Else
                sSql = sSql & ",sysdate)"
            End If
            AccessDatabase.ExecuteNonQuery(sSql)


            ' attr 1 and holder = current user are the same values CheckoutPart sets, so the clone
            ' begins held by its creator.
            sSql = "insert into pmaster(id,name,class,attr,securitylevel,holder,allcustomprop)"
            sSql = sSql & " values('" & QuoteText(newId) & "', '" &
                QuoteText(sPartName) & "'," & partClass & ", 1," & esecuLevel & ",'" &
                QuoteText(g_PdmSystem.CurUser) & "','" & QuoteText(sPartProp) & "')"

            AccessDatabase.ExecuteNonQuery(sSql)

            ' A False result is turned into an exception so that the Catch reports it with the
            ' copy-error prefix.
            If ClonePartStructure(id, ver, newId) = False Then
                Throw New Exception(ResourceComm.GetResourceInfo("M_CopyStructureFailture"))
            End If

            ' Insert into WorkSpace Table
            Dim cs As New PdmWorkSpace
            ' The workspace entry uses version 1, the version given to the new revision row.
            cs.AddNew(newId, newVer, ResourceComm.GetResourceInfo("l"), sPartName, g_PdmSystem.CurUser, "", False)

            'Log
            BrlCommFunc.SaveToLog(id, sPartName, ResourceComm.GetResourceInfo("l"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("l") & "[" & id & "]" & ResourceComm.GetResourceInfoReplace("M_CopyBePart") & "[" & newId & "]", True, "")

            Return ""
        Catch ex As Exception
            sErr = ResourceComm.GetResourceInfoReplace("M_CopyPartErrorReason") + ex.Message
            Return sErr
        End Try

    End Function

    ''' <summary>
    ''' Same as the four-argument form with isCopyDoc True, so document links are copied as well.
    ''' </summary>
    Public Shared Function ClonePartStructure(ByVal id As String, ByVal ver As Integer, ByVal newId As String) As Boolean
        Return ClonePartStructure(id, ver, newId, True)
    End Function

    ''' <summary>
    ''' Returns True once all steps finish and False on any exception. The target part is always
    ''' built at version 1.
    ''' </summary>
    Public Shared Function ClonePartStructure(ByVal id As String, ByVal ver As Integer, ByVal newId As String, ByVal isCopyDoc As Boolean) As Boolean
        Dim newVer As Integer
        Dim k As Integer
        Dim pg As PDMPartGroup

        Dim p As PDMPart
        Dim childPart As PDMPart
        Dim g As PDMPartGroup

        Dim cln As Collection
        Dim clnVer As Collection
        Dim clnType As Collection
        Dim clnDocName As Collection
        Dim cldDocViewType As Collection

        Dim drDoc As BaseDataReader
        Dim sSql As String

        Dim newVerchar As String
        Dim newPart As PDMPart
        Dim numb As Integer

        Try
            newVer = 1


            If isCopyDoc Then

                cln = New Collection
                clnVer = New Collection
                clnType = New Collection
                clnDocName = New Collection
                cldDocViewType = New Collection

                If AccessDatabase.DatabaseType = "sql" Then
                    sSql = "select * from parttodoc where partid='" & QuoteText(id) & "' and partversion=" & ver
                Else
                    sSql = "select * from parttodoc where upper(partid)='" & UCase(QuoteText(id)) & "' and partversion=" & ver
                End If

                ' The links are read into five parallel collections, one item per row, and the
                ' reader is closed before any insert runs.
                drDoc = New BaseDataReader(sSql)
                While drDoc.Read()
                    cln.Add(Trim(drDoc.Item("docID").ToString))
                    clnVer.Add(Trim(drDoc.Item("DocVersion").ToString))
                    clnType.Add(Trim(drDoc.Item("typename").ToString))
                    clnDocName.Add(Trim(IIf(IsDBNull(drDoc.Item("docName")), "", drDoc.Item("docName"))))
                    ' The view type is stored with a "v" prefix and recovered by Mid(…, 2) and
                    ' CInt at insert time. Example: viewtype 3 is stored as "v3", Mid returns "3",
                    ' and 3 is inserted.
                    cldDocViewType.Add("v" + drDoc.Item("Viewtype").ToString)
                End While
                drDoc.Close()


                For k = 1 To cln.Count
                    newVerchar = clnVer.Item(k).ToString
                    ' The document version is inserted unquoted as a number, and doccreater is set
                    ' to the current user rather than copied.
                    sSql = "insert into parttodoc(partid,partversion,docid,docversion,typename,doccreater,docname,viewtype) values('" + QuoteText(newId) + "'," & newVer & ",'" + QuoteText(cln.Item(k).ToString) + "'," + newVerchar + ",'" + QuoteText(clnType.Item(k).ToString) + "','" + QuoteText(g_PdmSystem.CurUser) + "','" + QuoteText(clnDocName.Item(k).ToString) + "'," & CInt(Mid(cldDocViewType.Item(k).ToString, 2)) & ")"
                    AccessDatabase.ExecuteNonQuery(sSql)
                Next

            End If


            ' The new top-level part is loaded first so that AddSub below attaches entries to
            ' newId at version 1.
            newPart = New PDMPart '顶层零件
            newPart.PartID = newId
            newPart.Ver = newVer
            newPart.PartProperty = g_GetPartProp
            newPart.IsCfg = False
            newPart.BDate = False
            newPart.GetProperty()

            ' The source part is loaded with ViewType 0 so its SubPart and SubGroup can be walked.
            p = New PDMPart
            p.PartID = id
            p.Ver = ver
            p.PartProperty = g_GetPartProp
            p.IsCfg = False
            p.BDate = False
            p.ViewType = 0
            p.GetProperty()

            Call CopyCfgCondition(id, ver, newId, newVer, 1)

            ' Direct sub-parts are added with kind 0 and a running sequence 1, 2, 3… as the sixth
            ' argument, in the order SubPart returns them.
            numb = 1

            '取原零件的子零件
            For Each childPart In p.SubPart("")
                newPart.AddSub(0, childPart.PartID, 0, childPart.Number, childPart.Remark, CShort(numb), childPart.ViewType)
                numb = numb + 1
            Next

            'add new vesion part sub part
            For Each g In p.SubGroup
                ' Groups are added with kind 1 and sixth argument 0 when GroupType is 0, and with
                ' kind 2 and 1 otherwise.
                If g.GroupType = 0 Then
                    newPart.AddSub(1, g.Name, 0, g.Number, g.Remark, 0, g.ViewType)
                Else
                    newPart.AddSub(2, g.Name, 0, g.Number, g.Remark, 1, g.ViewType)
                End If

                ' The group's members are added again under a group object keyed to newId and
                ' version 1, with the same number, name and type. Each member keeps its own
                ' version.
                pg = New PDMPartGroup
                pg.SuperId = newId
                pg.SuperVer = newVer
                pg.Number = g.Number
                pg.Name = g.Name
                pg.GroupType = g.GroupType
                pg.PartProperty = g_GetPartProp
                pg.IsCfg = False
                pg.BDate = False
                For Each childPart In g.SubPart
                    pg.AddSub(childPart.PartID, childPart.Ver, childPart.Number, childPart.Remark, childPart.ViewType)
                Next
            Next

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns a Collection of loaded PDMPart objects keyed by part id, or Nothing if any exception
    ''' occurs. Rows come ordered by partid for the given view type.
    ''' </summary>
    Public Shared Function GetProductPart(ByVal id As String, ByVal colProperty As Collection, ByVal objCfg As ConfigurationCondition, ByVal cfg As Boolean, ByVal isDate As Boolean, ByVal cfgDate As String, Optional ByRef isDocDate As Boolean = False, Optional ByVal viewType As Integer = 1) As Collection
        Dim mRetCol As New Collection
        Dim sSql As String
        Dim tmpPartID As String
        Dim dr As BaseDataReader
        Dim productPart As PDMPart
        Try
            If AccessDatabase.DatabaseType = "sql" Then
                sSql = "select * from producttopart where prdid='" & QuoteText(id) & "' and (viewtype=" & viewType & ") order by partid"
            Else
                sSql = "select * from producttopart where upper(prdid)='" & UCase(QuoteText(id)) & "' and (viewtype=" & viewType & ") order by partid"
            End If
            dr = New BaseDataReader(sSql)
            While dr.Read()
                tmpPartID = Trim(dr.Item("PartID").ToString)
                If cfg Then
                    ' When configuration is on, a part for which CheckPart returns -3 is skipped.
                    If CheckPart(id, tmpPartID, objCfg, viewType) = -3 Then
                        Continue While
                    End If
                End If

                productPart = New PDMPart

                productPart.PartID = tmpPartID
                ' Ver 0 and Number 0 are passed in, so GetProperty works out the actual version
                ' from the configuration and date settings.
                productPart.Ver = 0
                productPart.Number = 0
                productPart.PartProperty = colProperty
                productPart.Cfg = objCfg
                productPart.IsCfg = cfg
                productPart.BDate = isDate
                productPart.BDocDate = isDocDate
                productPart.CfgDate = cfgDate
                If productPart.GetProperty() = True Then

                    ' Only parts whose GetProperty succeeds are added. A repeated PartID raises a
                    ' duplicate-key error in Collection.Add, which sends control to the Catch and
                    ' returns Nothing.
                    mRetCol.Add(productPart, productPart.PartID)
                End If
            End While
            dr.Close()
            GetProductPart = mRetCol
        Catch ex As Exception
            ' dr is still Nothing if building the reader threw, so it is closed only when it
            ' exists.
            If dr IsNot Nothing Then dr.Close()
            GetProductPart = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Changes the caller's configuration object in place: iType becomes 3, PartID becomes the
    ''' product id and SubPartId becomes the part id. GetProductPart then assigns this same object
    ''' to each part's Cfg.
    ''' </summary>
    Private Shared Function CheckPart(ByVal prdId As String, ByVal id As String, ByVal mObjCfg As ConfigurationCondition, Optional ByVal viewtype As Integer = 1) As Double

        mObjCfg.iType = 3
        mObjCfg.PartID = prdId
        mObjCfg.SubPartId = id
        mObjCfg.Viewtype = CShort(viewtype)
        CheckPart = mObjCfg.Getpartnumber
    End Function

    ''' <summary>
    ''' Turns Nothing into "" and doubles each single quote so the value can sit inside a quoted SQL
    ''' literal. Example: a'b becomes a''b.
    ''' </summary>
    Private Shared Function QuoteText(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

End Class
