' Holds a part document's attributes as two parallel name/value collections, and a part group that
' reads and edits its child-part rows in the grouptopart table. A PDMPartGroup is first filled
' through its properties: parent id and version, group name, type, view type and configuration
' settings. SubPart then queries the matching rows and builds PDMPart objects that inherit those
' settings, while AddSub, RemoveSub and RemoveAllSub run SQL built by concatenation, with single
' quotes doubled by SqlText. Each select and delete has two forms: when the database type is "sql"
' it compares ids and names directly, and otherwise it compares upper-cased values. All settings
' are read from fields when a member is called, so they must be set first.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Common.Data
''' <summary>
'''   零件文档属性
''' </summary>
''' <remarks></remarks>
Public Class PDMPartDoc
    ' <summary>零件属性集合</summary>
    Private m_ColAttr As Collection
    ''' <summary>
    ''' Holds each attribute's value at the same 1-based position as its name in m_ColAttr, so the
    ''' two collections must always be changed together.
    ''' </summary>
    Private m_ColValue As Collection

    ''' <summary>
    ''' Seeds six attribute names, each paired with an empty-string value, so GetValue returns ""
    ''' for any of them until SetValue is called.
    ''' </summary>
    Public Sub New()
        m_ColAttr = New Collection
        m_ColAttr.Add("docid") '零件编号
        m_ColAttr.Add("docversion") '零件版本
        m_ColAttr.Add("typename") '零件类型
        m_ColAttr.Add("doccreater") '零件创建者
        m_ColAttr.Add("docname") '零件别名
        m_ColAttr.Add("EvvovoObjectId")
        m_ColValue = New Collection
        Dim i As Integer
        For i = 1 To m_ColAttr.Count
            m_ColValue.Add("")
        Next
    End Sub

#Region " 方法 "

#Region "pdm零件文档属性 获取属性值"
    ' <summary>获取指定属性ID的属性值</summary>
    ' <remarks></remarks>
    Public Function GetValue(ByVal id As String) As String
        ' Looks up the id's position in m_ColAttr and returns the value at that same position; an
        ' id that is not present yields "".
        Dim i As Integer
        Dim value As String = ""
        For i = 1 To m_ColAttr.Count
            If CStr(m_ColAttr.Item(i)) = id Then
                value = CStr(m_ColValue(i))
                Exit For
            End If
        Next
        GetValue = value
    End Function
#End Region

#Region "pdm零件文档属性 设置属性值"
    ' <summary>
    '   设置指定属性ID的属性值
    ' </summary>
    ' <param name="value"></param>
    ' <remarks></remarks>
    Public Sub SetValue(ByVal id As String, ByVal value As String)
        ' An existing id has its name and value removed at the same index and then both are
        ' appended, so an update moves the pair to the end. For example, setting "docid" on a new
        ' object moves it from position 1 to position 6. An unknown id is simply appended.
        Dim i As Integer
        For i = 1 To m_ColAttr.Count
            If CStr(m_ColAttr.Item(i)) = id Then
                m_ColValue.Remove(i)
                m_ColAttr.Remove(i)
                Exit For
            End If
        Next
        ' Both adds go to the end of their collections, which keeps names and values aligned
        ' whether or not a pair was removed above.
        m_ColValue.Add(value)
        m_ColAttr.Add(id)
    End Sub
#End Region

#End Region
End Class

