' Shared workflow helpers with no state of their own. They classify step process kinds, show
' notifications in message boxes and test a filter condition against an object's data. They also
' build SQL WHERE clauses for a person's workflow instances and work items, pick an unused
' instance id, and find workflows or instances for an object. GetAvailableWkf keeps only workflows
' for which IsAvailableWkf, starting at "<id>.Entry", finds a chain of result=1 step connections
' that ends at "<id>.success". Values are placed inside quoted SQL literals after SqlText doubles
' their quotes, but stateClause arguments are appended verbatim.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.WorkFlow

Public Class WfMgr

    Public Shared b_SuccessWkfIns As Boolean
    Public Shared b_UntreadSelect As Integer
    Public Shared IsAuthorizeStatus As Boolean

    ' 工作时间设置
    Public Shared morningWorKBeginTime As Integer '上午开始
    Public Shared morningWorKEndTime As Integer '上午结束
    Public Shared afternoonWorKBeginTime As Integer '下午开始
    Public Shared afternoonWorKEndTime As Integer '下午结束

    Public Shared weekWorkBeginDay As Integer  '每周开始工作日
    Public Shared weekWorkEndDay As Integer '每周结束工作日

    ''' <summary>
    ''' The members take the values 0, 1, 2 and 4.
    ''' </summary>
    Enum StepAttrEnum
        attrStepNormal '  普通节点
        attrStepIsKey  '  是否关键节点
        attrStepIsOptional ' 是否可选节点
        attrStepNotSelected = 4 ' 不可选节点
    End Enum
    ''' <summary>
    ''' Values run from opNone = 0 up to opAssignAtRunTime = 7. opMax = 6 equals
    ''' opSendObjectMessage, so the two compare equal. [Nothing] and replica are aliases for 0 and
    ''' 1.
    ''' </summary>
    Enum ObjectProcessEnum
        opNone ' 指定负责人
        opassignactortask ' 运行时指定负责人（审核功能）
        opCallProcess ' 调用模板（暂不支持）
        opSendActorNotification ' 发送通知
        opReviewObject ' 对象审核
        opCondition '条件
        opSendObjectMessage ' 发送消息
        opAssignAtRunTime ' 运行时指定负责人
        opMax = 6
        [Nothing] = opNone ' 入口、成功、失败步骤
        replica = opassignactortask ' 新建的普通步骤
    End Enum
    ''' <summary>
    ''' onInside and onNone are both -1, so they cannot be told apart. The three router ports are 0
    ''' for entry, 1 for success and 2 for failure, and every other name is an alias for one of
    ''' these.
    ''' </summary>
    Enum RouterLocationEnum
        onInside = -1
        onNone = -1
        onOutside = -2
        OnEntry = 0
        onsuccess
        onFailure
        none = onNone
        Entry = OnEntry
        location_enter = OnEntry
        location_success = onsuccess
        location_failure = onFailure
        ' 步骤图上的三个路由口：上为入口，右为成功，下为失败
        rlTop = OnEntry
        rlRight = onsuccess
        rlBottom = onFailure
        RouterOnEntry = OnEntry
        RouterOnSuccess = onsuccess
        RouterOnFailure = onFailure
    End Enum
    ''' <summary>
    ''' OR is 0 and AND is 1, with [Or] and [And] as aliases.
    ''' </summary>
    Enum RouterTriggerModeEnum
        rtOR = 0
        rtAND
        [Or] = rtOR
        [And] = rtAND
    End Enum

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' True for opNone, opCallProcess, opSendActorNotification, opCondition and
    ''' opSendObjectMessage. False for opassignactortask, opReviewObject and opAssignAtRunTime.
    ''' </summary>
    Public Shared Function ProcessCanAutomatic(ByVal process As ObjectProcessEnum) As Boolean
        ProcessCanAutomatic = (process = ObjectProcessEnum.opNone Or _
                                process = ObjectProcessEnum.opSendActorNotification Or _
                                process = ObjectProcessEnum.opSendObjectMessage Or _
                                process = ObjectProcessEnum.opCallProcess Or _
                                process = ObjectProcessEnum.opCondition)
    End Function

    ''' <summary>
    ''' Only opNone and opassignactortask have names here; any other value returns Nothing because
    ''' the result is never assigned.
    ''' </summary>
    Public Shared Function ProcessName(ByVal process As ObjectProcessEnum) As String
        Select Case process
            Case ObjectProcessEnum.opNone
                ProcessName = "模板中指定负责人"
            Case ObjectProcessEnum.opassignactortask
                ProcessName = "运行时指定负责人"
        End Select
    End Function

    Public Shared Function ProcessNeedActor(ByVal process As ObjectProcessEnum) As Boolean
        ProcessNeedActor = (process = ObjectProcessEnum.opAssignAtRunTime Or _
                            process = ObjectProcessEnum.opCallProcess Or _
                            process = ObjectProcessEnum.opSendActorNotification Or _
                            process = ObjectProcessEnum.opReviewObject)

    End Function

    ''' <summary>
    ''' Names the same four kinds that ProcessNeedArgument reports as needing an argument; every
    ''' other kind returns Nothing.
    ''' </summary>
    Public Shared Function ProcessArgumentName(ByVal process As ObjectProcessEnum) As String
        Select Case process
            Case ObjectProcessEnum.opCallProcess
                ProcessArgumentName = "调用模板"
            Case ObjectProcessEnum.opSendActorNotification
                ProcessArgumentName = "通知"
            Case ObjectProcessEnum.opCondition
                ProcessArgumentName = "条件"
            Case ObjectProcessEnum.opSendObjectMessage
                ProcessArgumentName = "消息"
        End Select
    End Function

    Public Shared Function ProcessNeedArgument(ByVal process As ObjectProcessEnum) As Boolean
        ProcessNeedArgument = (process = ObjectProcessEnum.opCallProcess Or _
                               process = ObjectProcessEnum.opCondition Or _
                               process = ObjectProcessEnum.opSendActorNotification Or _
                               process = ObjectProcessEnum.opSendObjectMessage)
    End Function

    ''' <summary>
    ''' Shows a modal message box, so the caller blocks until it is dismissed. Chr(13) separates the
    ''' header lines.
    ''' </summary>
    Public Shared Sub SendActorNotification(ByVal actor As String, ByVal topic As String, ByVal Text As String)
        MsgBox( _
            "From: Module.Workflow" & Chr(13) & _
            "To:   " & actor & Chr(13) & _
            "Topic:" & topic & Chr(13) & Chr(13) & _
            "Text: " & Text, , "A Notification to an actor")
    End Sub


    ''' <summary>
    ''' True only when the user presses OK; Cancel or closing the box gives False.
    ''' </summary>
    Public Shared Function SendObjectMessage(ByVal obj As String, ByVal msg As String) As Boolean
        Dim answer As MsgBoxResult
        answer = MsgBox("Object: " & obj & Chr(13) & _
            "Message:" & msg, vbOKCancel)
        SendObjectMessage = (answer = MsgBoxResult.Ok)
    End Function

    ''' <summary>
    ''' Loads the object by OID and uses Condition as a DataTable.Select filter on its first table;
    ''' the result is True when at least one row matches. Any exception, such as bad filter syntax
    ''' or a missing table, yields False, so a failed evaluation looks the same as a false
    ''' condition.
    ''' </summary>
    Public Shared Function ObjectCondition(ByVal oid As String, ByVal Condition As String) As Boolean
        Try
            Dim data As BaseDataSet
            data = ClassDesign.ObjectFactoryFromOID(oid)
            Dim rows() As DataRow
            rows = CType(data, DataSet).Tables(0).Select(Condition)
            ObjectCondition = (rows.Length >= 1)

        Catch ex As Exception
            ObjectCondition = False
        End Try
    End Function

    Public Shared Function GetMyWorkflowInstance(ByVal Person As String, Optional ByVal stateClause As String = "") As String
        Dim OrgMemberView As String
        Dim WorkFlowInstanceView As String = ""
        Dim MyWFI As String

        OrgMemberView = ""
        WorkFlowInstanceView = ""

        MyWFI = ""

        If Person <> "" Then
            ' SQL Server joins strings with '+'; the other branch uses the '||' operator.
            If AccessDatabase.DatabaseType = "sql" Then
                MyWFI = "WHERE (lower(actor)='" & SqlText(LCase(ClassDesign.MakeOid("psn", Person))) & "' OR lower(actor) IN(SELECT '@org@'+lower(org) FROM " & _
                    OrgMemberView & "OrgMembers WHERE lower(person)='" & SqlText(LCase(Person)) & "'))"
            Else
                MyWFI = "WHERE (lower(actor)='" & SqlText(LCase(ClassDesign.MakeOid("psn", Person))) & "' OR lower(actor) IN(SELECT '@org@'||lower(org) FROM " & _
                    OrgMemberView & "OrgMembers WHERE lower(person)='" & SqlText(LCase(Person)) & "'))"
            End If

        End If
        If stateClause <> "" Then
            MyWFI += " AND (" & stateClause & ")"
        End If
        Return MyWFI
    End Function

    Public Shared Function GetMyWorkList(ByVal person As String, ByVal wkfIns As String, ByVal stateClause As String) As String
        Dim OrgMemberView As String = ""
        Dim WorkFlowInstanceView As String = ""
        Dim WorkListSql As String
        Dim rsTmp As BaseDataReader


        WorkListSql = "WHERE workflowInstance IN(SELECT id FROM " & _
            WorkFlowInstanceView & "WorkflowInstances WHERE state='运行')"

        If Trim(wkfIns) <> "" Then
            WorkListSql += " AND workflowInstance='" & SqlText(wkfIns) & "'"
        End If

        ' The parenthesis opened here stays open while the loop below appends OR terms, and it is
        ' closed after the loop, so that every alternative is ANDed with the state filter as one
        ' group.
        If person <> "" Then
            ' to be compatible vb auth feature
            WorkListSql += " AND (actor='" & SqlText(ClassDesign.MakeOid("psn", person)) & "' OR actor in (SELECT '@role@'+funroleid from funroleuser where personid= '" & SqlText(person) & "') OR actor IN(SELECT '@org@'+org FROM " & _
                OrgMemberView & "OrgMembers WHERE person='" & SqlText(person) & "')"

            ' Each author row names a person who delegated to this person; that person's items are
            ' added as further OR terms.
            rsTmp = New BaseDataReader("SELECT author FROM authorize WHERE lower(authorized) = '" & SqlText(LCase(ClassDesign.MakeOid("psn", person))) & "'")
            While rsTmp.Read()
                ' SQL Server compares actor as stored, while other databases lower-case both sides
                ' as GetMyWorkflowInstance does.
                If AccessDatabase.DatabaseType = "sql" Then
                    WorkListSql += " OR actor ='" & SqlText(ClassDesign.MakeOid("psn", Trim(rsTmp("Author").ToString()))) & "'"
                Else
                    WorkListSql += " OR lower(actor) ='" & SqlText(LCase(ClassDesign.MakeOid("psn", Trim(rsTmp("Author").ToString())))) & "'"
                End If

            End While
            rsTmp.Close()

            WorkListSql += ")"
        End If
        If stateClause <> "" Then
            WorkListSql += " AND (" & stateClause & ")"
        End If
        Return WorkListSql
    End Function

    ''' <summary>
    ''' Loads every instance whose id starts with prefix, ignoring case, then tries prefix1, prefix2
    ''' and so on until none of the loaded rows has that exact id. For example, if WF1 and WF2
    ''' exist, prefix "WF" returns WF3.
    ''' </summary>
    Public Shared Function FreeWorkflowInstanceId(ByVal prefix As String) As String
        Dim id As String
        Dim i As Integer

        Dim wifs As New WorkFlowInstance
        wifs.DbSelect("WHERE lower(id) LIKE '" & SqlText(LCase(prefix)) & "%'", 0)
        i = 1
        Do
            id = prefix & CStr(i)
            Dim rows() As DataRow
            rows = CType(wifs, DataSet).Tables(0).Select("id='" & SqlText(id) & "'")
            If rows.Length = 0 Then
                Exit Do
            Else
                i += 1
            End If
        Loop
        Return id
    End Function

    ''' <summary>
    ''' Returns the text after the last dot, so "wf.Approve" gives "Approve". With no dot, InStrRev
    ''' returns 0 and Mid returns the whole id.
    ''' </summary>
    Public Shared Sub GetStepName(ByVal stepId As String, ByRef stepName As String)
        Dim n As Integer
        n = InStrRev(stepId, ".")
        stepName = Mid(stepId, n + 1)
    End Sub

    ''' <summary>
    ''' Follows result=1 (success) connections depth-first from stepId. It returns True as soon as a
    ''' following step equals "&lt;wkfId&gt;.success", compared trimmed and case-insensitively. A
    ''' step with no success connections returns False, and so does a loop that ends without a
    ''' match, because the Boolean result keeps its default.
    ''' </summary>
    Public Shared Function IsAvailableWkf(ByVal wkfId As String, ByVal stepId As String) As Boolean
        ' Get Current Structure
        Dim data As BaseDataSet
        Dim sqlE As String

        sqlE = "select stepFollowing from stepconnections where step ='" & SqlText(stepId) & "' and  result=1"
        data = New BaseDataSet
        data.DbSelectFullSql(sqlE, 0)

        If data.RecordCount = 0 Then Return False


        Do While Not data.EOF
            If Trim(LCase(data.CurrentDataRow().Item("stepfollowing").ToString)) = Trim(LCase(wkfId & "." & "success")) Then Return True

            Dim followingStepId As String = data.CurrentDataRow()("stepfollowing").ToString()
            If (IsAvailableWkf(wkfId, followingStepId) = True) Then Return True ' 如果参照的生命周期的成功分支可用，则认为参照生命周期的分支可用
            data.MoveNext()
        Loop

    End Function

    ''' <summary>
    ''' ClassApplicable holds class ids, each followed by "@". The test is a plain substring search
    ''' for "&lt;objectTypeId&gt;@".
    ''' </summary>
    Public Shared Function IsFitObject(ByVal workFlowId As String, ByVal objectTypeId As String) As Boolean
        Dim WkfClassApplicable As String
        Dim wkf As New WorkFlows
        wkf.DbSelect(" where id = '" & SqlText(workFlowId) & "'", 0)
        WkfClassApplicable = wkf.ClassApplicable

        If InStr(WkfClassApplicable, objectTypeId & "@") > 0 Then
            IsFitObject = True
        Else
            IsFitObject = False
        End If
    End Function

    ''' <summary>
    ''' The LIKE pattern '%ClassID@%' selects candidates. Each candidate that IsAvailableWkf accepts
    ''' from its Entry step is appended to the caller's collection, which must already exist;
    ''' entries already in it are kept. The return value tells whether anything was added.
    ''' </summary>
    Public Shared Function GetAvailableWkf(ByVal ClassID As String, ByRef WkfID As Microsoft.VisualBasic.Collection) As Boolean
        Dim wkf As New WorkFlows
        Dim Found As Boolean
        Dim str As String

        Found = False
        str = "%" & ClassID & "@%"
        wkf.DbSelect("WHERE classapplicable like '" & SqlText(str) & "'", 0)
        Do While Not wkf.EOF
            If IsAvailableWkf(wkf.Id, wkf.Id & ".Entry") Then
                WkfID.Add(wkf.Id)
                Found = True
            End If
            wkf.MoveNext()
        Loop
        GetAvailableWkf = Found

    End Function

    ''' <summary>
    ''' Scans every workflow and keeps one only if its ClassApplicable contains "&lt;type&gt;@" for
    ''' each type in objTypeCol and its success path is reachable from Entry. An empty objTypeCol
    ''' passes the type test for every workflow. The result is always a new collection.
    ''' </summary>
    Public Shared Function GetAvailableWkf(ByVal objTypeCol As Microsoft.VisualBasic.Collection) As Microsoft.VisualBasic.Collection
        Dim wkf As New WorkFlows
        Dim Ret As Microsoft.VisualBasic.Collection
        Dim find As Boolean
        Dim cls As String


        Ret = New Microsoft.VisualBasic.Collection
        wkf.DbSelect("", 0)
        Do While Not wkf.EOF
            cls = wkf.ClassApplicable
            find = True
            For Each objTypeId As String In objTypeCol
                If InStr(cls, objTypeId & "@") = 0 Then
                    find = False
                    Exit For
                End If
            Next
            If find Then
                If IsAvailableWkf(wkf.Id, wkf.Id & ".Entry") Then
                    Ret.Add(wkf.Id)
                End If
            End If
            wkf.MoveNext()
        Loop
        Return Ret
    End Function

    ''<param name="clsId">对象分类号（含版本号分类）</param>
    ''<param name="objId">对象号</param>
    ''<param name="objVer">对象版本</param>
    ''<param name="WkfID">流程号</param>
    Public Shared Function GetWkfIns(ByVal clsId As String, ByVal objId As String, ByVal objVer As Integer, Optional ByVal WkfID As String = "") As String

        ' For "partrevision" the class becomes PartMaster and relationships of type 17 are used;
        ' every other class uses type 9. The direct instance id has the form
        ' "<objId><ver><objVer>".
        Dim s As String = ""
        Dim reltype As Integer
        If clsId = "partrevision" Then
            clsId = "PartMaster"
            reltype = 17
        Else
            reltype = 9
        End If
        Dim sql As String
        Dim sourceobj As String = objId & "<ver>" & CStr(objVer)
        Dim wkfins As String
        sql = "select id from workflowinstances where id = '" & SqlText(sourceobj) & "' and objProcessing='@" & SqlText(clsId) & "@" & SqlText(objId) & "'"
        If WkfID <> "" Then
            sql += " and workflow='" & SqlText(WkfID) + "'"
        End If


        ' A non-Nothing scalar means a row matched, so that direct id is returned as it is.
        If AccessDatabase.ExecuteScalar(CommandType.Text, sql) IsNot Nothing Then

            ' already found
            s = sourceobj

        Else
            ' compatible legacy method
            sql = "select * from pdmrelationship where target = '" & SqlText(objId) & "' and tarver = '" & CStr(objVer) & "' and reltype =" & CStr(reltype)

            ' With no related rows, the method returns an empty string at once, after closing the
            ' reader.
            Dim rsTmp As New BaseDataReader(sql)
            If rsTmp.HasRows = False Then
                rsTmp.Close()
                Return ""
            End If
            Dim instanceIds As String = ""
            While rsTmp.Read()


                ' Each related source version forms a candidate id in the same
                ' "<id><ver><version>" form, and only candidates that exist as instances, filtered
                ' by WkfID if one is given, are collected.
                sourceobj = rsTmp("source").ToString() & "<ver>" & rsTmp("souver").ToString()
                sql = "select id from workflowinstances where id = '" & SqlText(sourceobj) & "'"

                If WkfID <> "" Then
                    sql += " and workflow='" & SqlText(WkfID) + "'"
                End If

                Dim scalar As Object = AccessDatabase.ExecuteScalar(CommandType.Text, sql)
                If scalar IsNot Nothing Then wkfins = scalar.ToString() Else wkfins = Nothing
                If wkfins IsNot Nothing Then
                    instanceIds += Trim(wkfins) & "~~"
                End If
            End While

            ' Drops the trailing "~~" separator. For example, if sources A v1 and B v2 both have
            ' instances, the result is "A<ver>1~~B<ver>2".
            If instanceIds <> "" Then instanceIds = Mid(instanceIds, 1, Len(instanceIds) - 2)

            s = instanceIds
            rsTmp.Close()

        End If

        Return s
    End Function

End Class
