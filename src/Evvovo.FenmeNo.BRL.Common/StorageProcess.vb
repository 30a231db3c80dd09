' Builds working tables in the database through AccessDatabase SQL calls. One method expands the
' folders a user may see into full ancestor paths. Another flattens a multi-level bill of
' materials into report rows. Each public method joins a global transaction that already exists,
' or else starts and owns one, commits only what it started, and on any exception rolls back its
' own transaction and returns False. Sp_Bom_GetReport first calls DoSqlView to rebuild the
' V_TempV, V_TempP and V_TempP_2 staging tables it reads, then clears tempA through tempD before
' walking the structure one level at a time.
Imports Evvovo.FenmeNo.Common.Resources.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.SystemLog
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Message
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class StorageProcess

    ''' <summary>
    ''' 转义SQL字符串中的单引号
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 展开文件夹
    ''' </summary>
    ''' <param name="useId">当前用户</param>
    ''' <param name="rootId">根目录</param>
    Public Shared Function Sp_Folder_Expand(ByVal useId As String, ByVal rootId As String) As Boolean

        Dim bExistsTransaction As Boolean
        Dim bRtn As Boolean = False
        Dim dRec As BaseDataReader
        Dim dRecCheck As BaseDataReader
        Dim nCurrentRetCount As Long
        Dim sSqlCmd As String
        Dim ex As Exception

        Try
            ' The flag is set only when this call starts the transaction, so the commit and
            ' rollback below touch only a transaction this method owns.
            If True <> AccessDatabase.IsExistGlobalTransaction Then
                AccessDatabase.StartGlobalTransaction()
                bExistsTransaction = True
            End If

            ' Clearing this user's earlier rows first keeps repeated expansions from stacking
            ' duplicate paths.
            sSqlCmd = "delete from FenmeNoFolderExpandTemp where userId ='" & SqlText(useId) & "'"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            ' The user sa gets every folder with pdmstatus 0 and a nonzero super_id. Any other
            ' user gets only folders where their own user___ role or one of their function roles
            ' has bit 128 set in pdmpower. Each row starts with the folder as its own leaf, path
            ' and folderId.
            If useId = "sa" Then
                sSqlCmd = "Insert into FenmeNoFolderExpandTemp " & _
                    "(LeafId,LeafPath,LeafNamePath,UserId,LeafFolderTypePath,LeafProductFolderIdPath,folderId) " & _
                    "select folder_id,folder_id ,folder_name,'sa' ,isnull(folderType,'0'),isnull(ProductFolderId,'') ,folder_id " & _
                    "from prdfolder where(pdmstatus = 0 And super_id <> 0)"
            Else
                sSqlCmd = "Insert into FenmeNoFolderExpandTemp " & _
                    "(LeafId,LeafPath,LeafNamePath,UserId,LeafFolderTypePath,LeafProductFolderIdPath,folderId) " & _
                    " select distinct pdmfolderid,pdmfolderid ,folder_name,'" & SqlText(useId) & "',isnull(folderType,'0'),isnull(ProductFolderId,''),pdmfolderid from FenmeNoFolderPower,prdfolder " & _
                    " where (pdmroleid='user___" & SqlText(useId) & "'or pdmroleid in (select funroleid from funroleuser where personid='" & SqlText(useId) & "' )) and " & _
                    "(pdmpower band 128)=128 and pdmfolderid = folder_id"
            End If
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            ' Counts rows whose leaf is neither rootId nor '1' and so still needs climbing; a
            ' count of zero skips the loop entirely.
            sSqlCmd = "select count(leafId) from FenmeNoFolderExpandTemp " & _
                "where  (leafid <>'" & SqlText(rootId) & "' and  leafid <> '1') and userId = '" & SqlText(useId) & "'"
            dRec = New BaseDataReader(sSqlCmd)
            If dRec.Read = True Then
                nCurrentRetCount = dRec.Item(0)
            End If

            ' Each update climbs one level and prefixes the parent's id, name, type and product
            ' folder id, joined by the separator *#$&. For folder 7 under 3 under 1, leafpath goes
            ' 7, then 3*#$&7, then 1*#$&3*#$&7. The loop ends when no row of this user below
            ' rootId or 1 can still climb.
            While nCurrentRetCount > 0
                '回溯找根目录
                sSqlCmd = "update FenmeNoFolderExpandTemp a ,prdfolder b,prdfolder c " & _
                    " set a.leafid = b.super_id,leafpath  = b.super_id & '*#$&' & leafpath," & _
                    "leafnamepath = c.folder_name & '*#$&' &  leafnamepath ," & _
                    "LeafFolderTypePath = c.folderType & '*#$&' & LeafFolderTypePath," & _
                    "LeafProductFolderIdPath =  isnull(c.ProductFolderId,'') & '*#$&' & LeafProductFolderIdPath" & _
                    " where trim(a.leafid) = trim(str(b.folder_id)) and b.super_id = c.folder_id and a.leafid <> '" & SqlText(rootId) & "'" & _
                    " and a.userId = '" & SqlText(useId) & "'"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)

                If nCurrentRetCount = 0 Then
                    Exit While
                End If
                ' The recount also requires that the leaf still has a parent row in prdfolder. A
                ' chain whose top folder has no parent therefore stops being counted, and the loop
                ' can end.
                sSqlCmd = "select count(leafId) from FenmeNoFolderExpandTemp " & _
                    "where  (leafid <>'" & SqlText(rootId) & "' and  leafid <> '1') and userId = '" & SqlText(useId) & "'" & _
                    " and trim(leafid) in (select trim(str(b.folder_id)) from prdfolder b, prdfolder c where b.super_id = c.folder_id)"
                dRecCheck = New BaseDataReader(sSqlCmd)
                If dRecCheck.Read = True Then
                    nCurrentRetCount = dRecCheck.Item(0)
                End If
                dRecCheck.Close()
                dRecCheck = Nothing
            End While
            dRec.Close()

            ' A caller's outer transaction is left for the caller to finish.
            If bExistsTransaction = True Then
                AccessDatabase.CommitGlobalTransaction()
            End If
            bRtn = True
        Catch ex
            bRtn = False
            If bExistsTransaction = True Then
                AccessDatabase.RollbackGlobalTransaction()
            End If
        End Try
        Return bRtn
    End Function

    ''' <summary>
    ''' 取成员包括组件的报表(视图)
    ''' </summary>
    Public Shared Function Sp_Bom_GetReport(ByVal idx As Integer, ByVal userid As String, ByVal host As String, _
                                            ByVal superid As String, ByVal supername As String, ByVal superver As Integer, ByVal sum As Integer, _
                                            ByVal cfgid As String, ByVal innercode As String, ByVal level As Integer, ByVal maxlevel As Integer, _
                                            Optional ByVal bSum As Integer = 0, Optional ByVal bdate As Integer = 0, Optional ByVal bCfg As Integer = 0, _
                                            Optional ByVal chkdate As String = "", Optional ByVal viewtype As Integer = 0) As Boolean
        Dim sSqlCmd As String
        Dim snum As String
        Dim bExistsTransaction As Boolean
        Dim bRtn As Boolean = False
        Dim dRec As BaseDataReader
        Dim dRec2 As BaseDataReader
        Dim ex As Exception

        ' An empty check date is replaced by a fixed early date, so the cdate comparisons below
        ' always receive a value.
        If chkdate = "" Then chkdate = "2000-01-01"
        Try
            If True <> AccessDatabase.IsExistGlobalTransaction Then
                AccessDatabase.StartGlobalTransaction()
                bExistsTransaction = True
            End If

            ' DoSqlView rebuilds the staging tables read below; a False result becomes an
            ' exception so that the catch rolls back.
            If DoSqlView() = False Then Throw New ApplicationException("DoSqlView")

            ' These work tables are not keyed by user, so each run empties all of them before
            ' filling them.
            sSqlCmd = "delete from tempA"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "delete from tempB"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "delete from tempB2"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "delete from tempC"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "delete from tempD"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            Dim lvl As Integer = level
            ' The order prefix is the level preceded by as many zeros as it has digits: level 3
            ' gives 03, and level 12 gives 0012.
            snum = New String("0"c, Len(lvl.ToString))
            snum = snum + lvl.ToString
            sSqlCmd = "select SubID from parttopart where superid='" & SqlText(superid) & "' and superver=" & superver
            dRec = New BaseDataReader(sSqlCmd)
            ' Direct children are loaded into TempA only when this parent version has rows in
            ' parttopart.
            If dRec.HasRows = True Then
                ' With bdate 0 the rows come from V_TempP. Otherwise they come from V_TempP_2, and
                ' a child is kept only when its version is the highest revision created on or
                ' before chkdate. Only rows whose viewtype mod 2 equals viewtype are taken.
                ' PartNum is Number times sum, so 2 per assembly with sum 5 gives 10. orderidx is
                ' snum followed by the child's Cserial.
                If bdate = 0 Then
                    sSqlCmd = "insert into TempA(SuperID,SuperVer,Subid,SubVer,[Number],PartNum,FatherNum,Remark,serial,delflag,NodeType,orderidx) " & _
                                " select SuperID,SuperVer,Subid,SubVer,[Number],[Number]*" & sum & "," & sum & ",Remark,serial,0 ,-1,'" & snum & "'+Cserial " & _
                                "from V_TempP where superid='" & SqlText(superid) & "' and superver=" & superver & " and (viewtype mod 2 =" & viewtype & ")"
                Else
                    sSqlCmd = "insert into TempA(SuperID,SuperVer,Subid,SubVer,[Number],PartNum,FatherNum,Remark,serial,delflag,NodeType,orderidx) " & _
                                " select SuperID,SuperVer,Subid,SubVer,[Number],[Number]*" & sum & "," & sum & ",Remark,serial,0 ,-1,'" & snum & "'+Cserial" & _
                                " from V_TempP_2  where superid='" & SqlText(superid) & "' and superver=" & superver & " and (viewtype mod 2 =" & viewtype & ")" & _
                                " and  subver=(select max(version) from PartRevision p where p.id= V_TempP_2.subid and  createtime <=cdate('" & SqlText(chkdate) & "'))"
                End If
            End If
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            dRec.Close()

            ' Each pass marks the current TempA rows with delflag 1 and inserts their children
            ' with delflag 0. It then moves the marked rows to TempB, stamped with the new level,
            ' and deletes them, so TempA holds one generation at a time.
            While 1
                ' Once lvl passes maxlevel, the jump to SetNames skips the copy after the loop, so
                ' rows still in TempA are not written to TempB.
                If lvl > maxlevel Then
                    If dRec2 IsNot Nothing Then dRec2.Close()
                    GoTo SetNames
                End If
                lvl = lvl + 1

                sSqlCmd = "update TempA set delflag=1"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)
                If bdate = 0 Then
                    ' A child's PartNum is its Number times the parent's PartNum, so 3 per parent
                    ' whose PartNum is 10 gives 30. orderidx appends the child's Cserial to the
                    ' parent's, so children sort under their parent.
                    sSqlCmd = "insert into TempA(SuperID,SuperVer,Subid,SubVer,[Number],PartNum,fathernum,Remark,serial,delflag,NodeType,GroupName,orderidx) " & _
                                " select a.superid,a.superver,a.subid,a.subver,a.number,a.number*b.PartNum,b.PartNum,a.remark,a.serial,0,-1,'',b.orderidx+a.Cserial" & _
                                " from V_TempP a,tempA b where  a.superid=b.subid and a.superver=b.subver and b.delflag=1 and (viewtype mod 2= " & viewtype & ")"
                    AccessDatabase.ExecuteNonQuery(sSqlCmd)
                Else
                    sSqlCmd = "insert into TempA(SuperID,SuperVer,Subid,SubVer,[Number],PartNum,fathernum,Remark,serial,delflag,NodeType,GroupName,orderidx) " & _
                                " select a.superid,a.superver,a.subid,a.subver,a.number,a.number*b.PartNum,b.PartNum,a.remark,a.serial,0,-1,'',b.orderidx+a.Cserial" & _
                                " from V_TempP_2 a,tempA b where  a.superid=b.subid and a.superver=b.subver and b.delflag=1 and (viewtype mod 2=" & viewtype & ")" & _
                                " and  a.subver=(select max(version) from PartRevision p where p.id= a.subid and  createtime <=cdate('" & SqlText(chkdate) & "'))"
                    AccessDatabase.ExecuteNonQuery(sSqlCmd)
                End If
                sSqlCmd = "select subid from tempA where delflag=0 "
                If dRec2 IsNot Nothing Then dRec2.Close()
                dRec2 = New BaseDataReader(sSqlCmd)
                ' When no delflag 0 rows were added, the structure is exhausted. The exit leaves
                ' the marked rows in TempA for the insert after the loop.
                If dRec2.HasRows = False Then Exit While

                ' Rows are stamped with the level just incremented, so when called with level 0
                ' the direct children get Plevel 1.
                sSqlCmd = "insert into TempB(SuperID,SuperName,SuperVer,Subid,SubName,SubVer,[Number],PartNum,Remark,serial,Plevel,NodeType,orderidx)" & _
                            " select SuperID,SuperName,SuperVer,Subid,SubName,SubVer,[Number],PartNum,Remark,serial," & lvl & " ,NodeType,orderidx from TempA " & _
                            " where delflag=1"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)

                sSqlCmd = " delete from tempA where delflag=1"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)
            End While
            sSqlCmd = "insert into TempB(SuperID,SuperName,SuperVer,Subid,SubName,SubVer,[Number],PartNum,Remark,serial,Plevel,NodeType,orderidx)" & _
                        "select SuperID,SuperName,SuperVer,Subid,SubName,SubVer,[Number],PartNum,Remark,serial," & lvl & " ,NodeType,orderidx from TempA"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            dRec2.Close()

