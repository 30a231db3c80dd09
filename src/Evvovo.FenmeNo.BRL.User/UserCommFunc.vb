' Groups shared helpers that read and update person, role and organization rows by building SQL
' text and running it through AccessDatabase or the Data.BaseDataReader and Data.BaseDataSet
' wrappers. Values placed inside quoted SQL literals pass through QuoteSql. Many queries choose
' between an exact-match form and an upper()-on-both-sides form, depending on whether
' AccessDatabase.DatabaseType is "sql". The organization helpers walk the OrgHierarchy table in
' both directions: GetSuperOrg climbs one parent per call until VROOT, and GetBranchOrgByBranchID
' descends recursively. The branch and company lookups combine those walks with orgMembers. Every
' method is Shared, and no state lives between calls.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare.EvvovoStr
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.ClassProp

Public Class UserCommFunc
    ''' <summary>
    ''' Id treated as the top of the organization tree. GetBranchIDByOrgId and the ancestor loop in
    ''' GetUserForCompany stop climbing when a parent equals this value, so the root itself is never
    ''' processed as a branch or ancestor. GetAllBranchId writes the same id as a literal in its
    ''' SQL.
    ''' </summary>
    Public Const VROOT As String = "rtEnterprise"

    '将值中的单引号转义后用于SQL语句
    Private Shared Function QuoteSql(ByVal value As String) As String
        ' Doubles every single quote so the value can sit inside a '...' SQL literal, for example
        ' O'Neil becomes O''Neil. It adds no surrounding quotes, so callers place the result
        ' between quotes themselves.
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' The integer is concatenated without quotes, and the row is found by the trimmed id. With
    ''' DatabaseType "sql" the id is compared as given. Any other type compares upper(id) with the
    ''' upper-cased id, so for example ' Ann ' matches a stored 'ANN' or 'ann'.
    ''' </summary>
    Public Shared Sub SetPersonEndLineTime(ByVal userId As String, ByVal endLineTime As Integer)
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "update persons set endlinetime= " & endLineTime & " where id='" & QuoteSql(Trim(userId)) & "'"
        Else
            strSql = "update persons set endlinetime= " & endLineTime & " where upper(id)='" & QuoteSql(UCase(Trim(userId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    ''' <summary>
    ''' Same two-form update as SetPersonEndLineTime, except the sign text is a quoted literal
    ''' escaped with QuoteSql. It is stored as passed, without trimming.
    ''' </summary>
    Public Shared Sub SetPersonSign(ByVal userId As String, ByVal sign As String)
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "update persons set sign= '" & QuoteSql(sign) & "' where id='" & QuoteSql(Trim(userId)) & "'"
        Else
            strSql = "update persons set sign= '" & QuoteSql(sign) & "' where upper(id)='" & QuoteSql(UCase(Trim(userId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    ''' <summary>
    ''' Same pattern as SetPersonSign, writing the usedhost column. The id is trimmed and, outside
    ''' "sql", matched case-insensitively.
    ''' </summary>
    Public Shared Sub SetPersonUsedHost(ByVal userId As String, ByVal usedHost As String)
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "update persons set usedhost= '" & QuoteSql(usedHost) & "' where id='" & QuoteSql(Trim(userId)) & "'"
        Else
            strSql = "update persons set usedhost= '" & QuoteSql(usedHost) & "' where upper(id)='" & QuoteSql(UCase(Trim(userId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    ''' <summary>
    ''' The status integer is written unquoted. IsFrozen reports a person as frozen only when this
    ''' column reads back as "-1", so SetPersonStatus(userId, -1) is the value that makes IsFrozen
    ''' return True.
    ''' </summary>
    Public Shared Sub SetPersonStatus(ByVal userId As String, ByVal userStatus As Integer)
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "update persons set status= " & userStatus & " where id='" & QuoteSql(Trim(userId)) & "'"
        Else
            strSql = "update persons set status= " & userStatus & " where upper(id)='" & QuoteSql(UCase(Trim(userId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub
    ''' <summary>
    ''' Same quoted-text update as SetPersonSign, writing the usedpdmver column.
    ''' </summary>
    Public Shared Sub SetPersonUsePDMVersion(ByVal userId As String, ByVal pdmVersion As String)
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "update persons set usedpdmver = '" & QuoteSql(pdmVersion) & "' where id='" & QuoteSql(Trim(userId)) & "'"
        Else
            strSql = "update persons set usedpdmver = '" & QuoteSql(pdmVersion) & "' where upper(id)='" & QuoteSql(UCase(Trim(userId))) & "'"
        End If
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub


    ''' <summary>
    ''' Matches the person with lower() on both sides for every database type, without trimming.
    ''' Only the first matching row is read, and the result is True only when its status text is
    ''' exactly "-1". A missing user gives False, and so does a null status, which ToString turns
    ''' into an empty string.
    ''' </summary>
    Public Shared Function IsFrozen(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是冻结
        ' 参数：用户名
        ' 返回值：冻结为True 没有冻结为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select * from persons where lower(id)='" & QuoteSql(LCase(userId)) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            brDataReader.Read()
            If brDataReader("status").ToString = "-1" Then
                IsFrozen = True
            Else
                IsFrozen = False
            End If
        Else
            IsFrozen = False
        End If
        brDataReader.Close()
    End Function

    '检查用户是否有工作区
    Public Shared Function ExistPdmWorkspace(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有工作区
        ' 参数：用户名
        ' 返回值：有就为True,，没有就为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Only existence matters: no row is read, and HasRows alone decides the result. Owner
        ' matching follows the exact versus upper() split used by the update methods, but the id
        ' is not trimmed here.
        Dim strSelectSql As String
        ' 过程开始
        If AccessDatabase.DatabaseType = "sql" Then
            strSelectSql = "select oid from pdmworkspace where owner='" + QuoteSql(userId) + "'"
        Else
            strSelectSql = "select oid from pdmworkspace where upper(owner)='" + QuoteSql(UCase(userId)) + "'"
        End If
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            ExistPdmWorkspace = True
        Else
            ExistPdmWorkspace = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function ExistTask(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有任务
        ' 参数：用户名
        ' 返回值：有就为True,，没有就为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' True when any tasks row has this user as actor. No row is read, so the selected project
        ' column does not affect the result. Matching is exact for "sql" and upper()-based
        ' otherwise.
        Dim strSelectSql As String
        ' 过程开始
        If AccessDatabase.DatabaseType = "sql" Then
            strSelectSql = "select project  from tasks where actor='" + QuoteSql(userId) + "'"
        Else
            strSelectSql = "select project  from tasks where upper(actor)='" + QuoteSql(UCase(userId)) + "'"
        End If
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            ExistTask = True
        Else
            ExistTask = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function ExistWorkFlow(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有工作流
        ' 参数：用户名
        ' 返回值：有就为True,，没有就为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Joins each step instance to its workflow instance. It looks for a step whose workflow
        ' state equals the resource text for key C_run and whose actor is '@psn@' followed by the
        ' id; for example, user bob gives '@psn@bob', or '@PSN@BOB' in the upper() form. In the
        ' upper() form the resource text is inserted as returned, not upper-cased.
        Dim strSelectSql As String
        ' 过程开始
        If AccessDatabase.DatabaseType = "sql" Then
            strSelectSql = "SELECT w.id " & _
                                "FROM StepInstances s ,WorkflowInstances w " & _
                                "WHERE  s.workflowInstance = w.id and w.state ='" + ResourceComm.GetResourceInfo("C_run") + "'" & _
                                                      "and s.actor='@psn@" + QuoteSql(userId) + "'"
        Else
            strSelectSql = "SELECT w.id " & _
                                "FROM StepInstances s ,WorkflowInstances w " & _
                                "WHERE  upper(s.workflowInstance) = upper(w.id) and upper(w.state) = '" + ResourceComm.GetResourceInfo("C_run") + "' " & _
                                                      "and upper(s.actor)='@PSN@" + QuoteSql(UCase(userId)) + "'"
        End If

        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            ExistWorkFlow = True
        Else
            ExistWorkFlow = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function ExistWorkFlowModel(ByVal id As String, ByVal value As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有工作流
        ' 参数：用户名
        ' 返回值：有就为True,，没有就为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' A value of "1" searches workflow definitions: it joins Steps to Workflows and looks for
        ' an actor of '@psn@' plus the id. Any other value searches steps for an actor equal to
        ' the bare id, with no prefix and no case folding in either database branch. The result
        ' depends only on whether a row exists.
        Dim strSelectSql As String
        ' 过程开始
        If AccessDatabase.DatabaseType = "sql" Then
            If value = "1" Then
                strSelectSql = "SELECT w.id " & _
                                    "FROM Steps s ,Workflows w " & _
                                    "WHERE  s.workflow = w.id and " & _
                                                     " s.actor='@psn@" + QuoteSql(id) + "'"
            Else
                strSelectSql = "select * from steps where actor='" + QuoteSql(id) + "'"
            End If
        Else
            If value = "1" Then
                strSelectSql = "SELECT w.id " & _
                                    "FROM Steps s ,Workflows w " & _
                                    "WHERE  upper(s.workflow) = upper(w.id) and " & _
                                                     " upper(s.actor)='@PSN@" + QuoteSql(UCase(id)) + "'"
            Else
                strSelectSql = "select * from steps where actor='" + QuoteSql(id) + "'"
            End If
        End If
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            ExistWorkFlowModel = True
        Else
            ExistWorkFlowModel = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function IsOrgManager(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否是组织的负责人
        ' 参数：用户名
        ' 返回值：是就为True,，不是就为False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Matches manager or vicemanager with upper() on both sides, whatever the database type.
        ' One matching org is enough to return True.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select name from orgs where upper(manager)='" & QuoteSql(UCase(userId)) & "'" & " or upper(vicemanager)='" & QuoteSql(UCase(userId)) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            IsOrgManager = True
        Else
            IsOrgManager = False
        End If
        brDataReader.Close()
    End Function

    '改为得到用户是否checkout的过程
    Public Shared Function HasCheckOut(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有checkout
        ' 参数：用户名
        ' 返回值：有checkout返回true,没有不返回false
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Searches both pmaster and pdmDocmaster through union all. holder is compared with the
        ' upper-cased id but without upper() on the column, so only holders stored in upper case
        ' match. Any row from either table gives True.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select holder from pmaster" & _
            " where holder ='" & QuoteSql(UCase(userId)) & "'" & _
            " union all select holder from pdmDocmaster " & _
            "where holder ='" & QuoteSql(UCase(userId)) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            HasCheckOut = True
        Else
            HasCheckOut = False
        End If
    End Function

    Public Shared Function HasTaskOrHasProject(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有任务或项目
        ' 参数：用户名
        ' 返回值：有任务或项目返回true,没有任务或项目不返回false
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' True when the upper-cased id is actor or creator of a task, or manager or creator of a
        ' project, whose state differs from the literal '完成'. The columns are not upper-cased, so
        ' stored ids must already be upper case. Rows with a null state fail the <> test in SQL
        ' and are not counted.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select id from Tasks " & _
        "where (actor='" + QuoteSql(UCase(userId)) + "' or creator='" + QuoteSql(UCase(userId)) + "') and state<>'完成'" & _
        " union all select id from  Projects where (manager='" + QuoteSql(UCase(userId)) + "' or creator='" + QuoteSql(UCase(userId)) + "') and state<>'完成'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            HasTaskOrHasProject = True
        Else
            HasTaskOrHasProject = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function HasWorkFlow(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：检查用户是否有工作流
        ' 参数：用户名
        ' 返回值：有工作流返回true,没有工作流不返回false
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Covers both StepInstances and WorkflowInstances through union all. actor is tested with
        ' like against the upper-cased id, with no wildcards added, so the test behaves as
        ' equality unless the id itself contains % or _. QuoteSql escapes only quotes.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select id from StepInstances " & _
        "where (actor like '" + QuoteSql(UCase(userId)) + "' or creator ='" + QuoteSql(UCase(userId)) + "') and state<>'完成'" & _
        " union all select id from WorkflowInstances where (actor like '" + QuoteSql(UCase(userId)) + "'or creator ='" + QuoteSql(UCase(userId)) + "') and state<>'完成'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            HasWorkFlow = True
        Else
            HasWorkFlow = False
        End If
    End Function

    '(1）实体类对象访问权限管理
    Public Shared Function GetUserObjAccessRight(ByRef rightObj() As RightsObj, ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：得到用户的对象访问权限
        ' 参数：输出对象访问权限集合，用户名
        ' 返回值：成功返回True,失败返回False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Fills rightObj starting at index 1; index 0 is never filled. ReDim rightObj(1) first
        ' gives bounds 0..1. Each row then grows the array to exactly i before filling it, so 3
        ' rows leave upper bound 3 with entries 1..3. With no rows the bounds stay 0..1 and the
        ' function returns False. Only rows whose actor is 'psn' and whose actorobj equals the id
        ' exactly are read.
        Dim strSelectSql As String
        Dim i As Integer
        ' 过程开始
        i = 1
        ReDim rightObj(1)
        strSelectSql = "select * from  manageableaccess where actorobj ='" & QuoteSql(userId) & "' and actor='psn'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            GetUserObjAccessRight = True
            While brDataReader.Read()
                ReDim Preserve rightObj(i)
                rightObj(i).ObjClassId = brDataReader("Manageableobj").ToString
                rightObj(i).ObjClassName = brDataReader("manageable").ToString
                ' The rights value comes from column access when DatabaseType is "sql" and from
                ' pdmaccess otherwise. Either way it is cast to Integer.
                If AccessDatabase.DatabaseType = "sql" Then
                    rightObj(i).ObjRight = CType(brDataReader("access"), Integer)
                Else
                    rightObj(i).ObjRight = CType(brDataReader("pdmaccess"), Integer)
                End If
                i += 1
            End While
        Else
            GetUserObjAccessRight = False
        End If
        brDataReader.Close()
    End Function


    '(2) 对象实体权限管理
    Public Shared Function GetOrgManager(ByVal orgId As String, ByRef orgManager As String, ByRef orgViceManager As String) As Boolean
        '********************************************************
        ' 功能：得到组织的负责人
        ' 参数：组织id,负责人返回，副负责人返回
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' The names come back through the ByRef arguments from the first orgs row with this exact
        ' id. When no row matches, both are set to empty strings.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select manager,vicemanager from orgs where id='" + QuoteSql(orgId) + "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.Read = True Then
            orgManager = brDataReader("manager").ToString()
            orgViceManager = brDataReader("vicemanager").ToString()
        Else
            orgManager = ""
            orgViceManager = ""
        End If
    End Function


    Public Shared Function GetRoleUser(ByVal roleId As String) As Microsoft.VisualBasic.Collection
        '********************************************************
        ' 功能：得到某个角色的用户
        ' 参数：roleId：角色id
        ' 返回值：返回角色下的用户集合
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Collects trimmed personid values from FunRoleUser in reader order, added without keys,
        ' so duplicates are kept. An unknown role gives an empty collection, never Nothing.
        Dim strSelectSql As String
        Dim returnValue As Microsoft.VisualBasic.Collection
        ' 过程开始
        returnValue = New Microsoft.VisualBasic.Collection
        strSelectSql = "select * from FunRoleUser where funroleid='" & QuoteSql(roleId) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            While brDataReader.Read
                returnValue.Add(Trim(brDataReader("personid").ToString))
            End While
        End If
        brDataReader.Close()
        GetRoleUser = returnValue
    End Function

    Public Shared Function GetRoleName(ByVal roleId As String) As String
        '********************************************************
        ' 功能：得到某个角色的名称
        ' 参数：角色id
        ' 返回值：返回角色名称
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim strSelectSql As String
        ' A null name becomes an empty string. When no row matches, returnValue is never assigned
        ' and the caller receives Nothing instead.
        Dim returnValue As String
        ' 过程开始
        strSelectSql = "select name from FunctionRole where id = '" + QuoteSql(roleId) + "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.Read = True Then
            returnValue = IIf(IsDBNull(brDataReader("name")), "", brDataReader("name"))
        End If
        brDataReader.Close()
        GetRoleName = returnValue
    End Function


    Public Shared Function IsAdminRole(ByVal userId As String) As Boolean
        '********************************************************
        ' 功能：判断当前用户是否为管理员角色用户
        ' 参数：用户名
        ' 返回值：是返回True,不是返回False
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' True only when the user has a FunRoleUser row whose funroleid is exactly 'sa'. personid
        ' is compared exactly, without trimming or case folding.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select personid from funroleuser where personid='" + QuoteSql(userId) + "' and funroleid = 'sa'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            IsAdminRole = True
        Else
            IsAdminRole = False
        End If
        brDataReader.Close()
    End Function

    Public Shared Function RoleDefineRight(ByVal roleId As String) As Integer
        '********************************************************
        ' 功能：查找定义角色的权限，如果只有角色权限的人定义权限,那就意味着设定角色定义权限的角色不存在
        ' 参数：roleId:角色id
        ' 返回值：错误时返回负数，返回0表示不及查找成功
        '********************************************************
        ' 变量声明
        Dim brDataSet As Data.BaseDataSet
        ' Finds every role bound to a mainsubid ending in mnuSecurityRoleDefine. No such role
        ' gives -1. Exactly one, and that one is roleId, gives -2. Any other case gives 0, for
        ' example two bound roles, or one bound role other than roleId. VB's And does not
        ' short-circuit, but the zero-record case is handled first, so CurrentDataRow is read only
        ' when at least one record exists.
        Dim returnValue As Integer
        Dim strSelectSql As String
        ' 过程开始
        returnValue = 0
        If AccessDatabase.DatabaseType = "sql" Then
            strSelectSql = "select funroleid from funrolbind where mainsubid like '%mnuSecurityRoleDefine'"
        Else
            strSelectSql = "select funroleid from funrolbind where upper(mainsubid) like '%MNUSECURITYROLEDEFINE'"
        End If
        brDataSet = New Data.BaseDataSet("funrolbind")
        brDataSet.DbSelectFullSql(strSelectSql)

        ' 没有记录返回-1
        If brDataSet.RecordCount = 0 Then
            returnValue = -1
        ElseIf brDataSet.RecordCount = 1 And brDataSet.CurrentDataRow()("funroleid").ToString = roleId Then
            ' 设置定义权限的角色不存在,没有情况一定是-2,因为只有一个设置定义权限的,能设置了,就一定有一个
            returnValue = -2
        End If
        brDataSet = Nothing
        RoleDefineRight = returnValue
    End Function

    Public Shared Function GetChildOrgs(ByVal parentOrgId As String) As Microsoft.VisualBasic.Collection
        '********************************************************
        ' 功能：得到某组织的直属子组织
        ' 参数：parentOrgId：上级组织id
        ' 返回值：返回直属组织的集合（id,名称）
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Each direct child becomes its own two-item Collection: item 1 is the id and item 2 is
        ' the name, since VB collections are 1-based. These pairs are added to returnValue without
        ' keys, in reader order. The parent id is used as given for "sql", and trimmed and
        ' upper-cased otherwise.
        Dim org As Microsoft.VisualBasic.Collection
        Dim strSelectSql As String
        Dim returnValue As Microsoft.VisualBasic.Collection
        ' 过程开始
        returnValue = New Microsoft.VisualBasic.Collection
        If AccessDatabase.DatabaseType = "sql" Then
            strSelectSql = "SELECT b.id ,b.name FROM OrgHierarchy a ,orgs b where a.org='" & QuoteSql(parentOrgId) & "' and b.id=a.orgchild"
        Else
            strSelectSql = "SELECT b.id ,b.name FROM OrgHierarchy a ,orgs b where upper(a.org)='" & QuoteSql(UCase(Trim(parentOrgId))) & "' and upper(b.id)=upper(a.orgchild)"
        End If
        brDataReader = New Data.BaseDataReader(strSelectSql)
        While brDataReader.Read
            org = New Microsoft.VisualBasic.Collection
            org.Add(brDataReader(0))
            org.Add(brDataReader(1))
            returnValue.Add(org)
        End While
        brDataReader.Close()
        GetChildOrgs = returnValue
    End Function

    Private Shared Function GetOrgForUser(ByVal userId As String) As Microsoft.VisualBasic.Collection
        '********************************************************
        ' 功能：得到用户所属的组织
        ' 参数：用户名
        ' 返回值：返回组织集合
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim returnValue As Microsoft.VisualBasic.Collection
        ' Lists the orgs whose orgMembers rows name this person exactly. A person can belong to
        ' several orgs, and callers such as GetBranchIdByUser and GetUserForCompany loop over all
        ' of them.
        Dim strSelectSql As String
        ' 过程开始
        returnValue = New Microsoft.VisualBasic.Collection
        strSelectSql = "select org from orgMembers where person='" & QuoteSql(userId) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        While brDataReader.Read
            returnValue.Add(CType(brDataReader("org"), String))
        End While
        brDataReader.Close()
        GetOrgForUser = returnValue
    End Function

    '取得所有分公司的id
    Public Shared Function GetAllBranchId() As Microsoft.VisualBasic.Collection
        '********************************************************
        ' 功能：得到跟结点RtEnterprise下所有子节点Id
        ' 返回值：返回组织集合
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim returnValue As Microsoft.VisualBasic.Collection
        ' Returns the direct children of the literal root id, which is the same value as VROOT.
        ' The join with orgs keeps only children that also have an orgs row. The query runs again
        ' on every call.
        Dim strSelectSql As String
        ' 过程开始
        returnValue = New Microsoft.VisualBasic.Collection
        strSelectSql = "select id from OrgHierarchy,orgs where " & _
                            " OrgHierarchy.orgChild=orgs.id and" & _
                            " org='rtEnterprise'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        While brDataReader.Read
            returnValue.Add(CType(brDataReader("id"), String))
        End While
        brDataReader.Close()
        GetAllBranchId = returnValue
    End Function

    '根据id取得分公司的名称
    Public Shared Function GetBranchNameById(ByVal orgID As String) As String
        Dim userName As String
        '********************************************************
        ' 功能：通过id得到分公司的名称
        ' 参数：分公司的id
        ' 返回值：返回组名字
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        ' Looks up the name of the org with this exact id. When no row matches, userName is never
        ' assigned and the function returns Nothing.
        Dim strSelectSql As String
        ' 过程开始
        strSelectSql = "select Name from orgs where  id='" & QuoteSql(orgID) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.Read = True Then
            userName = CType(brDataReader("Name"), String)
        End If
        brDataReader.Close()
        GetBranchNameById = userName
    End Function

    Public Shared Function GetBranchOrgByBranchID(ByVal branchId As Microsoft.VisualBasic.Collection) As String
        ' Builds a comma-separated list of quoted ids, ready for a SQL IN clause. Each input id is
        ' followed by all of its descendants, depth first, through the String overload. Example:
        ' input {A}, where A has children B and C and B has child D, gives 'A','B','D','C'. An
        ' empty collection leaves str as Nothing.
        Dim str As String
        For Each e As String In branchId
            If str = "" Then
                str = "'" + e + "'"
            Else
                str = str + ",'" + e + "'"
            End If

            ' The loop body runs at most once per id: after the children are listed, e is set to
            ' "" in both branches. The While therefore acts as an If that also skips an empty id,
            ' though that id has already been added to the list as ''.
            While e <> ""
                Dim strSelectSql As String
                strSelectSql = "select orgchild from OrgHierarchy where org='" + QuoteSql(e) + "'"
                Dim brDataReader As Data.BaseDataReader
                brDataReader = New Data.BaseDataReader(strSelectSql)
                If brDataReader.HasRows = True Then
                    While brDataReader.Read
                        ' e is reused to hold the current child, so the input id is no longer
                        ' needed after this point. Each recursive result starts with the child and
                        ' is followed by that child's descendants.
                        e = CType(brDataReader("orgchild"), String)
                        ' The child's own call lists the child and everything below it.
                        If str = "" Then
                            str = GetBranchOrgByBranchID(e)
                        Else
                            str = str + "," + GetBranchOrgByBranchID(e)
                        End If
                    End While
                    e = ""
                Else
                    e = ""
                End If

                brDataReader.Close()
            End While
        Next
        GetBranchOrgByBranchID = str
    End Function
    '根据分公司id得到其下的所有子id,包括该节点

    Public Shared Function GetBranchOrgByBranchID(ByVal branchId As String) As String

        ' str starts as Nothing, which VB compares equal to "", so the list always begins with the
        ' quoted branchId itself. An empty branchId yields ''.
        Dim str As String

        If str = "" Then
            str = "'" + branchId + "'"
        Else
            str = str + ",'" + branchId + "'"
        End If

        ' As in the Collection overload, the body runs at most once, because branchId is cleared
        ' after the children are read. Recursion stops at orgs with no OrgHierarchy children, so
        ' the walk depends on the hierarchy having no cycles.
        While branchId <> ""
            Dim brDataReader As Data.BaseDataReader
            Dim strSelectSql As String
            ' 过程开始
            strSelectSql = "select orgchild from OrgHierarchy where org='" + QuoteSql(branchId) + "'"
            brDataReader = New Data.BaseDataReader(strSelectSql)
            If brDataReader.HasRows = True Then
                While brDataReader.Read
                    branchId = CType(brDataReader("orgchild"), String)
                    ' The child's own call lists the child and everything below it.
                    If str = "" Then
                        str = GetBranchOrgByBranchID(branchId)
                    Else
                        str = str + "," + GetBranchOrgByBranchID(branchId)
                    End If

                End While
                branchId = ""
            Else
                branchId = ""
            End If

            brDataReader.Close()
        End While

        GetBranchOrgByBranchID = str
    End Function
    '根据用户id取得分公司的id
    Public Shared Function GetBranchIdByUser(ByVal userId As String) As Microsoft.VisualBasic.Collection
        ' For each org the user belongs to, climbs to the org just below VROOT and keeps it only
        ' if GetAllBranchId also lists it. Each branch is added once, keyed by its own id.
        ' Example: a user in orgs X and Y, both under branch B, gets a collection holding only B.
        Dim returnValue As Microsoft.VisualBasic.Collection
        Dim org As Microsoft.VisualBasic.Collection
        Dim id, s As String
        '********************************************************
        ' 功能：得到用户所在的所有bId
        '********************************************************
        ' 变量声明

        ' 过程开始

        returnValue = New Microsoft.VisualBasic.Collection
        org = New Microsoft.VisualBasic.Collection

        org = GetOrgForUser(userId)

        For Each id In org
            For Each s In GetAllBranchId()
                ' GetAllBranchId is queried again for each of the user's orgs, and
                ' GetBranchIDByOrgId is recomputed for every pair of org and branch. Each of those
                ' calls walks the parent chain again.
                If GetBranchIDByOrgId(id) = s Then
                    If Not returnValue.Contains(s) Then
                        returnValue.Add(s, s)
                    End If

                End If
            Next
        Next

        GetBranchIdByUser = returnValue

    End Function

    Public Shared Function GetBranchIDByOrgId(ByVal orgId As String) As String

        ' Climbs one parent per GetSuperOrg call and keeps the last org seen before the root.
        ' Example: D under B, B under A, A under rtEnterprise gives A. If orgId is already VROOT
        ' the loop never runs and the result is Nothing. The loop ends only when a parent equal to
        ' VROOT is found, so every chain must lead there.
        Dim branchId As String
        ' 过程开始
        While orgId <> VROOT
            branchId = orgId
            orgId = GetSuperOrg(orgId)
        End While
        GetBranchIDByOrgId = branchId
    End Function

    Public Shared Function GetUserForCompany(ByVal userId As String) As Microsoft.VisualBasic.Collection
        '********************************************************
        ' 功能：得到用户所在组织的所有用户，包括用户本身
        ' 参数：userId:用户名
        ' 返回值：返回用户集合
        '********************************************************
        ' 变量声明
        Dim user As Microsoft.VisualBasic.Collection
        ' Returns the user plus the direct members of each of the user's orgs and of every
        ' ancestor of those orgs below VROOT. Example: a user in D, where D's parent is B and B's
        ' parent is the root, gets the user, D's members and B's members. Members of sibling orgs
        ' are included only if they also belong to one of those orgs.
        Dim org As Microsoft.VisualBasic.Collection
        Dim orgId As String
        Dim superOrg As String
        ' 过程开始
        user = New Microsoft.VisualBasic.Collection
        ' Adding the user with their own id as key lets GetUserForOrg's Contains check skip the
        ' user when they appear again as a member. Collection keys ignore letter case.
        user.Add(userId, userId)
        orgId = ""
        superOrg = ""

        ' 获取用户自身所在组织
        org = GetOrgForUser(userId)
        For Each orgId In org
            ' 得到组织的所有上级组织（不包括根节点）
            GetUserForOrg(orgId, user)
            superOrg = GetSuperOrg(orgId)
            While superOrg <> VROOT
                ' 得到组织的所有上级组织（不包括根节点）
                GetUserForOrg(superOrg, user)
                superOrg = GetSuperOrg(superOrg)
            End While
        Next
        GetUserForCompany = user
    End Function

    ''' <summary>
    ''' Returns the org of the first OrgHierarchy row that names this org as a child. If several
    ''' rows match, only the first one read counts. If none match, the result is Nothing.
    ''' </summary>
    Private Shared Function GetSuperOrg(ByVal org As String) As String
        '********************************************************
        ' 功能：获取上级组织
        ' 参数：org:组织id
        ' 返回值：返回组织id
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim strSelectSql As String
        Dim returnValue As String
        ' 过程开始
        strSelectSql = "SELECT * FROM orgHierarchy where orgchild='" & QuoteSql(org) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        If brDataReader.HasRows = True Then
            brDataReader.Read()
            returnValue = CType(brDataReader("org"), String)
        End If
        brDataReader.Close()
        GetSuperOrg = returnValue
    End Function

    ''' <summary>
    ''' Adds only the direct members of this org, each keyed by name. VB Collection keys ignore
    ''' case, so a member differing from an existing key only in letter case is skipped. The
    ''' caller's collection is changed in place.
    ''' </summary>
    Private Shared Sub GetUserForOrg(ByVal org As String, ByVal user As Microsoft.VisualBasic.Collection)
        '********************************************************
        ' 功能：得到组织下面的所有用户
        ' 参数：org:组织id,user：用户集合（输出）
        ' 返回值：用户集合
        '********************************************************
        ' 变量声明
        Dim brDataReader As Data.BaseDataReader
        Dim strSelectSql As String
        Dim userName As String
        ' 过程开始
        strSelectSql = "select person from orgMembers where org='" & QuoteSql(org) & "'"
        brDataReader = New Data.BaseDataReader(strSelectSql)
        While brDataReader.Read
            userName = CType(brDataReader("person"), String)
            If Not user.Contains(userName) Then
                user.Add(userName, userName)
            End If
        End While
        brDataReader.Close()
    End Sub

    Public Shared Function GetUserPolicyTemplate(ByVal userId As String) As String
        '********************************************************
        ' 功能：如果用户的访问权限定义在某个用户手上，则得到一个默认的AceTemplate
        '       1. 工作流处理-访问控制条款模板
        '       2. 项目管理-访问控制条款模板
        '       3. iPDM访问控制定义-访问控制条款模板
        '       4. CAPP/CAM访问控制定义-访问控制条款模板
        '       5. DOC访问控制定义访问控制条款模板
        ' 参数：userId:用户名
        '********************************************************

    End Function
End Class