''' <summary>
'''   零件群组属性
''' </summary>
''' <remarks></remarks>
Public Class PDMPartGroup
    ''' <summary>
    ''' Parent id, parent version and group name together select this group's rows in every query
    ''' below.
    ''' </summary>
    Private m_superId As String ' 父零件编号
    Private m_superVer As Integer ' 父零件版本
    Private m_name As String ' 群组名称
    Private m_number As Double ' 群组数量
    Private m_type As Integer ' 群组类型
    Private m_remark As String ' 群组备注
    Private m_colProperty As Collection '群组属性值
    ''' <summary>
    ''' Used by CheckPart, so it must be assigned through Cfg before SubPart runs with IsCfg True
    ''' and GroupType 0.
    ''' </summary>
    Private m_objCfg As Evvovo.FenmeNo.BRL.Configuration.ConfigurationCondition '所属配置
    Private m_bCfg As Boolean '是否为配置
    Private m_bDate As Boolean '是否设置日期
    Private m_strDate As String '设置日期
    ' 是否设置文档修改日期
    Private m_bDocDate As Boolean
    ''' <summary>
    ''' Defaults to 1. SubPart and the remove methods filter rows by it, and the value 0 widens both
    ''' removes to every view type.
    ''' </summary>
    Private m_viewType As Integer = 1 ' 视图类型

    ' 是否设置文档修改日期
    Public Property BDocDate() As Boolean
        Get
            Return m_bDocDate
        End Get
        Set(ByVal value As Boolean)
            m_bDocDate = value
        End Set
    End Property

    ''' <summary>
    ''' This property and the write-only ones after it only store values, which SubPart copies onto
    ''' each child part it builds.
    ''' </summary>
    Public WriteOnly Property CfgDate() As String
        Set(ByVal Value As String)
            m_strDate = Value
        End Set
    End Property

    Public WriteOnly Property BDate() As Boolean
        Set(ByVal Value As Boolean)
            m_bDate = Value
        End Set
    End Property

    Public WriteOnly Property IsCfg() As Boolean
        Set(ByVal Value As Boolean)
            m_bCfg = Value
        End Set
    End Property

    Public WriteOnly Property Cfg() As Evvovo.FenmeNo.BRL.Configuration.ConfigurationCondition
        Set(ByVal Value As Evvovo.FenmeNo.BRL.Configuration.ConfigurationCondition)
            m_objCfg = Value
        End Set
    End Property

    Public WriteOnly Property PartProperty() As Collection
        Set(ByVal Value As Collection)
            m_colProperty = Value
        End Set
    End Property
    Public Property SuperId() As String
        Get
            SuperId = m_superId
        End Get
        Set(ByVal Value As String)
            m_superId = Value
        End Set
    End Property

    Public Property SuperVer() As Integer
        Get
            SuperVer = m_superVer
        End Get
        Set(ByVal Value As Integer)
            m_superVer = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Name = m_name
        End Get
        Set(ByVal Value As String)
            m_name = Value
        End Set
    End Property

    ''' <summary>
    ''' In SubPart this is the quantity given to each part of a type 0 group, and the multiplier for
    ''' FunNum in a configured type 1 group.
    ''' </summary>
    Public Property Number() As Double
        Get
            Number = m_number
        End Get
        Set(ByVal Value As Double)
            m_number = Value
        End Set
    End Property

    Public Property Remark() As String
        Get
            Remark = m_remark
        End Get
        Set(ByVal Value As String)
            m_remark = Value
        End Set
    End Property

    ''' <summary>
    ''' Type 0 and type 1 select the quantity rules in SubPart, and AddSub stores funnum only for
    ''' type 1.
    ''' </summary>
    Public Property GroupType() As Integer
        Get
            GroupType = m_type
        End Get
        Set(ByVal Value As Integer)
            m_type = Value
        End Set
    End Property

