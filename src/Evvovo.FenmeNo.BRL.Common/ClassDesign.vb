' Reads and writes object rows whose keys are identifiers of the form "@class@id", and drives
' per-class defaults, required-field checks and state transitions from the data dictionary.
' ClassAllProps gathers the property rows for a class and the classes it inherits from.
' PdmObject_SetDefaultValue and PdmObject_Validate walk those rows over the object's current data
' row. Stateable_TransformState looks up a StateTransform row, moves the object to the target
' state, writes a history row through Stateable_TransformHistory and then saves the object.
Imports Evvovo.FenmeNo.DEL.SystemLog
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Common.My.Resources
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data


Public Class ClassDesign

    Public Shared Function MakeOid(ByVal clsId As String, ByVal id As String) As String
        Return "@" & clsId & "@" & id
    End Function

    Public Shared Sub SplitOid(ByVal oid As String, Optional ByRef clsId As String = "", Optional ByRef id As String = "")
        Dim tmp As Integer
        ' The last "@" marks the split, so the id part never contains "@".
        tmp = InStrRev(oid, "@")
        ' A position of 2 or less means the class part is empty, as in "@@x"; a position at the
        ' end means the id part is empty. On rejection the outputs keep their incoming values.
        If Not Left(oid, 1) = "@" Or tmp <= 2 Or tmp >= Len(oid) Then
            MsgBox(ResourceComm.GetResourceInfo("C_objdaihao") & ":" & oid & ResourceComm.GetResourceInfo("M_Illegal") & "。")
            Exit Sub
        End If

        ' For "@prt@001", tmp is 5, so clsId is Mid(oid, 2, 3) = "prt" and id is Mid(oid, 6) =
        ' "001".
        clsId = Mid(oid, 2, tmp - 2)
        id = Mid(oid, tmp + 1)
    End Sub


    ''' <summary>
    ''' 按对象标识 @类@编号 读出对象所在表的那一行；不是对象标识的值（如空格）或未定义的类返回 Nothing。
    ''' </summary>
    Public Shared Function ObjectFactoryFromOID(ByVal oid As String) As BaseDataSet
        Dim clsId As String = "", id As String = ""
        ' This repeats SplitOid's check so that a malformed value returns Nothing quietly instead
        ' of showing SplitOid's message box.
        If Not Left(oid, 1) = "@" Or InStrRev(oid, "@") <= 2 Or InStrRev(oid, "@") >= Len(oid) Then Return Nothing
        SplitOid(oid, clsId, id)
        Dim clsProps As New ColProperties
        clsProps.ClsId = clsId
        clsProps.ClassprosInitialize()
        ' A class with no object table configured has nowhere to read from.
        If clsProps.ObjsTable = "" Then Return Nothing
        ' The key column is the class's configured id field, or "id" when none is set. A valid
        ' identifier with no matching row still returns a dataset, just with zero rows.
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand("SELECT * FROM " & clsProps.ObjsTable & " WHERE " & IIf(clsProps.ClsIdField = "", "id", clsProps.ClsIdField) & "=@id")
        AccessDatabase.AddInParameter(cmd, "@id", DbType.String, CObj(id))
        Dim obj As DataSet = New BaseDataSet(clsProps.ObjsTable)
        AccessDatabase.LoadDataSet(cmd, obj, clsProps.ObjsTable)
        Return obj
    End Function

    '设置缺省值
    Public Shared Sub PdmObject_dbSetDefaultValue(ByVal pdmObj As IPdmObject)
        Dim clsProp As ClassProps
        Dim col As DataColumn
        Dim baseData As BaseDataSet
        Dim objValue As Object

        baseData = pdmObj

        '设置零件本身属性的缺省属性
        clsProp = ClassAllProps(pdmObj.ClsId)
        Do While Not clsProp.EOF
            objValue = baseData.CurrentDataRow(clsProp.Prop)
            ' Only empty, null or blank-string values are filled, and only when the property has a
            ' non-blank default, so values the caller already set are kept.
            If (IsNothing(objValue) Or IsDBNull(objValue) Or objValue.ToString() = "") And Not (IsDBNull(clsProp.DefaultValue) Or Trim(clsProp.DefaultValue) = "") Then
                col = baseData.DataSetColumns(clsProp.Prop)
                baseData.CurrentDataRow(clsProp.Prop) = clsProp.DefaultValue
            End If
            clsProp.MoveNext()
        Loop
    End Sub

    '验证对象数据是否完整
    Public Shared Function PdmObject_Validate(ByVal pdmObj As IPdmObject) As Boolean
        Dim clsProp As ClassProps
        Dim baseData As BaseDataSet
        Dim objValue As Object

        baseData = pdmObj
        clsProp = ClassAllProps(pdmObj.ClsId)

        Do While Not clsProp.EOF
            ' Any property whose Attr has either bit of &H110 set is not checked.
            If (clsProp.Attr And &H110) = 0 Then
                objValue = baseData.CurrentDataRow(clsProp.Prop)
                ' A blank value counts as missing only if the property has no default, since
                ' PdmObject_dbSetDefaultValue could fill it. The first missing property stops the
                ' check with a message and False.
                If (IsNothing(objValue) Or IsDBNull(objValue) Or Trim(objValue.ToString()) = "") And Trim(clsProp.DefaultValue) = "" Then
                    PdmObject_Validate = False
                    MsgBox(pdmObj.Oid & "." & clsProp.Name & ResourceComm.GetResourceInfo("M_AttributeValueNotNull"), MsgBoxStyle.Information)
                    Exit Function
                End If
            End If
            clsProp.MoveNext()
        Loop
        Return True
    End Function

    '设置缺省值
    Public Shared Sub PdmObject_SetDefaultValue(ByVal pdmObj As IPdmObject)
        Dim baseData As BaseDataSet
        Dim Isempty As Boolean
        Dim stateDefObj As StateDef

        ' Data-dictionary defaults are applied first for every class, including the three classes
        ' that leave straight after.
        PdmObject_dbSetDefaultValue(pdmObj)

        '考虑子类重载该函数时调用基类方法
        With pdmObj
            If .ClsId = "psn" Or .ClsId = "wkg" Or .ClsId = "org" Then
                Exit Sub
            End If

            baseData = pdmObj

            '设置创建者
            Isempty = IsDBNull(baseData.CurrentDataRow("creator"))
            ' A creator that is present but blank is treated the same as a null one.
            If Not Isempty Then Isempty = Trim(.Creator) = ""
            If Isempty Then .Creator = Define.g_PdmSystem.CurUser

            '设置创建时间
            Isempty = IsDBNull(baseData.CurrentDataRow("createTime"))
            ' Unlike creator and state, a creation time is only filled when the column is null.
            If Isempty Then .CreateTime = CDate(DelCommFunc.DatNow())

            '设置状态
            Isempty = IsDBNull(baseData.CurrentDataRow("state"))
            If Not Isempty Then Isempty = Trim(baseData.CurrentDataRow("state")) = ""
            If Isempty Then
                stateDefObj = New StateDef
                ' The class's state definition with attr = 1 supplies the initial state. When none
                ' exists, a single space is stored so the column is no longer null or empty.
                stateDefObj.DbSelect("WHERE class='" & Replace(pdmObj.ClsId, "'", "''") & "' AND attr = 1", BaseDataSet.SelectType.SelectForBrowse)
                If stateDefObj.RecordCount > 0 Then
                    baseData.CurrentDataRow("state") = stateDefObj.State
                Else
                    baseData.CurrentDataRow("state") = " "
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' 按 StateTransform（类、当前状态、消息）转换状态：没有对应的转换返回 False；否则改为目标状态、记历史并写库。
    ''' </summary>
    Public Shared Function Stateable_TransformState(ByVal stateable As IStateable, ByVal msg As String) As Boolean
        Dim stateTrans As DataSet = New StateTransform
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand("SELECT * FROM StateTransform WHERE class=@class AND state=@state AND message=@message")
        AccessDatabase.AddInParameter(cmd, "@class", DbType.String, CObj(CType(stateable, IPdmObject).ClsId))
        AccessDatabase.AddInParameter(cmd, "@state", DbType.String, CObj(stateable.State))
        AccessDatabase.AddInParameter(cmd, "@message", DbType.String, CObj(msg))
        AccessDatabase.LoadDataSet(cmd, stateTrans, "StateTransform")
        If CType(stateTrans, StateTransform).RecordCount <= 0 Then Return False
        ' The state is changed before the history call, so the history row records the destination
        ' state.
        stateable.State = CType(stateTrans, StateTransform).StateDest
        ' The history insert runs as its own command before the object's Update, so it is written
        ' separately from the saved row.
        Stateable_TransformHistory(stateable, stateTrans)
        CType(stateable, BaseDataSet).Update()
        Return True
    End Function

    ''' <summary>
    ''' 在 StateableStates 记下对象（按 Oid）进入的新状态、时间和操作人。
    ''' </summary>
    Public Shared Sub Stateable_TransformHistory(ByVal stateable As IStateable, ByVal stateTrans As StateTransform)
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand("INSERT INTO StateableStates (stateable,state,[time],person) VALUES (@stateable,@state,@time,@person)")
        AccessDatabase.AddInParameter(cmd, "@stateable", DbType.String, CObj(CType(stateable, IPdmObject).Oid))
        AccessDatabase.AddInParameter(cmd, "@state", DbType.String, CObj(stateable.State))
        AccessDatabase.AddInParameter(cmd, "@time", DbType.DateTime, CObj(DelCommFunc.GetServerTime()))
        AccessDatabase.AddInParameter(cmd, "@person", DbType.String, CObj(Define.g_PdmSystem.CurUser))
        AccessDatabase.ExecuteNonQuery(cmd)
    End Sub


    Public Shared Function Stateable_AvailableTransform(ByVal stateable As IStateable, ByVal otherConditions As String) As StateTransform
    End Function

    Public Shared Function ClassAllProps(ByVal clsId As String) As ClassProps
        ' Matching ignores case and includes every class listed as a parent of clsId in
        ' ClassHierarchy. Rows are ordered by dispIndex, so callers walk properties in display
        ' order.
        Dim filterStr As String = "WHERE upper(class)='" & UCase(Replace(clsId, "'", "''")) & _
            "' OR upper(class) IN(SELECT upper(class) FROM ClassHierarchy WHERE upper(classChild)='" & UCase(Replace(clsId, "'", "''")) & "') ORDER BY dispIndex"
        ClassAllProps = New ClassProps
        ClassAllProps.DbSelect(filterStr, BaseDataSet.SelectType.SelectForBrowse)
        ' The empty result is still returned after the message, so callers' EOF loops simply run
        ' zero times.
        If ClassAllProps.RecordCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_class") & clsId & ResourceComm.GetResourceInfo("M_DataDictionaryNotDefined"), MsgBoxStyle.Information)
        End If
    End Function
End Class