SetNames:
            ' Names are taken from Pmaster only once every row exists, matching by id for both the
            ' parent and the child.
            sSqlCmd = "update TempB a,Pmaster b set a.supername=b.name where a.superid=b.id"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "update TempB a,Pmaster b set a.subname=b.name where a.subid=b.id "
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            ' tempC totals PartNum for each child id and version across all its positions. The
            ' update writes that total into every TempB row for the part, so uses of 10 and 30
            ' give each row a sumnum of 40.
            sSqlCmd = "insert into tempC (subid,subver,sumnum) select subid,subver,sum(partnum) from tempB group by subid,subver"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "update tempB a ,tempC b set a.sumnum=b.sumnum where a.subid=b.subid and a.subver=b.subver"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            ' TempB2 receives the rows sorted by orderidx, the hierarchical sort key built above.
            sSqlCmd = "insert into TempB2 (SuperID ,SuperName, SuperVer,Subid,SubName,SubVer,Remark,serial,[Number],SumNum,PartNum ,Plevel,NodeType ,orderidx )" & _
                        "select SuperID ,SuperName, SuperVer,Subid,SubName,SubVer,Remark,serial,[Number] ,SumNum,PartNum ,Plevel,NodeType ,orderidx from TempB order by orderidx"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            ' With bSum 0 every row is written for this user and host; otherwise rows are merged
            ' by part into that user and host's existing report rows.
            If bSum = 0 Then
                sSqlCmd = "insert into pdm_bom_report (pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                        "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level,pdm_report_remark,pdm_report_serial,pdm_report_partnum," & _
                        "pdm_report_sumweight,pdm_report_type,pdm_report_orderidx) " & _
                        "select idx,'" & SqlText(userid) & "','" & SqlText(host) & "',superid,supername,superver,subid,subname,subver,[number],sumnum,plevel,remark,serial,partnum,0,NodeType,orderidx  from tempB2 "
                AccessDatabase.ExecuteNonQuery(sSqlCmd)
            Else
                ' TempD keeps one row per child id, name and version, the one with the smallest
                ' idx in TempB2. The update then copies that row's other fields onto it.
                sSqlCmd = "insert into TempD (subid,subname,subver,idx) select subid,subname,subver,min(idx) from tempB2 group by  subid,subname,subver"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)

                sSqlCmd = "update tempD a,tempB2 b set a.superid=b.superid,a.supername=b.supername,a.superver=b.superver,a.plevel=b.plevel ,a.number=b.number,a.sumnum=b.sumnum,a.partnum=b.partnum ,a.remark=b.remark where a.idx=b.idx"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)

                ' Parts already in this user and host's report get this run's sumnum added to
                ' pdm_report_sum, so calling again for another assembly accumulates the totals.
                sSqlCmd = "update tempD b, pdm_bom_report a set a.pdm_report_sum=(a.pdm_report_sum + b.sumnum)  where a.pdm_report_subid=b.subid and " & _
                    "a.pdm_report_host='" & SqlText(host) & "' and a.pdm_report_user='" & SqlText(userid) & "'"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)

                ' Only parts not yet in the report are inserted, so the update above and this
                ' insert never both count the same part.
                sSqlCmd = "insert into pdm_bom_report  (pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                            "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level,pdm_report_remark,pdm_report_partnum,pdm_report_sumweight)" & _
                            "select idx,'" & SqlText(userid) & "','" & SqlText(host) & "',superid,supername,superver,subid,subname,subver,[number],sumnum,plevel,remark,partnum,0 from tempD " & _
                            " where subid not in (select a.pdm_report_subid from  pdm_bom_report as a where  a.pdm_report_host='" & SqlText(host) & "' and a.pdm_report_user='" & SqlText(userid) & "') order by idx"
                AccessDatabase.ExecuteNonQuery(sSqlCmd)
            End If

            ' As in Sp_Folder_Expand, only a transaction this call started is committed here or
            ' rolled back in the catch.
            If bExistsTransaction = True Then
                AccessDatabase.CommitGlobalTransaction()
            End If
            bRtn = True
        Catch ex
            bRtn = False
            If bExistsTransaction = True Then
                AccessDatabase.RollbackGlobalTransaction()
            End If
        End Try
        Return bRtn
    End Function


    ''' <summary>
    ''' 取指定件的件数
    ''' </summary>
    Public Function Sp_Bom_GetPartNumber(ByVal iType As Integer, ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal cfgId As Integer, ByVal innerCode As String, ByVal groupName As String, ByVal viewtype As Integer) As Double
        Return -2
    End Function

    ''' <summary>
    ''' Rebuilds three staging tables from scratch. V_TempV lists the part revisions whose status is
    ''' among those selected for the part's attr parity. V_TempP_2 joins each parttopart link with
    ''' every revision of the child, while V_TempP joins it only with the revisions listed in
    ''' V_TempV. Cserial pads serial, so 7 becomes 0007 and 12 becomes 0012, while longer serials
    ''' get two zeros. Any error returns False.
    ''' </summary>
    Public Shared Function DoSqlView() As Boolean
        Dim ex As Exception
        Try
            DoSqlView = False
            Dim sSqlCmd As String
            sSqlCmd = "delete from V_TempV "
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "insert into V_TempV (pid,ver) select c.id ,c.version from  PartRevision c, Pmaster b where(c.id = b.id And ((b.attr Mod 2 = 0 And c.status = 1) Or (b.attr Mod 2 = 1 And c.status = 2) Or (b.attr Mod 2 = 0 And c.status = 16)))"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)

            sSqlCmd = "delete from V_TempP_2"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "insert into V_TempP_2 (SuperID,SuperVer,Subid,SubVer,[Number],Remark,viewtype,serial,Cserial) select a.superid,a.superver,a.subid,b.version,a.number,a.remark,a.viewtype,a.serial,iif(len(serial)=1,'000' & serial ,'00' & serial) from parttopart a,PartRevision b where(a.subid = b.id)"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "delete from V_TempP"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            sSqlCmd = "insert into V_TempP(SuperID,SuperVer,Subid,SubVer,[Number],Remark,viewtype,serial,Cserial) " & _
                      " select a.superid,a.superver,a.subid,c.ver,a.number,a.remark,a.viewtype,a.serial, iif(len(serial)=1,'000' & serial ,'00' & serial) from parttopart a,V_tempV c where(a.subid = c.Pid)"
            AccessDatabase.ExecuteNonQuery(sSqlCmd)
            Return True
        Catch ex
            Return False
        End Try
    End Function


End Class