#Region "pdm零件文档群组 获取子零件集合属性"
    ' <summary>获取子零件集合属性</summary>
    ' <remarks></remarks>
    Public ReadOnly Property SubPart() As Collection
        Get
            ' Each read runs a new query and builds new PDMPart objects, so repeated access hits
            ' the database each time. Rows must match the group and m_viewType exactly and come
            ' back ordered by subid.
            Dim colPart As New Collection
            Dim tblGroupVer As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
            Dim objPart As PDMPart
            Dim strSQL As String
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "select * from grouptopart where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and viewtype=" & m_viewType & " order by subid "
            Else
                strSQL = "select * from grouptopart where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and viewtype=" & m_viewType & " order by subid"
            End If
            tblGroupVer = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet("grouptopart")
            tblGroupVer.DbSelectFullSql(strSQL, Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
            ' Walks the rows one at a time. Every path, including a skipped part, reaches MoveNext
            ' at continueend.
            While Not tblGroupVer.EOF
                objPart = New PDMPart
                objPart.PartID = Trim(tblGroupVer.CurrentDataRow("subId").ToString)
                objPart.Ver = CInt(tblGroupVer.CurrentDataRow("SubVer"))
                If Len(Trim(tblGroupVer.CurrentDataRow("remark").ToString)) > 0 Then
                    objPart.Remark = Trim(tblGroupVer.CurrentDataRow("remark").ToString)
                Else
                    objPart.Remark = ""
                End If

                ' For example, with FunNum 2 and Number 3, a configured type 1 group gives 6,
                ' while an unconfigured one gives 2. A type 0 group uses Number for every part,
                ' and when configured it first drops any part whose CheckPart result is not 0.
                If m_bCfg And m_type = 0 Then
                    '检查零件是否为备选件
                    If CheckPart(Trim(tblGroupVer.CurrentDataRow("subId").ToString)) <> 0 Then
                        ' The part is left out of the result entirely; this skips the property
                        ' load and the add.
                        GoTo continueend
                    Else
                        objPart.Number = m_number
                    End If
                ElseIf m_type = 0 Then
                    objPart.Number = m_number
                Else
                    If m_bCfg And m_type = 1 Then
                        objPart.Number = CDbl(tblGroupVer.CurrentDataRow("FunNum")) * m_number
                    Else
                        objPart.Number = CDbl(tblGroupVer.CurrentDataRow("FunNum"))
                    End If
                End If

                objPart.PartProperty() = m_colProperty
                objPart.Cfg() = m_objCfg
                objPart.IsCfg() = m_bCfg
                objPart.BDate() = m_bDate
                ' 是否设置文档修改日期
                objPart.BDocDate = m_bDocDate

                objPart.CfgDate() = m_strDate
                ' Only parts whose GetProperty(Nothing) returns True are added, so a part that
                ' fails to load is silently left out.
                If objPart.GetProperty(Nothing) Then
                    ' Keeps the row only if its viewtype contains every bit of m_viewType. For
                    ' example, a row value of 3 with view type 1 gives 3 And 1 = 1, so the row is
                    ' kept.
                    If (CInt(tblGroupVer.CurrentDataRow("Viewtype")) And m_viewType) = m_viewType Then
                        objPart.ViewType = CInt(tblGroupVer.CurrentDataRow("Viewtype"))
                        ' Keyed by PartID, so a second row with the same subid would make the
                        ' keyed Collection.Add raise an error.
                        colPart.Add(objPart, objPart.PartID)
                    End If
                End If
continueend:
                tblGroupVer.MoveNext()
            End While
            Return colPart
        End Get
    End Property
#End Region
    Public Property ViewType() As Integer
        Get
            ViewType = m_viewType
        End Get
        Set(ByVal Value As Integer)
            m_viewType = Value
        End Set
    End Property
    '检查某零件 ，判断其是否为备选件return 0 是 ，其他 不是

    Private Function CheckPart(ByVal id As String) As Double
        ' Overwrites the lookup fields on the shared m_objCfg for each call and returns the number
        ' it reports for this parent, group and child.
        m_objCfg.iType = 2
        m_objCfg.PartID = m_superId
        m_objCfg.SuperVer = m_superVer
        m_objCfg.GroupName = m_name
        m_objCfg.SubPartId = id
        CheckPart = m_objCfg.Getpartnumber()

    End Function

    ' 转义SQL字符串中的单引号
    Private Shared Function SqlText(ByVal value As String) As String
        ' Nothing is returned unchanged and concatenates as an empty string. Otherwise each quote
        ' is doubled, so a'b becomes a''b inside a quoted SQL literal.
        If value Is Nothing Then
            Return value
        End If
        Return Replace(value, "'", "''")
    End Function

#Region "pdm零件文档群组 移除所有子零件方法"
    ' <summary>移除所有子零件方法</summary>
    ' <remarks></remarks>
    Public Sub RemoveAllSub()
        ' Only parts that SubPart returns are removed, so parts excluded by view type, GetProperty
        ' or CheckPart stay in place. Each part gets three deletes: its group row, its group
        ' conditions and its configuration conditions.
        Dim objPart As PDMPart
        For Each objPart In SubPart
            RemoveSub(objPart.PartID)
            RemoveSubCondition(objPart.PartID)
            RemoveCfgCondition(objPart.PartID) '移除所有子零件对应的配置条件
        Next
    End Sub
#End Region

#Region "pdm零件文档群组 添加子零件方法"
    ' <summary>添加子零件方法</summary>
    ' <param name="id"></param>
    ' <param name="ver"></param>
    ' <param name="num"></param>
    ' <param name="remark"></param>
    ' <remarks></remarks>
    Public Sub AddSub(ByVal id As String, ByVal ver As Integer, ByVal num As Double, ByVal remark As String, Optional ByVal viewType As Integer = 1)
        ' The duplicate check and the insert use the viewType argument, not m_viewType. A row that
        ' already exists for the same parent, group, child and view type gets a message box, and
        ' nothing is inserted.
        Dim strSQL As String
        Dim tblGroupVer As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
            strSQL = "select * from grouptopart where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and subid='" & SqlText(id) & "' and viewtype=" & viewType
        Else
            strSQL = "select * from grouptopart where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and upper(subid)='" & UCase(SqlText(id)) & "' and viewtype=" & viewType
        End If
        tblGroupVer = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If tblGroupVer.HasRows Then
            tblGroupVer.Close()
            MsgBox(ResourceComm.GetResourceInfoReplace("M_ErrorPartHadExist"), MsgBoxStyle.Information)
            Exit Sub
        End If

        tblGroupVer.Close()
        ' The serial column is always written as 0.
        strSQL = "insert into grouptopart(superid,superver,name,subid,subver,funnum,remark,serial,viewtype) values('" & SqlText(m_superId) & "'," & m_superVer & ",'" & SqlText(m_name) & "','" & SqlText(id) & "'," & ver
        ' Only type 1 groups store a per-part funnum; other types store null and take their
        ' quantity from the group's Number when read.
        If m_type = 1 Then
            strSQL = strSQL & "," & num & ",'" & SqlText(remark)
        Else
            strSQL = strSQL & ",null,'" & SqlText(remark)
        End If
        strSQL = strSQL & "',0," & viewType & ")"
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)

    End Sub
