' Reads and edits configuration option groups, specifications and their codes, and works out which
' configuration variables a set of condition expressions refers to. GetUsedCfg parses condition
' text into variable ids and right-hand values and fills the shared arrays m_CfgVarused and
' m_CfgVarvalue. GetUnusedCfg then checks every specification against those arrays, so it must run
' after GetUsedCfg. The Add, Modify and Del methods each build one SQL statement and report
' success as a Boolean. The BOM methods work on pdm_bom_cfg rows keyed by the current user and
' host, and CheckRecord removes duplicates from them.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Resource

Public Class PDMConfiguration

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' Config
    ' Description  :
    ' * 查询Bom配置选项
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Const strSpecTable As String = "CfgSpecification"
    Private Const strCodeTable As String = "CfgSpecificationCode"

    ''' <summary>
    ''' Group table read by GetConfigGroup; the write methods spell the same table name inline
    ''' instead of using this constant.
    ''' </summary>
    Private Const specGroup As String = "cfgspecgroup"

    ''' <summary>
    ''' One entry per distinct variable id met in the parsed conditions, with its name and group
    ''' looked up from CfgSpecification.
    ''' </summary>
    Private m_CfgVarused() As PDMGlobal.CfgVarused
    ''' <summary>
    ''' Specifications that no parsed condition refers to; rebuilt on each GetUnusedCfg call.
    ''' </summary>
    Private m_CfgVarUnused() As PDMGlobal.CfgVarUnused
    ''' <summary>
    ''' One entry per code of each referenced variable, with used set when a condition compares the
    ''' variable to that code.
    ''' </summary>
    Private m_CfgVarvalue() As PDMGlobal.CfgVarvalue

    ''' <summary>
    ''' Returns the array reference itself, so element changes made by a caller are seen by this
    ''' object; after GetUsedCfg it holds at least one element, possibly an empty default one.
    ''' </summary>
    Public ReadOnly Property CfgUsed() As PDMGlobal.CfgVarused()
        Get
            Return m_CfgVarused
        End Get
    End Property

    Public ReadOnly Property CfgUnUsed() As PDMGlobal.CfgVarUnused()
        Get
            Return m_CfgVarUnused
        End Get
    End Property


    Public ReadOnly Property CfgValue() As PDMGlobal.CfgVarvalue()
        Get
            Return m_CfgVarvalue
        End Get
    End Property


    ''' <summary>
    ''' Fills arr with one group name string per row of cfgspecgroup, sorted by name. An empty
    ''' result sets arr to Nothing, so callers must test for Nothing before counting.
    ''' </summary>
    Public Sub GetConfigGroup(ByRef arr As Collections.ArrayList, Optional ByVal condition As String = "")
        Dim myReader As BaseDataReader
        Dim sSql As String = String.Empty

        Try
            ' condition is placed verbatim between the table name and "order by", so a caller must
            ' pass the full clause with its own where keyword and a trailing space.
            sSql = "select distinct * from " & specGroup & " " & condition & "order by groupname"

            myReader = New BaseDataReader(sSql)

            If Not myReader.HasRows Then
                myReader.Close()
                arr = Nothing
                Exit Sub
            End If
            arr = New ArrayList

            While myReader.Read
                arr.Add(myReader("groupname").ToString())
            End While
            myReader.Close()

        Catch ex As Exception
            ' On any error the message is shown and arr keeps whatever it held before the call.
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Fills arr with one ArrayList per CfgSpecification row. A non-empty condition wins over
    ''' groupName; with neither, every row is returned sorted by group name.
    ''' </summary>
    Public Sub GetGroupConfig(ByRef arr As Collections.ArrayList, Optional ByVal groupName As String = "", Optional ByVal condition As String = "")

        Dim myConfig As ArrayList
        Dim myReader As BaseDataReader
        Dim sSql As String

        Try

            If condition = "" Then
                If groupName <> "" Then
                    ' Apostrophes in groupName are doubled so the name stays inside its quoted
                    ' literal; condition gets no such treatment and is used as given.
                    sSql = "select distinct * from " & strSpecTable & " where GroupName='" & Replace(groupName, "'", "''") & "' order by CfgSpecificationsID"
                Else
                    sSql = "select distinct * from " & strSpecTable & " order by groupname"
                End If
            Else
                sSql = "select distinct * from " & strSpecTable & " where  " & condition
            End If

            myReader = New BaseDataReader(sSql)

            ' No rows sets arr to Nothing; GetGrpname depends on this to return an empty string.
            If Not myReader.HasRows Then
                myReader.Close()
                arr = Nothing
                Exit Sub
            End If
            arr = New ArrayList

            While myReader.Read
                myConfig = New ArrayList

                ' Each row list has five items in fixed order: 0 id, 1 name, 2 note, 3 type, 4
                ' group name. GetGrpname reads item 4.
                myConfig.Add(myReader("CfgSpecificationsID").ToString())
                myConfig.Add(myReader("CfgSpecificationName").ToString())
                myConfig.Add(myReader("CfgNote").ToString())
                myConfig.Add(myReader("CfgType").ToString())
                myConfig.Add(myReader("groupname").ToString())
                arr.Add(myConfig)

            End While
            myReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ' 
    ' Description  : 查找出已经使用的配置项
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub GetUsedCfg(Optional ByVal arrCondition As ArrayList = Nothing)
        ' Parses condition expressions and records each variable id they mention and its codes.
        ' With arrCondition Nothing, expressions come from cfgcondition and later from
        ' cfggroupcondition; with a caller list, only that list is parsed and the code lookups are
        ' narrowed to the compared value.
        Dim arrCFGGroup As ArrayList = Nothing
        Dim myExpress As ArrayList
        Dim myArgs() As String
        Dim myArgs1() As String
        Dim myArgs2() As String
        Dim myArgs3() As String
        Dim i As Integer


        Dim myExpress2 As ArrayList
        Dim myArgsValue As ArrayList

        Dim iUsedCfgCount As Integer = 0
        Dim iUsedValueCount As Integer = 0
        Dim hasObj As Boolean
        Dim j As Integer
        Dim k As Integer

        'query basecondition config opt,if return 
        If arrCondition Is Nothing Then
            ' Each element of arrCFGGroup is used as a list whose item 0 holds the expression
            ' text.
            QueryCfgValue("cfgcondition", arrCFGGroup, "condition", "")
        Else
            arrCFGGroup = arrCondition
        End If


        ' Both arrays are reset to one default element, so index 0 exists before the first ReDim
        ' Preserve overwrites it and the UBound loops in IsHasObj never see an empty array.
        If (Not arrCFGGroup Is Nothing) Then
            ReDim m_CfgVarused(0)
            ReDim m_CfgVarvalue(0)

            For Each myExpress In arrCFGGroup
                ' Expressions containing neither the equal nor the not-equal token are skipped in
                ' this pass only; the group-condition pass below parses every expression.
                If InStr(1, myExpress(0).ToString.Trim, ResourceComm.GetResourceInfo("C_equal")) <= 0 And _
                InStr(1, myExpress(0).ToString.Trim, ResourceComm.GetResourceInfo("C_notequal")) <= 0 Then
                    Continue For
                End If
                ' The text is split on the or token into terms, each term on the and token into
                ' factors, and each factor into a variable id and a compared value, so "a=1 or b=2
                ' and c=3" yields three factors.
                myArgs = Split(myExpress(0).ToString.Trim, ResourceComm.GetResourceInfo("C_or"))

                For j = LBound(myArgs) To UBound(myArgs)
                    If Trim(myArgs(j)) <> "" Then
                        myArgs1 = Split(Trim(myArgs(j)), ResourceComm.GetResourceInfo("C_and"))

                        For k = LBound(myArgs1) To UBound(myArgs1)
                            If Trim(myArgs1(k)) <> "" Then
                                myArgs2 = Split(Trim(myArgs1(k)), ResourceComm.GetResourceInfo("C_notequal"))
                                ' A single piece after splitting on the not-equal token means the
                                ' factor has no not-equal operator and is read as an equality.
                                If UBound(myArgs2) = 0 Then
                                    'equal
                                    myArgs3 = Split(Trim(myArgs2(0)), ResourceComm.GetResourceInfo("C_equal"))
                                    ' Drops the first character when the id part contains an
                                    ' opening parenthesis and the last character of the trimmed
                                    ' value when it contains a closing one, so "(A1=R)" gives id
                                    ' "A1" and value "R".
                                    If InStr(1, Trim(myArgs3(0)), "(") <> 0 Then
                                        myArgs3(0) = Right(myArgs3(0), Len(myArgs3(0)) - 1)
                                    End If
                                    If InStr(1, Trim(myArgs3(1)), ")") <> 0 Then
                                        myArgs3(1) = Left(Trim(myArgs3(1)), Len(Trim(myArgs3(1))) - 1)
                                    End If


                                    ' Without arrCondition, IsHasObj only checks whether the id is
                                    ' already in m_CfgVarused and leaves hasObj False. With
                                    ' arrCondition, hasObj reports whether the id is known and the
                                    ' result is True only when the code is also present, so a
                                    ' known id with a new code adds values without adding the
                                    ' variable again.
                                    If Not IsHasObj(myArgs3(0), False, hasObj, arrCondition, myArgs3(1)) Then
                                        If Not hasObj Then
                                            ' The array grows by one per new variable;
                                            ' iUsedCfgCount is both its next index and, after the
                                            ' loops, its length.
                                            ReDim Preserve m_CfgVarused(iUsedCfgCount)
                                            m_CfgVarused(iUsedCfgCount).cfgvarid = Trim(myArgs3(0))
                                            m_CfgVarused(iUsedCfgCount).cfgvarname = GetCfgName(Trim(myArgs3(0)))
                                            m_CfgVarused(iUsedCfgCount).cfgGrpname = GetGrpname(Trim(myArgs3(0)))
                                            iUsedCfgCount += 1
                                        End If
                                        ' In parse-only mode just the row whose code equals the
                                        ' compared value is fetched; otherwise every code of the
                                        ' variable is fetched so the unused ones can be listed
                                        ' too.
                                        If arrCondition Is Nothing Then
                                            QueryCfgValue("cfgspecificationcode", myExpress2, "", "where CfgSpecificationID='" & Trim(myArgs3(0)) & "'")
                                        Else
                                            QueryCfgValue("cfgspecificationcode", myExpress2, "", "where CfgSpecificationID='" & Trim(myArgs3(0)) & "' and  code='" & myArgs3(1).ToString.Trim & "'")
                                        End If
                                        If Not myExpress2 Is Nothing Then
                                            For Each myArgsValue In myExpress2
                                                ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                                m_CfgVarvalue(iUsedValueCount).cfgvarid = Trim(myArgs3(0))
                                                ' Code rows are read as lists with item 1 the
                                                ' displayed value and item 2 the code.
                                                m_CfgVarvalue(iUsedValueCount).Code = myArgsValue(2).ToString.Trim
                                                m_CfgVarvalue(iUsedValueCount).value = myArgsValue(1).ToString.Trim
                                                ' used is True only for the code written on the
                                                ' right side of the condition; for example "A1=R"
                                                ' with codes R and G gives R used and G not.
                                                If Trim(myArgs3(1)) = myArgsValue(2).ToString.Trim Then
                                                    m_CfgVarvalue(iUsedValueCount).used = True
                                                Else
                                                    m_CfgVarvalue(iUsedValueCount).used = False
                                                End If
                                                iUsedValueCount += 1
                                            Next
                                        Else
                                            ' When the variable has no code rows, one entry is
                                            ' still added with an empty code and the raw
                                            ' right-hand text as its value.
                                            ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                            m_CfgVarvalue(iUsedValueCount).cfgvarid = myArgs3(0)
                                            m_CfgVarvalue(iUsedValueCount).Code = ""
                                            m_CfgVarvalue(iUsedValueCount).value = myArgs3(1)

                                            iUsedValueCount += 1
                                        End If
                                    Else


                                        ' Variable already recorded: only the first value entry
                                        ' whose code equals the compared value is flagged, and no
                                        ' rows are added.
                                        For i = 0 To UBound(m_CfgVarvalue)
                                            If Trim(m_CfgVarvalue(i).Code) = Trim(myArgs3(1)) Then
                                                m_CfgVarvalue(i).used = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Else
                                    'not equal
                                    If InStr(1, Trim(myArgs2(0)), "(") <> 0 Then
                                        myArgs2(0) = Right(myArgs2(0), Len(myArgs2(0)) - 1)
                                    End If
                                    If InStr(1, Trim(myArgs2(1)), ")") <> 0 Then
                                        myArgs2(1) = Left(Trim(myArgs2(1)), Len(Trim(myArgs2(1))) - 1)
                                    End If
                                    ' The not-equal factor runs through the same steps as the
                                    ' equal one, with myArgs2 holding the id and value.
                                    If Not IsHasObj(myArgs2(0), False, hasObj, arrCondition, myArgs2(1)) Then
                                        If Not hasObj Then
                                            ReDim Preserve m_CfgVarused(iUsedCfgCount)
                                            m_CfgVarused(iUsedCfgCount).cfgvarid = Trim(myArgs2(0))
                                            m_CfgVarused(iUsedCfgCount).cfgvarname = GetCfgName(Trim(myArgs2(0)))
                                            m_CfgVarused(iUsedCfgCount).cfgGrpname = GetGrpname(Trim(myArgs2(0)))
                                            iUsedCfgCount += 1
                                        End If
                                        If arrCondition Is Nothing Then
                                            QueryCfgValue("cfgspecificationcode", myExpress2, "", " where cfgspecificationid='" & myArgs2(0) & "'")
                                        Else
                                            ' In parse-only mode this lookup filters on the value
                                            ' column, while the used flag below still compares
                                            ' against the code.
                                            QueryCfgValue("cfgspecificationcode", myExpress2, "", "where CfgSpecificationID='" & Trim(myArgs2(0)) & "' and  value='" & myArgs2(1).ToString.Trim & "'")
                                        End If
                                        If Not myExpress2 Is Nothing Then
                                            For Each myArgsValue In myExpress2
                                                ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                                m_CfgVarvalue(iUsedValueCount).cfgvarid = Trim(myArgs2(0))
                                                m_CfgVarvalue(iUsedValueCount).Code = myArgsValue(2).ToString.Trim
                                                m_CfgVarvalue(iUsedValueCount).value = myArgsValue(1).ToString.Trim
                                                If Trim(myArgs2(1)) = myArgsValue(2).ToString.Trim Then
                                                    m_CfgVarvalue(iUsedValueCount).used = True
                                                Else
                                                    m_CfgVarvalue(iUsedValueCount).used = False
                                                End If
                                                iUsedValueCount += 1
                                            Next

                                        Else
                                            ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                            m_CfgVarvalue(iUsedValueCount).cfgvarid = myArgs2(0)
                                            m_CfgVarvalue(iUsedValueCount).Code = ""
                                            m_CfgVarvalue(iUsedValueCount).value = myArgs2(1) 'no encode
                                            iUsedValueCount += 1
                                        End If
                                    Else
                                        'not exists,  maybe only one 
                                        For i = 0 To UBound(m_CfgVarvalue)
                                            If Trim(m_CfgVarvalue(i).Code) = Trim(myArgs2(1)) Then 'no encode
                                                m_CfgVarvalue(i).used = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next

        End If

        ' A caller-supplied condition list is the only source; group conditions are read just for
        ' the stored-condition case.
        If Not arrCondition Is Nothing Then
            Exit Sub
        End If

        ' Second pass over group conditions; it keeps appending at the counters left by the first
        ' pass rather than resetting the arrays.
        QueryCfgValue("cfggroupcondition", arrCFGGroup, "condition", "")


        If Not arrCFGGroup Is Nothing Then
            For Each myExpress In arrCFGGroup
                myArgs = Split(myExpress(0).ToString.Trim, ResourceComm.GetResourceInfo("C_or"))

                For j = LBound(myArgs) To UBound(myArgs)
                    If Trim(myArgs(j)) <> "" Then
                        myArgs1 = Split(Trim(myArgs(j)), ResourceComm.GetResourceInfo("C_and"))

                        For k = LBound(myArgs1) To UBound(myArgs1)
                            If Trim(myArgs1(k)) <> "" Then
                                myArgs2 = Split(Trim(myArgs1(k)), ResourceComm.GetResourceInfo("C_notequal"))
                                If UBound(myArgs2) = 0 Then
                                    'equal
                                    myArgs3 = Split(Trim(myArgs2(0)), ResourceComm.GetResourceInfo("C_equal"))
                                    If InStr(1, Trim(myArgs3(0)), "(") <> 0 Then
                                        myArgs3(0) = Right(myArgs3(0), Len(myArgs3(0)) - 1)
                                    End If
                                    If InStr(1, Trim(myArgs3(1)), ")") <> 0 Then
                                        myArgs3(1) = Left(Trim(myArgs3(1)), Len(Trim(myArgs3(1))) - 1)
                                    End If

                                    ' Only membership of the id in m_CfgVarused decides here; the
                                    ' parse-only branching of the first pass does not apply.
                                    If Me.IsHasObj(myArgs3(0)) = False Then
                                        ReDim Preserve m_CfgVarused(iUsedCfgCount)
                                        m_CfgVarused(iUsedCfgCount).cfgvarid = Trim(myArgs3(0))
                                        m_CfgVarused(iUsedCfgCount).cfgvarname = GetCfgName(Trim(myArgs3(0)))
                                        m_CfgVarused(iUsedCfgCount).cfgGrpname = GetGrpname(Trim(myArgs3(0)))

                                        QueryCfgValue("cfgspecificationcode", myExpress2, "", "where CfgSpecificationID='" & Trim(myArgs3(0)) & "'")
                                        ' Unlike the first pass, a variable with no code rows gets
                                        ' no placeholder value entry.
                                        If Not myExpress2 Is Nothing Then
                                            For Each myArgsValue In myExpress2
                                                ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                                m_CfgVarvalue(iUsedValueCount).cfgvarid = Trim(myArgs3(0))
                                                m_CfgVarvalue(iUsedValueCount).Code = myArgsValue(2).ToString.Trim
                                                m_CfgVarvalue(iUsedValueCount).value = myArgsValue(1).ToString.Trim

                                                If Trim(myArgs3(1)) = myArgsValue(2).ToString.Trim Then
                                                    m_CfgVarvalue(iUsedValueCount).used = True
                                                Else
                                                    m_CfgVarvalue(iUsedValueCount).used = False
                                                End If
                                                iUsedValueCount += 1
                                            Next
                                        End If
                                        ' Incremented after the value lookup, so the entry written
                                        ' above stays at this index.
                                        iUsedCfgCount += 1
                                    Else
                                        'no need add any value
                                        For i = 0 To UBound(m_CfgVarvalue)
                                            If Trim(m_CfgVarvalue(i).Code) = Trim(myArgs3(1)) Then
                                                m_CfgVarvalue(i).used = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                Else
                                    'not equal
                                    If InStr(1, Trim(myArgs2(0)), "(") <> 0 Then
                                        myArgs2(0) = Right(myArgs2(0), Len(myArgs2(0)) - 1)
                                    End If
                                    If InStr(1, Trim(myArgs2(1)), ")") <> 0 Then
                                        myArgs2(1) = Left(Trim(myArgs2(1)), Len(Trim(myArgs2(1))) - 1)
                                    End If

                                    If Me.IsHasObj(myArgs2(0)) = False Then
                                        ReDim Preserve m_CfgVarused(iUsedCfgCount)
                                        m_CfgVarused(iUsedCfgCount).cfgvarid = Trim(myArgs2(0))
                                        m_CfgVarused(iUsedCfgCount).cfgvarname = GetCfgName(Trim(myArgs2(0)))
                                        m_CfgVarused(iUsedCfgCount).cfgGrpname = GetGrpname(Trim(myArgs2(0)))
                                        QueryCfgValue("cfgspecificationcode", myExpress2, "", " where cfgspecificationid='" & myArgs2(0) & "'")
                                        If Not myExpress2 Is Nothing Then
                                            For Each myArgsValue In myExpress2
                                                ReDim Preserve m_CfgVarvalue(iUsedValueCount)
                                                m_CfgVarvalue(iUsedValueCount).cfgvarid = Trim(myArgs2(0))
                                                m_CfgVarvalue(iUsedValueCount).Code = myArgsValue(2).ToString.Trim
                                                m_CfgVarvalue(iUsedValueCount).value = myArgsValue(1).ToString.Trim

                                                If Trim(myArgs2(1)) = myArgsValue(2).ToString.Trim Then
                                                    m_CfgVarvalue(iUsedValueCount).used = True
                                                Else
                                                    m_CfgVarvalue(iUsedValueCount).used = False
                                                End If
                                                iUsedValueCount += 1
                                            Next
                                        End If
                                        iUsedCfgCount += 1
                                    Else
                                        For i = 0 To UBound(m_CfgVarvalue)
                                            If Trim(m_CfgVarvalue(i).Code) = Trim(myArgs2(1)) Then
                                                m_CfgVarvalue(i).used = True
                                                Exit For
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            Next

        End If


    End Sub

    ' 
    ' Description  : 查找出没有使用的配置项，根据使用的进行判断
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Sub GetUnusedCfg()
        ' Lists every specification not referenced by the parsed conditions. Needs GetUsedCfg
        ' first: if m_CfgVarused is unallocated, IsHasObj swallows the error and returns False, so
        ' every specification is reported unused.
        Dim myConfig As ArrayList
        Dim myCfgValue As ArrayList
        Dim i As Integer
        Try
            i = 0
            ' Specification rows are read as lists with item 0 the group name, item 1 the id and
            ' item 2 the name.
            QueryCfgValue("cfgspecification", myConfig, "", "")

            If Not myConfig Is Nothing Then
                ' Reset to one element so ReDim Preserve can start at index 0; if nothing is
                ' unused, a single default entry remains.
                ReDim m_CfgVarUnused(0)
                For Each vConfigValue As ArrayList In myConfig
                    If Not IsHasObj(vConfigValue(1).ToString.Trim) Then
                        ReDim Preserve m_CfgVarUnused(i)
                        m_CfgVarUnused(i).cfgvarid = vConfigValue(1).ToString.Trim
                        m_CfgVarUnused(i).cfgvarname = vConfigValue(2).ToString.Trim
                        m_CfgVarUnused(i).cfgGrpname = vConfigValue(0).ToString.Trim
                        ' IsHasObj with IsCode True compares the id against the value fields of
                        ' m_CfgVarvalue; a match skips the code lookup so no values are added
                        ' twice.
                        If IsHasObj(vConfigValue(1).ToString.Trim, True) Then
                            i += 1
                        Else

                            QueryCfgValue("cfgspecificationcode", myCfgValue, "", "where CfgSpecificationID='" & vConfigValue(1).ToString.Trim & "'")

                            If Not myCfgValue Is Nothing Then
                                For Each cfgValue As ArrayList In myCfgValue
                                    ' Values of unused variables are appended after the existing
                                    ' ones with used False, so m_CfgVarvalue ends up listing codes
                                    ' of used and unused variables together.
                                    If m_CfgVarvalue Is Nothing Then
                                        ReDim m_CfgVarvalue(0)
                                    Else
                                        ReDim Preserve m_CfgVarvalue(UBound(m_CfgVarvalue) + 1)
                                    End If
                                    m_CfgVarvalue(UBound(m_CfgVarvalue)).cfgvarid = cfgValue(0).ToString.Trim
                                    m_CfgVarvalue(UBound(m_CfgVarvalue)).Code = cfgValue(2).ToString.Trim
                                    m_CfgVarvalue(UBound(m_CfgVarvalue)).value = cfgValue(1).ToString.Trim
                                    m_CfgVarvalue(UBound(m_CfgVarvalue)).used = False
                                Next

                            End If
                            i += 1
                        End If
                    End If
                Next
            Else
                ' No specification rows at all leaves the unused list as Nothing rather than a
                ' one-element array.
                m_CfgVarUnused = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ' Description  : 查找是否存在值
    ' Variable     :obj---value
    '              :hasCode-----找不到值的话，看配置项是否存在
    '              :arr: 配置项的结果集
    Private Function IsHasObj(ByVal obj As String, Optional ByVal IsCode As Boolean = False, Optional ByRef hasCode As Boolean = False, Optional ByVal arr As ArrayList = Nothing, Optional ByVal value As String = "") As Boolean
        ' Returns whether a match exists. With arr Nothing and IsCode False it matches obj against
        ' variable ids; with IsCode True it matches obj against value fields. With arr set it
        ' first sets hasCode for the id and then matches value against codes. Any error, such as
        ' UBound on an unallocated array, is swallowed and returns False.
        Dim i As Integer
        Dim boHas As Boolean = False

        Try
            If arr Is Nothing Then

                If IsCode = False Then
                    For i = 0 To UBound(m_CfgVarused)
                        If Trim(m_CfgVarused(i).cfgvarid) = Trim(obj) Then
                            boHas = True
                            Exit Try
                        End If
                    Next
                Else
                    For i = 0 To UBound(m_CfgVarvalue)
                        If Trim(m_CfgVarvalue(i).value) = Trim(obj) Then
                            boHas = True
                            Exit For
                        End If
                    Next
                End If
            Else
                ' hasCode is cleared only in this branch, so in the other branches the caller's
                ' variable keeps its earlier value.
                hasCode = False
                For i = 0 To UBound(m_CfgVarused)
                    If Trim(m_CfgVarused(i).cfgvarid) = Trim(obj) Then
                        hasCode = True
                        Exit For
                    End If
                Next
                ' An unknown id returns False at once, with hasCode False telling the caller to
                ' add the variable itself.
                If Not hasCode Then
                    boHas = False
                    Exit Try
                End If
                For i = 0 To UBound(m_CfgVarvalue)
                    If Trim(m_CfgVarvalue(i).Code) = Trim(value) Then
                        boHas = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return boHas
    End Function

    'insert group into configuration table
    Public Function AddCFGGroup(ByVal value As String) As Boolean

        Try
            Dim sqlCommand As String
            ' value is a ready-made column list inserted as given, so the caller supplies quoting
            ' and column order; False means the insert raised an error.
            sqlCommand = "insert into cfgspecgroup values(" & value & ")"
            AccessDatabase.ExecuteNonQuery(sqlCommand)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function AddCFGArgument(ByVal value As String) As Boolean

        Try
            Dim sqlCommand As String
            ' Same pattern as AddCFGGroup for specification rows.
            sqlCommand = "insert into CfgSpecification values(" & value & ")"
            AccessDatabase.ExecuteNonQuery(sqlCommand)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function AddCFGCode(ByVal value As String) As Boolean

        Try


            Dim sqlCommand As String
            ' Same pattern as AddCFGGroup for code rows.
            sqlCommand = "insert into CfgSpecificationcode values(" & value & ")"
            AccessDatabase.ExecuteNonQuery(sqlCommand)

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function ModifyCFGGrp(ByVal value As String, ByVal condition As String) As Boolean

        Dim sqlCommand As String

        Try


            ' Renames a group only in cfgspecgroup; ModifyCFGArgument with two arguments moves its
            ' specifications, so both are needed for a full rename.
            sqlCommand = "update cfgspecgroup set groupname='" + Replace(value, "'", "''") + "' " + "where groupname='" + Replace(condition, "'", "''") + "'"
            AccessDatabase.ExecuteNonQuery(sqlCommand)

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    Public Function ModifyCFGArgument(ByVal value As String, ByVal condition As String) As Boolean

        Dim sqlCommand As String
        Try


            ' Moves every specification of group condition to group value.
            sqlCommand = "update  CfgSpecification  set groupname='" & Replace(value, "'", "''") & "' where groupname='" & Replace(condition, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sqlCommand)

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    Public Function ModifyCFGArgument(ByVal argName As String, ByVal argRemark As String, ByVal argID As String) As Boolean

        Dim sqlCommand As String
        Try


            ' Updates name and note of the one specification whose id equals argID; all three
            ' inputs have apostrophes doubled.
            sqlCommand = "update  CfgSpecification  set CfgSpecificationName ='" & Replace(argName, "'", "''") & "' , CfgNote = '" & Replace(argRemark, "'", "''") & "' where CfgSpecificationsID='" & Replace(argID, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sqlCommand)

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    Public Function ModifyCFGCode(ByVal value As String, ByVal cfgValue As String) As Boolean

        Dim sqlCommand As String
        Try

            ' Rows are matched by code alone, so every specification's code row with that code
            ' gets the new note.
            sqlCommand = "update  CfgSpecificationCode  set note='" & Replace(value, "'", "''") & "' where code='" & Replace(cfgValue, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sqlCommand)

            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function

    Public Function DelCFGGrp(ByVal value As String) As Boolean

        Try
            Dim sqlCommand As String

            ' Deletes only the group row; its specifications stay until DelCFGArgument is called
            ' with the group name.
            sqlCommand = "delete from CfgSpecgroup where GroupName='" & Replace(value, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sqlCommand)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DelCFGArgument(Optional ByVal value As String = "", Optional ByVal grpName As String = "") As Boolean

        Dim sqlCommand As String
        Try
            ' A non-empty grpName wins and deletes every specification of the group; otherwise the
            ' one with id value is deleted.
            If grpName = "" Then
                sqlCommand = "delete from CfgSpecification  where CfgSpecificationsID='" & Replace(value, "'", "''") & "'"
            Else
                sqlCommand = "delete from CfgSpecification  where GroupName='" & Replace(grpName, "'", "''") & "'"
            End If
            AccessDatabase.ExecuteNonQuery(sqlCommand)
            Return True
        Catch ex As Exception

            Return False
        End Try

    End Function

    Public Function DelCFGCode(ByVal argID As String, Optional ByVal code As String = "", Optional ByVal value As String = "") As Boolean

        Dim sqlCommand As String

        Try
            ' With code and value both empty every code of the specification is deleted; otherwise
            ' all three must match, and an empty one then matches only an empty column.
            If code = "" And value = "" Then
                sqlCommand = "delete from CfgSpecificationcode  where CfgSpecificationID='" & Replace(argID, "'", "''") & "'"
            Else
                sqlCommand = "delete from CfgSpecificationcode where CfgSpecificationID='" & Replace(argID, "'", "''") & "'and Code='" & Replace(code, "'", "''") & "' and Value='" & Replace(value, "'", "''") & "'"
            End If
            AccessDatabase.ExecuteNonQuery(sqlCommand)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function GetGrpname(ByVal varID As String) As String
        Dim arr As ArrayList

        ' Looks the group up through GetGroupConfig and takes item 4 of the first row; no row, or
        ' an error there, gives "".
        GetGroupConfig(arr, "", "  CfgSpecificationsID='" & Replace(varID, "'", "''") & "' ")
        If Not arr Is Nothing Then
            Return CType(arr(0), ArrayList)(4).ToString.Trim
        Else
            Return ""
        End If
    End Function

    Private Function GetCfgName(ByVal varID As String) As String
        Dim arrCfg As ArrayList

        ' Takes item 2 of the first matching specification row as the name, or "" when none is
        ' found.
        QueryCfgValue("cfgspecification", arrCfg, "", "where CfgSpecificationsID='" & Replace(varID, "'", "''") & "'")
        If Not arrCfg Is Nothing Then
            Return CType(arrCfg(0), ArrayList)(2).ToString.Trim
        Else
            Return ""
        End If
    End Function

    Public Sub DelBomCFG()
        Dim sqlCondition As String
        Try
            ' Clears the current user and host's rows in pdm_bom_cfg; errors are ignored.
            sqlCondition = "delete from pdm_bom_cfg where userid='" & Define.g_PdmSystem.CurUser & "' and userhost='" & Define.g_PdmSystem.Host & "'"
            AccessDatabase.ExecuteNonQuery(sqlCondition)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub GetBomCFG(ByVal partID As String, ByVal partName As String, ByVal ver As Integer, ByVal statusID As String, _
    ByVal innerCode As String, ByVal viewtype As Integer)

        Dim sqlCondition As String
        ' Builds the stored procedure call for the two database types handled; only "sql" and
        ' "ora" produce command text, and the two argument lists differ in length.
        If AccessDatabase.DatabaseType = "sql" Then
            sqlCondition = "exec sp_bom_cfggetallsub 0,1,'" & Define.g_PdmSystem.CurUser & "','" & _
            Define.g_PdmSystem.Host & "','" & Replace(partID, "'", "''") & "','" & Replace(partName, "'", "''") & "'," & _
            ver & ",1,'" & Replace(statusID, "'", "''") & "','" & Replace(innerCode, "'", "''") & "',1,10,0,0,0,'" & _
            DatNow() & "'," & viewtype & ""
        ElseIf AccessDatabase.DatabaseType = "ora" Then
            sqlCondition = "call sp_bom_cfggetallsub ( 0,'" & Define.g_PdmSystem.CurUser & "','" & _
            Define.g_PdmSystem.Host & "','" & Replace(partID, "'", "''") & "','" & Replace(partName, "'", "''") & "'," & _
            ver & ",1,'" & Replace(statusID, "'", "''") & "','" & Replace(innerCode, "'", "''") & "',1,10,0,0,0,'" & _
            DatNow() & "'," & viewtype & " )"

        End If
        ' There is no Try here, so a failure reaches the caller instead of being shown or
        ' swallowed.
        AccessDatabase.ExecuteNonQuery(sqlCondition)
    End Sub

    'that is prd configuration,not configuration of class
    Public Sub GetPrdCfgCondition(ByRef arr As Collections.ArrayList, ByVal prdID As String, ByVal viewtype As Integer)
        'only for bom variable,eg:Color,.....
        Dim myReader As BaseDataReader
        Dim sSql As String

        Try
            ' Reads the stored conditions of one product for one view type.
            sSql = "select * from cfgprdcondition where prdid='" & Replace(prdID, "'", "''") & "' and (viewtype=" & viewtype & ")"
            myReader = New BaseDataReader(sSql)

            ' Unlike the other readers, arr is neither created nor set to Nothing; the caller must
            ' pass an existing list, and rows are appended to its current items.
            If Not myReader.HasRows Then
                myReader.Close()

                Exit Sub
            End If

            While myReader.Read()
                arr.Add(myReader("condition").ToString().Trim())
            End While
            myReader.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Public Sub CheckRecord()
        ' With On Error Resume Next a failing statement is skipped and the loop carries on, so a
        ' bad row cannot stop the cleanup.
        On Error Resume Next

        Dim myReader As BaseDataReader
        Dim myReader1 As BaseDataReader
        Dim sSql As String

        'for solving the problem of repeated records
        sSql = "select * from pdm_bom_cfg where userid='" & Define.g_PdmSystem.CurUser & "' and userhost='" & Define.g_PdmSystem.Host & "'"
        ' Walks every row of the current user and host and looks for other rows with the same
        ' super id, super version, sub id, condition, operation and value.
        myReader = New BaseDataReader(sSql)

        If Not myReader.HasRows Then
            myReader.Close()
            Exit Sub
        End If

        While myReader.Read()

            ' cfgcondition is compared with like, so % or _ inside a stored condition act as
            ' wildcards and can match more rows.
            sSql = "select * from pdm_bom_cfg where cfgsuperid='" & Trim(myReader("cfgsuperid").ToString()) & _
            "' and cfgsuperver=" & myReader("cfgsuperver").ToString().Trim() & _
            " and cfgsubid='" & Trim(myReader("cfgsubid").ToString()) & "' and cfgcondition like '" & Trim(myReader("Cfgcondition").ToString()) & "' and cfgoperation='" & Trim(myReader("cfgoperation").ToString()) & "' and cfgvalue=" & myReader("cfgvalue").ToString() & ""
            myReader1 = New BaseDataReader(sSql)

            If myReader1.HasRows Then
                ' The first matching row is read and kept; every later one is deleted by its
                ' cfgindex. For example three identical rows leave only the one the reader
                ' returned first.
                myReader1.Read()

                While myReader1.Read()
                    sSql = "delete from pdm_bom_cfg where cfgsuperid='" & Trim(myReader("cfgsuperid").ToString()) & _
                    "' and cfgsuperver=" & myReader("cfgsuperver").ToString() & _
                    " and cfgsubid='" & Trim(myReader("cfgsubid").ToString()) & "' and cfgcondition like '" & Trim(myReader("Cfgcondition").ToString()) & "' and cfgoperation='" & Trim(myReader("cfgoperation").ToString()) & "' and cfgvalue=" & myReader("cfgvalue").ToString() & " and cfgindex=" & myReader1("cfgindex").ToString() & ""
                    AccessDatabase.ExecuteNonQuery(sSql)
                End While
                myReader1.Close()
            End If
        End While
        myReader.Close()
    End Sub
End Class