#End Region

#Region "pdm零件文档群组 移除子零件方法"
    ' <summary>移除子零件方法</summary>
    ' <param name="id"></param>
    ' <remarks></remarks>
    Public Sub RemoveSub(ByVal id As String)
        Dim strSQL As String
        ' With view type 0 the delete matches every view type of the child; otherwise it is
        ' limited to the current view type.
        If m_viewType = 0 Then
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from grouptopart where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and subid='" & SqlText(id) & "'"
            Else
                strSQL = "delete from grouptopart where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and upper(subid)='" & UCase(SqlText(id)) & "'"
            End If
        Else
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from grouptopart where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and subid='" & SqlText(id) & "' and (viewtype=" & m_viewType & ")"
            Else
                strSQL = "delete from grouptopart where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and upper(subid)='" & UCase(SqlText(id)) & "' and (viewtype=" & m_viewType & ")"
            End If
        End If
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)
    End Sub
#End Region
    ' 删除零件群组属性 -> cfgGroupcondition
    Private Sub RemoveSubCondition(ByVal id As String)

        ' Removes cfgGroupcondition rows by the same view-type rule that RemoveSub applies to
        ' grouptopart.
        Dim strSQL As String
        If m_viewType = 0 Then
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from cfgGroupcondition where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and subid='" & SqlText(id) & "'"
            Else
                strSQL = "delete from cfgGroupcondition where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and upper(subid)='" & UCase(SqlText(id)) & "'"
            End If
        Else
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from cfgGroupcondition  where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and name='" & SqlText(m_name) & "' and subid='" & SqlText(id) & "' and (viewtype=" & m_viewType & ")"
            Else
                strSQL = "delete from cfgGroupcondition  where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(name)='" & UCase(SqlText(m_name)) & "' and upper(subid)='" & UCase(SqlText(id)) & "' and viewtype=" & m_viewType
            End If
        End If
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)

    End Sub

    ''' <summary>
    ''' With view type 0, subid is compared with the group name m_name and no view type is matched.
    ''' Otherwise subid is compared with the child id and limited to the current view type.
    ''' </summary>
    Private Sub RemoveCfgCondition(ByVal id As String)
        Dim strSQL As String
        If m_viewType = 0 Then
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from cfgcondition where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and subid='" & SqlText(m_name) & "'"
            Else
                strSQL = "delete from cfgcondition where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(subid)='" & UCase(SqlText(m_name)) & "'"
            End If
        Else
            If Evvovo.FenmeNo.DEL.Common.AccessDatabase.DatabaseType = "sql" Then
                strSQL = "delete from cfgcondition  where superid='" & SqlText(m_superId) & "' and superver=" & m_superVer & " and subid='" & SqlText(id) & "' and (viewtype=" & m_viewType & ")"
            Else
                strSQL = "delete from cfgcondition  where upper(superid)='" & UCase(SqlText(m_superId)) & "' and superver=" & m_superVer & " and upper(subid)='" & UCase(SqlText(id)) & "' and (viewtype=" & m_viewType & ")"
            End If
        End If
        Evvovo.FenmeNo.DEL.Common.AccessDatabase.ExecuteNonQuery(strSQL)

    End Sub

End Class
