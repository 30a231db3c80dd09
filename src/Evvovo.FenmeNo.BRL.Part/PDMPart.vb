' Represents one revision of a part and reads or writes its links in the parttopart, parttogroup,
' parttodoc and cfgcondition tables. Each query is built as SQL text in two forms, chosen by
' AccessDatabase.DatabaseType: exact comparisons and a bracketed [number] column for "sql", and
' upper() comparisons with a pdmnumber column for any other value. A caller sets PartID, Ver or
' the date settings, assigns the PartProperty list, then calls GetProperty, which fills two
' parallel collections of attribute names and values. SubPart2, SubGroup, GetDoc and the remove
' methods read "id" and "version" back from those collections. SubPart and SubGroup build child
' PDMPart and PDMPartGroup objects that inherit the property list, view and configuration
' settings, so a structure tree can be walked one level at a time.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document


'零部件类
Public Class PDMPart

    ''' <summary>
    ''' Part id as set through PartID. AddSub, DelDoc, RemoveSubPart and GetSerialNo build their SQL
    ''' from this field, while SubPart, SubPart2, SubGroup and RemoveSubGroup use the "id" value
    ''' that GetProperty loaded into m_colValue.
    ''' </summary>
    Private m_partId As String
    ''' <summary>
    ''' Requested or loaded revision. A value above zero makes GetProperty load exactly that
    ''' revision. Zero or less lets it choose by state or by date, and GetProperty then overwrites
    ''' this field with the version it actually found.
    ''' </summary>
    Private m_partVer As Integer
    ''' <summary>
    ''' Quantity of this part under its parent. GetProperty stores it as the "number" value only for
    ''' a part loaded without a BOM collection, and SubPart sets it on each child.
    ''' </summary>
    Private m_number As Double
    Private m_type As String
    Private m_class As Integer
    ''' <summary>
    ''' Raw master attribute bits (MasterStatus). Bit 0 is read as checked out by IsCheckOuted, and
    ''' the values 0 and 1 also take part in the release-state rules of GetProperty and SubPart.
    ''' </summary>
    Private m_attr As Integer
    ''' <summary>
    ''' Revision status (RevisionStatus), loaded from partrevision.status. IsEditable refuses
    ''' editing for statuses 0 and 1.
    ''' </summary>
    Private m_status As Integer
    Private m_remark As String = ""
    ''' <summary>
    ''' List of ClassProperty objects. Each item's ClsId picks the source of its value, either
    ''' "partrevision" or "parttopart", and its Name is both the column name and the collection key.
    ''' </summary>
    Private m_colProperty As Collection           ' 保存零件属性
    ''' <summary>
    ''' Holds values keyed by property name. m_colAttr holds the same names without keys and in the
    ''' same order, so GetValue can find a value by position. Both must always be added to and
    ''' cleared together.
    ''' </summary>
    Private m_colValue As New Collection          ' 保存零件的值
    Private m_colAttr As New Collection
    ''' <summary>
    ''' Configuration object shared by every CheckPart and CheckGroup call. It is only read when
    ''' m_bCfg is set, so Cfg must be assigned before IsCfg is turned on.
    ''' </summary>
    Private m_objCfg As BRL.Configuration.ConfigurationCondition
    Private m_bCfg As Boolean
    ''' <summary>
    ''' Date mode. When set, and no positive version is requested, GetProperty and SubPart2 choose
    ''' revisions by comparing them with m_strDate instead of by release state.
    ''' </summary>
    Private m_bDate As Boolean
    ''' <summary>
    ''' Date text from CfgDate. CheckVer parses it with CDate, and SubPart2 embeds it in a cdate()
    ''' call in SQL, so it must be a date string both can read.
    ''' </summary>
    Private m_strDate As String
    Private m_superId As String
    Private m_superName As String
    Private m_superVer As Integer
    ''' <summary>
    ''' Chooses how GetDoc reports a linked document's version: the version stored on the link, or
    ''' the newer of that and the document's current revision.
    ''' </summary>
    Private m_bDocDate As Boolean = False
    Private m_strEffectTime As String
    Private m_evvovoObjectId As String
    Private m_strVerCreateTime As String
    Private m_strPartCreateTime As String
    Private m_strCreater As String
    ''' <summary>
    ''' View bitmask, 1 by default. Several queries drop their view filter when it is 0, and the
    ''' bitwise test used by SubPart, SubPart2 and SubGroup accepts every row when it is 0.
    ''' </summary>
    Private m_viewType As Integer = 1
    ''' <summary>
    ''' Returns the same field as the ViewType property.
    ''' </summary>
    Public Function GetViewType() As Integer
        Return m_viewType
    End Function

    ReadOnly Property Creater() As String
        Get
            Return m_strCreater
        End Get
    End Property

    ReadOnly Property EffectTime() As String
        Get
            Return m_strEffectTime
        End Get
    End Property

    ReadOnly Property VerCreateTime() As String
        Get
            Return m_strVerCreateTime
        End Get
    End Property

    ReadOnly Property PartCreateTime() As String
        Get
            Return m_strPartCreateTime
        End Get
    End Property

    Property BDocDate() As Boolean
        Get
            Return m_bDocDate
        End Get
        Set(ByVal Value As Boolean)
            m_bDocDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Sets the date compared against revision create times in GetProperty and effect times in
    ''' SubPart2. It only takes effect while BDate is true.
    ''' </summary>
    WriteOnly Property CfgDate() As String
        Set(ByVal Value As String)
            m_strDate = Value
        End Set
    End Property
    WriteOnly Property BDate() As Boolean
        Set(ByVal Value As Boolean)
            m_bDate = Value
        End Set
    End Property
    WriteOnly Property IsCfg() As Boolean
        Set(ByVal Value As Boolean)
            m_bCfg = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigns the configuration object that CheckPart and CheckGroup reset and query. SubPart and
    ''' SubGroup hand the same object to every child.
    ''' </summary>
    WriteOnly Property Cfg() As Configuration.ConfigurationCondition
        Set(ByVal Value As ConfigurationCondition)
            m_objCfg = Value
        End Set
    End Property
    Property PartID() As String
        Get
            Return (m_partId)
        End Get
        Set(ByVal Value As String)
            m_partId = Value
        End Set
    End Property
    Property Ver() As Integer
        Get
            Return (m_partVer)
        End Get
        Set(ByVal Value As Integer)
            m_partVer = Value
        End Set
    End Property

    ''' <summary>
    ''' 父结点零部件名称(查询零部件清单父子挂接时用到)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property SuperName() As String
        Get
            Return m_superName
        End Get
        Set(ByVal Value As String)
            m_superName = Value
        End Set
    End Property

    Property SuperId() As String
        Get
            Return m_superId
        End Get
        Set(ByVal Value As String)
            m_superId = Value
        End Set
    End Property

    Property SuperVer() As Integer
        Get
            Return m_superVer
        End Get
        Set(ByVal Value As Integer)
            m_superVer = Value
        End Set
    End Property

    Property Remark() As String
        Get
            Return (m_remark)
        End Get
        Set(ByVal Value As String)
            m_remark = Value
        End Set
    End Property
    Property Number() As Double
        Get
            Return (m_number)
        End Get
        Set(ByVal Value As Double)
            m_number = Value
        End Set
    End Property
    ReadOnly Property IsCheckOuted() As Boolean
        Get
            ' Tests bit 0 of the master attributes. For example, attr 3 gives 3 And 1 = 1, so the
            ' part counts as checked out, while attr 2 gives 0, so it does not.
            If (m_attr And &H1) = &H1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ReadOnly Property IsEditable() As Boolean
        Get
            ' Editing needs all three conditions in turn: the part is checked out, it is held by
            ' the current user, and the revision status is neither 0 nor 1.
            If IsCheckOuted = False Then
                Return False
            Else
                ' The holder is read from the values loaded by GetProperty. Both sides are trimmed
                ' and lower-cased, so differences of case or surrounding spaces do not block
                ' editing.
                If Trim(LCase(Me.GetValue("holder").ToString)) <> Trim(LCase(Define.g_PdmSystem.CurUser)) Then
                    Return False
                Else
                    If Me.RevisionStatus = 0 Or Me.RevisionStatus = 1 Then      '版本为试制状态或者为提交标准化请示，则不能编辑版本属性
                        Return False
                    Else
                        Return True
                    End If
                End If
            End If
        End Get
    End Property
    Property PartType() As String
        Get
            Return (m_type)
        End Get
        Set(ByVal Value As String)
            m_type = Value
        End Set
    End Property

    ''' <summary>
    ''' 零部件分类(0 文档， 1 原理图，2 仪表盘)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property PartClass() As Integer
        Get
            Return (m_class)
        End Get
        Set(ByVal Value As Integer)
            m_class = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the raw m_attr bits that IsCheckOuted tests. Setting it changes IsCheckOuted and
    ''' IsEditable at once.
    ''' </summary>
    Property MasterStatus() As Integer
        Get
            Return (m_attr)
        End Get
        Set(ByVal Value As Integer)
            m_attr = Value
        End Set
    End Property
    Property RevisionStatus() As Integer
        Get
            Return (m_status)
        End Get
        Set(ByVal Value As Integer)
            m_status = Value
        End Set
    End Property

    Property PartProperty() As Collection
        Get
            Return (m_colProperty)
        End Get
        Set(ByVal Value As Collection)
            ' Replacing the property list also clears every loaded name and value, so values kept
            ' from an earlier list can never be read against the new one. GetProperty must run
            ' again before GetValue returns anything.
            m_colProperty = Value     '属性名
            ' The count is taken once before the loop, and the first item is removed on each pass,
            ' so the collection ends empty whatever its size.
            Dim nCount As Short = m_colValue.Count
            Dim i As Short
            For i = 1 To nCount
                m_colValue.Remove(1)
            Next
            nCount = m_colAttr.Count
            For i = 1 To nCount
                m_colAttr.Remove(1)
            Next
        End Set
    End Property
    '子零件
    ''' <summary>
    ''' 获得零部件构成列表（零部件BOM信息）
    ''' </summary>
    ''' <param name="sortString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SubPart2(Optional ByVal sortString As String = "") As Collection

        ' Returns one Collection per child row, each holding every result column as a string keyed
        ' by column name. The parent's "id" and "version" must already be loaded by GetProperty,
        ' because Collection.Item throws on a missing key.
        SubPart2 = New Collection
        Dim dsSub As Data.BaseDataSet
        Dim i As Integer
        Dim cAttr As Collection
        Dim nNumber As Double
        Dim curValue As Object
        Dim retValue As Double

        Dim sqlString As String = ""

        ' Without a caller-supplied ORDER BY clause, children come back in their stored serial
        ' order.
        If (Trim(sortString) = "") Then
            sortString = " order by serial asc"
        End If

        ' Date mode: for each child the query takes the highest revision that is not in status 2
        ' and whose effect time is earlier than m_strDate. Children with no such revision drop out
        ' of the join.
        If m_bDate Then        '根据日期设置
            sqlString = "SELECT p.*,m.name as name,m.class,m.attr,m.securitylevel,m.holder,m.ALLCustomProp,v.*,f.folder_id,f.ProductFolderId" & _
                        " " & _
                        " FROM PartToPart p,pmaster m,partrevision v ,prdfolder f,pdmfolder d " & _
                        "Where m.id = d.goodsoid and d.goodsclsid = 'PartMaster'  and int(d.containerid) = f.folder_id and d.isshortcut<>1 and m.id = v.id " & _
                        "And  (p.subid = v.id) and (p.superid = '" + SqlStr(CType(m_colValue.Item("id"), String)) + "')  AND (p.superver =" + CStr(CInt(m_colValue.Item("version"))) + ") and" & _
                        " v.version = (select max(pv.version) from partrevision pv  where pv.id = v.id and pv.status <> 2 and pv.effecttime < cdate('" + SqlStr(m_strDate) + "')) AND (p.viewtype = " & CStr(m_viewType) & ") " & sortString
        Else
            ' Without a date, the query joins the highest revision of each child. The folder
            ' tables limit rows to children filed in a product folder that are not shortcuts.
            sqlString = "SELECT p.*,m.name as name,m.class,m.attr,m.securitylevel,m.holder,m.ALLCustomProp,v.*,f.folder_id,f.ProductFolderId " & _
                        " " & _
                        " FROM PartToPart p,pmaster m,partrevision v ,prdfolder f,pdmfolder d " & _
                        "Where m.id = d.goodsoid and d.goodsclsid = 'PartMaster'  and int(d.containerid) = f.folder_id and d.isshortcut<>1 and m.id = v.id " & _
                        "And  (p.subid = v.id) and (p.superid = '" + SqlStr(CType(m_colValue.Item("id"), String)) + "')  AND (p.superver =" + CStr(CInt(m_colValue.Item("version"))) + ") and v.version = (select max(pv.version) from partrevision pv  where pv.id = v.id)  AND (p.viewtype = " & CStr(m_viewType) & ") " & sortString
        End If

        dsSub = New Data.BaseDataSet("partrevision")
        ' The data set is walked row by row with EOF and MoveNext, so rows can be skipped in the
        ' middle of the loop.
        dsSub.DbSelectFullSql(sqlString)             '记录集过大

        While (dsSub.EOF = False)
            ' Starts from the stored quantity. Configuration may replace it in the row itself, so
            ' the returned collection shows the configured quantity.
            nNumber = CType(dsSub.CurrentDataRow.Item("Number"), Double)
            ' Configuration results: -1 drops the child. -2 or -3 keep the stored quantity unless
            ' that quantity is -1, in which case the child is dropped. Any other value becomes the
            ' quantity.
            If m_bCfg Then
                retValue = CheckPart(CType(dsSub.CurrentDataRow.Item("subId"), String))
                If retValue = -1 Then     '不合格处理
                    GoTo Part_next
                Else
                    If retValue = -2 Or retValue = -3 Then      '附件
                        If nNumber = -1 Then
                            GoTo Part_next
                        Else
                            GoTo Part_conf
                        End If     '附件不能为隐含件 ???
                    End If
                    ' For example, a stored quantity of 2 with a configuration result of 4 is
                    ' written back into the row as 4.
                    nNumber = retValue
Part_conf:
                    dsSub.CurrentDataRow.Item("Number") = nNumber
                End If
            End If

            ' Bitwise view test. With m_viewType 1, a row of view type 3 passes, because 3 And 1 =
            ' 1, and a row of view type 2 fails, because 2 And 1 = 0.
            If (CInt(dsSub.CurrentDataRow.Item("Viewtype")) And m_viewType) = m_viewType Then
                cAttr = New Collection
                ' DBNull becomes an empty string so that each value can be stored as text with
                ' CStr.
                For i = 0 To dsSub.DataSetColumns.Count - 1
                    curValue = dsSub.CurrentDataRow.Item(i)
                    If IsDBNull(curValue) Then
                        curValue = ""
                    End If

                    cAttr.Add(CStr(curValue), dsSub.DataSetColumns.Item(i).ColumnName)
                Next
                SubPart2.Add(cAttr)
            End If
Part_next:
            dsSub.MoveNext()
        End While

    End Function

    ReadOnly Property SubPart(Optional ByVal sortString As String = "") As Collection
        Get
            ' Returns child PDMPart objects, each already loaded through GetProperty, keyed by id
            ' and view type.
            SubPart = New Collection
            Dim subID As String
            Dim colTemp As Collection
            Dim strClsId As String
            Dim remindstr As String
            Dim nNumber As Double
            Dim requestbomNumber As Double
            Dim i As Integer
            Dim pdmObject As ClassProperty
            Dim objSubPart As PDMPart
            Dim retValue As Double
            Dim dsSub As Data.BaseDataSet


            ' An empty sortString reads the plain link rows in serial order. A non-empty one joins
            ' the child's master and revision tables and keeps only links whose child has a
            ' revision in one of three state combinations: attr 0 with status 1, attr 1 with
            ' status 2, or attr 0 with status 16.
            If (Trim(sortString) = "") Then       '用于零部件详细信息中零部件构成列表中
                sortString = " order by serial asc"
                Dim SqlString As String
                ' A view type of 0 drops the view filter and returns links from every view.
                If m_viewType = 0 Then        '主模型
                    SqlString = "select * from parttopart where (superid)='" & SqlStr(CStr(m_colValue.Item("id"))) & "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " " & sortString
                Else
                    SqlString = "select * from parttopart where (superid)='" & SqlStr(CStr(m_colValue.Item("id"))) & "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and viewtype=" & CStr(m_viewType) & " " & sortString
                End If

                dsSub = New Data.BaseDataSet("partrevision")
                dsSub.DbSelectFullSql(SqlString)
            Else       '用于获取零件参考
                Dim SqlString As String
                If m_viewType = 0 Then    '获取原理图
                    SqlString = "SELECT p.* FROM PartToPart p,pmaster m,partrevision v Where m.id = v.id And ((m.attr = 0 And v.Status = 1) Or (m.attr = 1 And v.Status = 2) Or (m.attr = 0 And v.Status = 16)) and  (p.subid = v.id) and (p.superid = '" + SqlStr(CType(m_colValue.Item("id"), String)) + "') AND (p.superver =" + CStr(CInt(m_colValue.Item("version"))) + ") " & sortString
                Else
                    SqlString = "SELECT p.* FROM PartToPart p,pmaster m,partrevision v Where m.id = v.id And ((m.attr = 0 And v.Status = 1) Or (m.attr = 1 And v.Status = 2) Or (m.attr = 0 And v.Status = 16)) and  (p.subid = v.id) and (p.superid = '" + SqlStr(CType(m_colValue.Item("id"), String)) + "') AND (p.superver =" + CStr(CInt(m_colValue.Item("version"))) + ") AND (p.viewtype = " & CStr(m_viewType) & ") " & sortString
                End If

                dsSub = New Data.BaseDataSet("partrevision")
                dsSub.DbSelectFullSql(SqlString)
            End If

            Dim strSqlString As String
            While (dsSub.EOF = False)
                objSubPart = New PDMPart
                objSubPart.PartID = Trim(CStr(dsSub.CurrentDataRow.Item("subId")))
                ' The stored child version is passed on as Ver. A positive value makes the child's
                ' GetProperty load that exact revision, and zero leaves it to choose by state or
                ' date.
                objSubPart.Ver = dsSub.CurrentDataRow.Item("SubVer")
                objSubPart.Remark = CStr(IIf(IsDBNull(dsSub.CurrentDataRow.Item("remark")), "", dsSub.CurrentDataRow.Item("remark")))        '获取零部件构成 备注 
                ' The quantity column is named Number on SQL Server and pdmNumber on other
                ' databases, to match the insert statements in AddSub.
                If AccessDatabase.DatabaseType = "sql" Then     '添加单台用量
                    requestbomNumber = CType(dsSub.CurrentDataRow.Item("Number"), Double)

                Else
                    requestbomNumber = CType(dsSub.CurrentDataRow.Item("pdmNumber"), Double)

                End If
                ' Same configuration codes as SubPart2. -1, or -2/-3 with a stored quantity of -1,
                ' skips the child through the label at the end of the loop.
                If m_bCfg Then
                    retValue = CheckPart(objSubPart.PartID)
                    If retValue = -1 Then     '不合格处理
                        GoTo part_conf
                    Else
                        If retValue = -2 Or retValue = -3 Then      '附件
                            If requestbomNumber = -1 Then
                                GoTo part_conf
                            Else
                                objSubPart.Number = requestbomNumber
                            End If

                        Else
                            objSubPart.Number = retValue
                        End If
                    End If
                Else
                    objSubPart.Number = requestbomNumber
                End If

                colTemp = New Collection

                ' Builds the BOM values the child needs. Only properties whose ClsId is
                ' "parttopart" are read from the link row, and "number" takes the quantity
                ' resolved above rather than the raw column.
                For i = 1 To m_colProperty.Count
                    pdmObject = CType(m_colProperty.Item(i), ClassProperty)
                    strClsId = pdmObject.ClsId
                    remindstr = pdmObject.Name
                    If strClsId = "parttopart" Then
                        If remindstr = "number" Then
                            colTemp.Add(objSubPart.Number, "number")
                        Else
                            colTemp.Add(Trim(IIf(IsDBNull(dsSub.CurrentDataRow.Item(remindstr)), "", dsSub.CurrentDataRow.Item(remindstr).ToString).ToString), remindstr)
                        End If
                    End If
                Next
                ' The child inherits the property list, configuration object and date settings, so
                ' a later SubPart call on it resolves its own children the same way.
                objSubPart.PartProperty = m_colProperty  '添加属性
                objSubPart.Cfg = m_objCfg
                objSubPart.IsCfg = m_bCfg
                objSubPart.BDate = m_bDate
                objSubPart.BDocDate = m_bDocDate
                objSubPart.CfgDate = m_strDate

                ' The key joins id and view type with "^^", so one child linked under two views
                ' gives two entries. A second row with the same child and view type would make
                ' Collection.Add throw on the duplicate key.
                If (CInt(dsSub.CurrentDataRow.Item("Viewtype")) And m_viewType) = m_viewType Then
                    ' Children whose revision GetProperty cannot find, for example when no
                    ' revision matches the release states or the date, are left out.
                    If objSubPart.GetProperty(colTemp) Then     '一个零部件可能存在多个视图
                        objSubPart.ViewType = dsSub.CurrentDataRow.Item("Viewtype")
                        SubPart.Add(objSubPart, objSubPart.PartID & "^^" & CStr(objSubPart.ViewType))      '1.0 返回的集合对象
                    End If
                End If
part_conf:
                dsSub.MoveNext()
            End While
        End Get
    End Property
    '子组
    ReadOnly Property SubGroup() As Collection
        Get
            ' Returns PDMPartGroup objects for this revision's groups, keyed by group name and
            ' view type, with quantities resolved the same way as for parts.
            SubGroup = New Collection
            Dim curName As String
            Dim nNumber As Double
            Dim subGrp As PDMPartGroup
            Dim strsql As String
            Dim dsSub As Data.BaseDataReader


            ' A view type of 0 reads the groups of every view, as used for the structure tree.
            ' Otherwise only the current view is read.
            If (m_viewType = 0) Then        '用于零部件构成树 获取所以子组
                strsql = "select * from parttogroup where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version")))
            Else
                strsql = "select * from parttogroup where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and viewtype=" & CStr(m_viewType)
            End If
            dsSub = New Data.BaseDataReader(strsql)
            Dim retValue As Double
            While dsSub.Read
                ' Each group records this part's loaded id and version as its parent, which
                ' RemoveAllSub and the group's own queries rely on.
                subGrp = New PDMPartGroup
                subGrp.SuperId = m_colValue.Item("id").ToString
                subGrp.SuperVer = CInt(m_colValue.Item("version"))
                If m_bCfg Then
                    ' Groups are checked by their trimmed name, which cfgcondition stores in its
                    ' subid column.
                    retValue = CheckGroup(Trim(dsSub.Item("Name").ToString))        '不需要改变
                    If retValue = -1 Then
                        GoTo group_conf
                    Else
                        If retValue = -2 Or retValue = -3 Then      '附件
                            ' For -2 or -3 results, a group of type 1 is skipped outright. Other
                            ' groups keep their stored quantity unless it is -1.
                            If CInt(dsSub.Item("GroupType")) = 1 Then
                                GoTo group_conf
                            Else
                                If AccessDatabase.DatabaseType = "sql" Then
                                    If CType(dsSub.Item("Number"), Double) = -1 Then
                                        GoTo group_conf
                                    Else
                                        subGrp.Number = CType(dsSub.Item("Number"), Double)
                                    End If
                                Else
                                    If CType(dsSub.Item("pdmNumber"), Double) = -1 Then
                                        GoTo group_conf
                                    Else
                                        subGrp.Number = CType(dsSub.Item("pdmNumber"), Double)
                                    End If
                                End If
                            End If
                        Else
                            subGrp.Number = retValue
                        End If
                    End If
                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        subGrp.Number = CType(dsSub.Item("Number"), Double)
                    Else
                        subGrp.Number = CType(dsSub.Item("pdmNumber"), Double)

                    End If
                End If
                subGrp.Name = Trim(dsSub.Item("Name").ToString)
                subGrp.GroupType = CInt(dsSub.Item("GroupType"))
                subGrp.PartProperty = m_colProperty
                subGrp.Cfg = m_objCfg
                subGrp.IsCfg = m_bCfg
                subGrp.BDate = m_bDate
                subGrp.BDocDate = m_bDocDate
                subGrp.CfgDate = m_strDate
                ' Same bitwise view test as for parts. The group's ViewType is set to the row's
                ' own value, not to the parent's mask.
                If (CInt(dsSub.Item("Viewtype")) And m_viewType) = m_viewType Then
                    subGrp.ViewType = CInt(dsSub.Item("Viewtype"))
                    SubGroup.Add(subGrp, Trim(subGrp.Name) & "^^" & CStr(subGrp.ViewType))
                End If
group_conf:
            End While
            ' The reader is closed only after the loop has read every row.
            dsSub.Close()
        End Get
    End Property

    Property ViewType() As Integer
        Get
            Return m_viewType
        End Get
        Set(ByVal Value As Integer)
            m_viewType = Value
        End Set
    End Property
    '获取ThitObjectId的值(属性值表中记录的)
    Property EvvovoObjectId() As String
        Get
            Return m_evvovoObjectId
        End Get
        Set(ByVal Value As String)
            m_evvovoObjectId = Value
        End Set
    End Property
    ''' <summary>
    ''' Finds the position of the name in m_colAttr and returns the value at the same position in
    ''' m_colValue. It returns an empty string when the name was not loaded.
    ''' </summary>
    Function GetValue(ByVal value As String) As String
        Dim i As Integer
        GetValue = ""
        For i = 1 To m_colAttr.Count
            If value <> m_colAttr.Item(i).ToString Then Continue For
            GetValue = m_colValue.Item(i).ToString
            Return (GetValue)      ''exit function
        Next
    End Function
    ''' <summary>
    ''' Stores CDbl(v) under the key f in the slot that "number" held. Collection.Remove throws when
    ''' no "number" key exists.
    ''' </summary>
    Sub SetValue(ByVal f As String, ByVal v As Object)
        '先删除属性值
        Dim i As Integer
        ' If "number" is not in m_colAttr, the loop leaves i at Count + 1, and the value is
        ' appended at the end below.
        For i = 1 To m_colAttr.Count
            If (m_colAttr.Item(i).ToString = "number") Then
                Exit For
            End If
        Next
        m_colValue.Remove("number")
        ' Inserting before index i puts the new value where "number" was, because the remove just
        ' above shifted the following items up by one. The names in m_colAttr are left unchanged.
        If i > m_colValue.Count Then
            m_colValue.Add(CDbl(v), f)
        Else
            m_colValue.Add(CDbl(v), f, i)
        End If
    End Sub
    '获取零件属相和值
    ''' <summary>
    ''' 通过零部件BOM信息获取零部件的信息（没有用到零部件属性的值，只是构造了一个只有零部件 id 和version 的对象）
    ''' </summary>
    ''' <param name="colTemp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetProperty(Optional ByVal colTemp As Collection = Nothing) As Boolean
        Dim i As Integer
        Dim remindstr As String
        Dim rsInfo As Data.BaseDataSet
        Dim strClsId As String
        Dim r As System.Data.DataRow
        Dim pdmObject As ClassProperty
        Dim ssql As String
        Dim j As Integer
        Dim bSelect As Boolean

        ' A positive requested version is loaded directly. Otherwise, outside date mode, the
        ' revision in a release state is used. Date mode without a version takes the Else branch.
        If Not m_bDate Or m_partVer > 0 Then
            If m_partVer > 0 Then
                ssql = "select v.name as name,p.class,p.attr,p.securitylevel,p.holder,v.* " & _
                        "from pmaster p " & _
                        " left join partrevision v on (p.id)=(v.id) where p.id='" & SqlStr(m_partId) & "' and v.version=" & m_partVer
            Else
                ' Release states are the same three attr and status pairs that SubPart uses: attr
                ' 0 with status 1 or 16, or attr 1 with status 2. The first matching row is used.
                ssql = "select v.name as name,p.class,p.attr,p.securitylevel,p.holder,v.* " & _
                        "from pmaster as p " & _
                        "left join partrevision as v on (p.id=v.id) where " & _
                        "p.id='" & SqlStr(m_partId) & "' and ((p.attr =0 and v.status=1) or (p.attr=0 and v.status=16) or (p.attr =1 and v.status=2))"
            End If

            rsInfo = New Data.BaseDataSet("partrevision")
            rsInfo.DbSelectFullSql(ssql)

            ' No matching revision returns False and leaves the loaded values untouched.
            If rsInfo.EOF = True Then
                GetProperty = False
                Exit Function
            End If
            r = rsInfo.Tables(0).Rows.Item(0)

        Else '已经签入的规格
            ' Date mode: every revision of the part, newest first, so the first row that qualifies
            ' is the latest one before the configured date.
            ssql = "select v.name as name,p.class,p.attr,p.securitylevel,p.holder,v.* " & _
                    "from pmaster as p " & _
                    "left join partrevision as v on (p.id)=(v.id) where " & _
                    "(p.id)='" & SqlStr(m_partId) & "' order by v.version desc"
            rsInfo = New Data.BaseDataSet("partrevision")
            rsInfo.DbSelectFullSql(ssql)
            If rsInfo.EOF = True Then
                GetProperty = False
                Exit Function
            End If
            '修改:先获取大于等于m_date的最小版本，如果具有此版本，如果取表头，则取这个版本，如果取表体，则
            '外围调用需要判断并只取表体的
            '再获取比m_date小的但最大的一个版本，只获取表头的，不获取表体的
            bSelect = False
            For i = 0 To rsInfo.RecordCount - 1
                r = rsInfo.Tables(0).Rows.Item(i)
                ' Because And binds tighter than Or, a row qualifies when its status is not 2, or
                ' when it is 2 and held by the current user.
                If (CType(r.Item("Status"), Short) <> 2) Or (CType(r.Item("Status"), Short) = 2) And Trim(r.Item("holder").ToString) = Define.g_PdmSystem.CurUser Then      '不取自己检出的版本
                    ' For example, with versions 3, 2 and 1 where only 2 and 1 were created before
                    ' the configured date, the loop stops at version 2.
                    If (CheckVer(CType(r.Item("createTime"), Date)) = True) Then
                        bSelect = True          '找到合适版本
                        Exit For
                    End If
                End If
            Next

            ' No revision created before the date means the part did not exist yet at that date,
            ' so False is returned.
            If bSelect = False Then
                GetProperty = False
                Exit Function
            End If
        End If

        ' The count is read once, and the first item of both parallel collections is removed on
        ' each pass, so both are emptied together before reloading.
        For i = 1 To m_colValue.Count     '根据子件个数循环(日期版本)
            m_colValue.Remove(1)     '清空
            m_colAttr.Remove(1)
        Next

        For i = 1 To m_colProperty.Count         '根据零部件属性数量
            pdmObject = CType(m_colProperty.Item(i), ClassProperty)
            ' Without a BOM collection the part is a root. "number" and "remark" come from its own
            ' fields instead of the database, and only partrevision properties are read from the
            ' row.
            If IsNothing(colTemp) = True Then       '主零件
                If pdmObject.Name = "number" Then
                    m_colValue.Add(m_number, "number")
                    m_colAttr.Add("number")
                    GoTo Next_I
                End If
                If pdmObject.Name = "remark" Then
                    m_colValue.Add(m_remark, "remark")
                    m_colAttr.Add("remark")
                    GoTo Next_I
                End If

                strClsId = CType(m_colProperty.Item(i), ClassProperty).ClsId
                remindstr = CType(m_colProperty.Item(i), ClassProperty).Name
                If strClsId = "partrevision" Then
                    m_colValue.Add(Trim(IIf(IsDBNull(r.Item(remindstr)), "", r.Item(remindstr)).ToString), remindstr)      '零件属性
                    m_colAttr.Add(remindstr)
                End If
Next_I:
            Else
                ' For a child, partrevision properties come from the revision row, and parttopart
                ' properties come from the link values that SubPart passed in. colTemp must hold
                ' every parttopart property name, or Item throws.
                strClsId = CType(m_colProperty.Item(i), ClassProperty).ClsId
                remindstr = CType(m_colProperty.Item(i), ClassProperty).Name

                If strClsId = "partrevision" Then
                    m_colValue.Add(Trim(IIf(IsDBNull(r.Item(remindstr)), "", r.Item(remindstr)).ToString), remindstr)
                    m_colAttr.Add(remindstr)
                ElseIf strClsId = "parttopart" Then      '1.0
                    m_colValue.Add(colTemp.Item(remindstr), remindstr)
                    m_colAttr.Add(remindstr)
                End If
            End If
        Next
        '默认的零件属性
        m_partVer = CType(r.Item("version"), Integer)
        ' The row's class, attr and status feed PartClass, IsCheckOuted and IsEditable. The
        ' version assignment just above replaces a zero or negative request with the revision
        ' actually loaded.
        m_class = CType(r.Item("class"), Integer)
        m_attr = CType(r.Item("attr"), Integer)
        m_status = CType(r.Item("status"), Integer)
        m_strCreater = r.Item("creater").ToString

        '添加的时间属性
        m_strEffectTime = Trim(IIf(IsDBNull(r.Item("effecttime")), "", r.Item("effecttime")).ToString)

        m_type = r.Item("type").ToString
        m_evvovoObjectId = CType(r.Item("EvvovoObjectId"), String)

        m_strVerCreateTime = Trim(IIf(IsDBNull(r.Item("createtime")), "", r.Item("createtime")).ToString)

        ' The part's own creation time is taken from its first revision. It stays empty when
        ' version 1 is not found.
        ssql = "select createtime from partrevision  where id='" & SqlStr(m_partId) & "' and version=1"
        rsInfo = New Data.BaseDataSet("partrevision")
        rsInfo.DbSelectFullSql(ssql)
        If Not rsInfo.EOF Then
            m_strPartCreateTime = Trim(IIf(IsDBNull(rsInfo.Tables(0).Rows(0).Item("createtime")), "", rsInfo.Tables(0).Rows(0).Item("createtime")).ToString)
        Else
            m_strPartCreateTime = ""
        End If
        GetProperty = True
    End Function

    ''' <summary>
    ''' Deletes the link to one child and its configuration rows for this revision. A viewType of 0
    ''' deletes them in every view, any other value only in that view. The parent version is read
    ''' through GetValue, so it must be loaded.
    ''' </summary>
    Sub RemoveSubPart(ByVal partId As String, Optional ByVal viewType As Integer = 1)
        Dim sqlString As String
        If viewType = 0 Then      '删除零件构成树
            ' SQL Server compares ids directly. Other databases compare upper-cased text, so id
            ' case does not matter there.
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(CInt(GetValue("version"))) & " and subid='" & SqlStr(partId) & "'"
            Else
                sqlString = "delete from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(CInt(GetValue("version"))) & " and upper(subid)='" & SqlStr(UCase(partId)) & "'"
            End If
            ' The link row and its cfgcondition rows are deleted as two separate statements, one
            ' after the other.
            AccessDatabase.ExecuteNonQuery(sqlString)
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from cfgcondition where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(CInt(GetValue("version"))) & " and subid='" & SqlStr(partId) & "'"
            Else
                sqlString = "delete from cfgcondition where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(CInt(GetValue("version"))) & " and upper(subid)='" & SqlStr(UCase(partId)) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(sqlString)
        Else
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from parttopart where  superid='" + SqlStr(m_partId) + "' and superver=" + CStr(CInt(GetValue("version"))) & _
                " and subid='" & SqlStr(partId) & "' and (viewtype=" & viewType & ")"
            Else
                sqlString = "delete from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(CInt(GetValue("version"))) & _
                " and upper(subid)='" & SqlStr(UCase(partId)) & "' and (viewtype=" & viewType & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlString)
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from cfgcondition  where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(CInt(GetValue("version"))) & _
                " and subid='" & SqlStr(partId) & "' and (viewtype=" & viewType & ")"
            Else
                sqlString = "delete from cfgcondition  where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(CInt(GetValue("version"))) & _
                " and upper(subid)='" & SqlStr(UCase(partId)) & "' and (viewtype=" & viewType & ")"
            End If

            AccessDatabase.ExecuteNonQuery(sqlString)
        End If

    End Sub

    ''' <summary>
    ''' Removes one group link and its configuration rows for this revision. With view type 0 the
    ''' WHERE clause has no view filter, so they go from every view.
    ''' </summary>
    Sub RemoveSubGroup(ByVal objGroup As PDMPartGroup)
        Dim sqlString As String
        Dim viewType As Integer
        ' The group is first switched to this part's view and told to remove all its own children,
        ' so that its contents are cleared before the link to it is deleted.
        objGroup.ViewType = m_viewType
        objGroup.RemoveAllSub()

        viewType = m_viewType
        ' View 0 ends the method here. The statements after this If add a view filter for any
        ' other view.
        If m_viewType = 0 Then      '删除零件构成树
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from parttogroup where superid='" + SqlStr(m_colValue.Item("id").ToString) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and name='" & SqlStr(objGroup.Name) & "'"
            Else
                sqlString = "delete from parttogroup where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and upper(name)='" & SqlStr(UCase(objGroup.Name)) & "'"
            End If

            AccessDatabase.ExecuteNonQuery(sqlString)
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "delete from cfgcondition where superid='" + SqlStr(m_colValue.Item("id").ToString) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and subid='" & SqlStr(objGroup.Name) & "'"
            Else
                sqlString = "delete from cfgcondition where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and upper(subid)='" & SqlStr(UCase(objGroup.Name)) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(sqlString)
            Exit Sub
        End If

        If AccessDatabase.DatabaseType = "sql" Then     '对master视图
            sqlString = "delete from parttogroup where superid='" + SqlStr(m_colValue.Item("id").ToString) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and name='" & SqlStr(objGroup.Name) & "' and (viewtype=" & viewType & ")"
        Else
            sqlString = "delete from parttogroup where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and upper(name)='" & SqlStr(UCase(objGroup.Name)) & "' and (viewtype=" & viewType & ")"
        End If
        AccessDatabase.ExecuteNonQuery(sqlString)
        If AccessDatabase.DatabaseType = "sql" Then     '对master视图
            sqlString = "delete from cfgcondition where superid='" + SqlStr(m_colValue.Item("id").ToString) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and subid='" & SqlStr(objGroup.Name) & "' and (viewtype=" & viewType & ")"
        Else
            sqlString = "delete from cfgcondition where upper(superid)='" + SqlStr(UCase(m_colValue.Item("id").ToString)) + "' and superver=" + CStr(CInt(m_colValue.Item("version"))) & " and upper(subid)='" & SqlStr(UCase(objGroup.Name)) & "' and (viewtype=" & viewType & ")"
        End If

        AccessDatabase.ExecuteNonQuery(sqlString)
    End Sub

    ''' <summary>
    ''' Lists the documents linked to this revision in the current view, as PDMPartDoc objects with
    ''' id, creator, version, name, type and object id.
    ''' </summary>
    Function GetDoc() As Collection
        GetDoc = New Collection
        Dim objDoc As PDMPartDoc
        Dim sqlstring As String
        Dim rs As Data.BaseDataReader

        If AccessDatabase.DatabaseType = "sql" Then
            sqlstring = "select parttodoc.*, pdmdocmaster.* from parttodoc,pdmdocmaster where " & _
                        "parttodoc.partid='" + SqlStr(m_partId) + "' and parttodoc.partversion=" + CStr(CInt(GetValue("version"))) & " and parttodoc.docid=pdmdocmaster.oid and (parttodoc.viewtype=" & m_viewType & ")"
        Else
            sqlstring = "select parttodoc.*, pdmdocmaster.* from parttodoc,pdmdocmaster where " & _
                         "upper(parttodoc.partid)='" + SqlStr(UCase(m_partId)) + "' and parttodoc.partversion=" + CStr(CInt(GetValue("version"))) & " and upper(parttodoc.docid)=upper(pdmdocmaster.oid) and (parttodoc.viewtype=" & m_viewType & ")"
        End If

        rs = New Data.BaseDataReader(sqlstring)
        While rs.Read
            objDoc = New PDMPartDoc
            objDoc.SetValue("docid", Trim(rs.Item("docID").ToString))
            objDoc.SetValue("doccreater", Trim(IIf(IsDBNull(rs.Item("creater")), "", rs.Item("creater")).ToString))
            ' In document-date mode the version stored on the link is used. Otherwise the newer of
            ' the link and the document's current revision is used: DocVersion 2 with curRevision
            ' 4 gives 4, and DocVersion 5 with curRevision 3 gives 5.
            If m_bDocDate Then
                objDoc.SetValue("docversion", Trim(rs.Item("DocVersion").ToString))
            Else
                'VersionCtrl
                If CType(rs.Item("curRevision"), Integer) < CType(rs.Item("DocVersion"), Integer) Then
                    objDoc.SetValue("docversion", Trim(rs.Item("DocVersion").ToString))
                Else
                    objDoc.SetValue("docversion", Trim(rs.Item("curRevision").ToString))
                End If
            End If
            objDoc.SetValue("docname", Trim(IIf(IsDBNull(rs.Item("name")), "", rs.Item("name")).ToString))
            objDoc.SetValue("typename", Trim(IIf(IsDBNull(rs.Item("doctype")), "", rs.Item("doctype")).ToString))
            objDoc.SetValue("EvvovoObjectId", Trim(IIf(IsDBNull(rs.Item("EvvovoObjectId")), "", rs.Item("EvvovoObjectId")).ToString))
            GetDoc.Add(objDoc)
        End While
        rs.Close()

    End Function

    ''' <summary>
    ''' iType 0 links a child part, and 1 or 2 link a group. Other values write nothing and still
    ''' return True. A link that already exists in the given view raises an exception instead of
    ''' returning False.
    ''' </summary>
    Function AddSub(ByVal iType As Integer, ByVal subId As String, ByVal subVer As Integer, ByVal fNumber As Double, ByVal remark As String, Optional ByVal serialNoSet As Integer = 0, Optional ByVal viewType As Integer = 1) As Boolean
        Dim rs As Data.BaseDataReader
        Dim sqlString As String
        Dim nSerialNo As Integer
        If (iType = 0) Then
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "select superid,viewtype,number from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver)) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(viewType)
            Else
                sqlString = "select superid,viewtype,pdmnumber from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver)) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(viewType)
            End If

            rs = New Data.BaseDataReader(sqlString)
            ' Duplicate check per child and view. When serialNoSet is given, the existing link is
            ' renumbered before the exception, and that update has no view filter, so it changes
            ' the link in every view.
            If rs.HasRows = True Then
                rs.Close()
                If serialNoSet <> 0 Then        '改变顺序
                    AccessDatabase.ExecuteNonQuery("update parttopart set serial=" & CStr(serialNoSet) _
                    & " where superid='" & SqlStr(m_partId) & "' and superver=" + (CStr(Ver)) & " and subid='" & SqlStr(subId) & "'")
                End If
                Throw New System.Exception(ResourceComm.GetResourceInfo("M_LSon") & " [ " & subId & " ] " & ResourceComm.GetResourceInfo("M_alreadyexist") & "。")
            End If
            rs.Close()

            ' Serial rule: if the previous parent version held this child in this view, its serial
            ' is reused. Otherwise the serial is one more than the highest in this version and
            ' view, or 1 if there are none. For example, a highest serial of 7 gives 8.
            If serialNoSet = 0 Then
                If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                    sqlString = "select serial from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver - 1)) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(viewType)
                Else
                    sqlString = "select serial from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver - 1)) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(viewType)
                End If

                rs = New Data.BaseDataReader(sqlString)

                If rs.Read Then     '最大的一个
                    nSerialNo = CInt(rs.Item("serial"))
                    rs.Close()
                Else
                    rs.Close()
                    If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                        sqlString = "select serial from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver)) & " and viewtype=" & CStr(viewType) & " order by serial desc"
                    Else
                        sqlString = "select serial from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver)) & " and viewtype=" & CStr(viewType) & " order by serial desc"
                    End If

                    rs = New Data.BaseDataReader(sqlString)

                    If rs.Read Then     '最大的一个
                        nSerialNo = CInt(rs.Item("serial")) + 1
                    Else
                        nSerialNo = 1
                    End If
                    rs.Close()
                End If
            Else
                nSerialNo = serialNoSet
            End If
            ' Columns and values are assembled in two steps. The view type is appended last, after
            ' the branch, so both database forms share it.
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "insert into parttopart(superid,superver,subid,subver,[number],remark,serial,viewtype) values('" + SqlStr(m_partId) + "'," + CStr(Ver) & _
                            ",'" + SqlStr(subId) + "'," + CStr(subVer) + "," + CStr(fNumber) + ",'" + SqlStr(remark) + "'," + CStr(nSerialNo)
            Else
                sqlString = "insert into parttopart(superid,superver,subid,subver,pdmnumber,remark,serial,viewtype) values('" + SqlStr(m_partId) + "'," + CStr(Ver) & _
                           ",'" + SqlStr(subId) + "'," + CStr(subVer) + "," + CStr(fNumber) + ",'" + SqlStr(remark) + "'," + CStr(nSerialNo)
            End If

            sqlString = sqlString & "," & CStr(viewType) & ")"

            AccessDatabase.ExecuteNonQuery(sqlString)

        ElseIf (iType = 1 Or iType = 2) Then
            ' Groups use the same duplicate check, but fail without renumbering. Their serial is
            ' always the highest in this version and view plus one, or 1.
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "select superid,viewtype,number from parttogroup where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver)) & " and name='" & SqlStr(subId) & "' and viewtype=" & CStr(viewType)
            Else
                sqlString = "select superid,viewtype,pdmnumber from parttogroup where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver)) & " and upper(name)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(viewType)
            End If


            rs = New Data.BaseDataReader(sqlString)
            If rs.HasRows = True Then
                rs.Close()
                Throw New System.Exception(ResourceComm.GetResourceInfo("M_LSon") & " [ " & subId & " ] " & ResourceComm.GetResourceInfo("M_alreadyexist") & "。")
            End If
            rs.Close()

            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                sqlString = "select serial from parttogroup where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver)) & " and viewtype=" & CStr(viewType) & " order by serial desc"
            Else
                sqlString = "select serial from parttogroup where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver)) & " and viewtype=" & CStr(viewType) & " order by serial desc"
            End If
            rs = New Data.BaseDataReader(sqlString)

            If rs.Read Then     '最大的一个
                nSerialNo = CInt(rs.Item("serial")) + 1
            Else
                nSerialNo = 1
            End If
            rs.Close()
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                ' The stored group type is iType - 1, so iType 1 becomes type 0 and iType 2
                ' becomes type 1, the type SubGroup skips for configuration codes -2 and -3.
                sqlString = "insert into parttogroup(superid,superver,name,[number],grouptype,remark,serial,viewtype) values('" + SqlStr(m_partId) + "'," + CStr(Ver) & ",'" + SqlStr(subId) & "'," & (fNumber) & "," & CStr(iType - 1) & ",'" & SqlStr(remark) + "'," & CStr(nSerialNo)
            Else
                sqlString = "insert into parttogroup(superid,superver,name,pdmnumber,grouptype,remark,serial,viewtype) values('" + SqlStr(m_partId) + "'," + CStr(Ver) & ",'" + SqlStr(subId) & "'," & (fNumber) & "," & CStr(iType - 1) & ",'" & SqlStr(remark) + "'," & CStr(nSerialNo)
            End If
            sqlString = sqlString & "," & CStr(viewType) & ")"

            AccessDatabase.ExecuteNonQuery(sqlString)

        End If
        ' Reached only when no exception was raised.
        AddSub = True
    End Function

    '检查零的日期版本
    'out true 求出来的版本
    '     false 不需要的
    Private Function CheckVer(ByVal setDate As Date) As Boolean
        ' Returns True only when the revision's create time is strictly earlier than the
        ' configured date. A create time equal to the date does not qualify.
        Dim configDate As Date
        configDate = CDate(m_strDate)
        If configDate > setDate Then
            CheckVer = True
        Else
            CheckVer = False
        End If
    End Function
    '检查零件配置与否
    Private Function CheckPart(ByVal id As String) As Double
        ' Re-aims the shared configuration object at this parent revision, the given child and the
        ' current view, then returns its quantity code: -1 exclude, -2 or -3 keep the stored
        ' quantity, any other value is the quantity.
        m_objCfg.iType = 0
        m_objCfg.PartID = Me.m_partId
        m_objCfg.SuperVer = CInt(GetValue("version"))
        m_objCfg.SubPartId = id
        m_objCfg.Viewtype = m_viewType
        CheckPart = m_objCfg.Getpartnumber()
    End Function

    '检查组配置与否
    Private Function CheckGroup(ByVal id As String) As Double
        ' Identical to CheckPart, with the group name passed as the sub id. The object's fields
        ' keep the values of the last check made.
        m_objCfg.iType = 0
        m_objCfg.PartID = Me.m_partId
        m_objCfg.SuperVer = CInt(GetValue("version"))
        m_objCfg.SubPartId = id
        m_objCfg.Viewtype = m_viewType
        CheckGroup = m_objCfg.Getpartnumber()
    End Function

    ''' <summary>
    ''' Deletes one document link for this revision in the current view. The revision number comes
    ''' from the loaded "version" value.
    ''' </summary>
    Sub DelDoc(ByVal strId As String, ByVal strVer As String)
        Dim sqlString As String

        If AccessDatabase.DatabaseType = "sql" Then
            sqlString = "delete from parttodoc where partid='" + SqlStr(m_partId) + "' and partversion=" + (CStr(CInt(GetValue("version")))) & " and docid='" & SqlStr(strId) & "' and viewtype=" & CStr(m_viewType)
        Else
            sqlString = "delete from parttodoc where upper(partid)='" + SqlStr(UCase(m_partId)) + "' and partversion=" + (CStr(CInt(GetValue("version")))) & " and upper(docid)='" & SqlStr(UCase(strId)) & "' and viewtype=" & CStr(m_viewType)
        End If

        AccessDatabase.ExecuteNonQuery(sqlString)
    End Sub

    ''' <summary>
    ''' Deletes every document link for this revision in the current view.
    ''' </summary>
    Sub DelDoc()
        Dim sqlString As String


        If AccessDatabase.DatabaseType = "sql" Then
            sqlString = "delete from parttodoc where partid='" + SqlStr(m_partId) + "' and partversion= '" + (CStr(CInt(GetValue("version")))) & "' and viewtype=" & CStr(m_viewType)
        Else
            sqlString = "delete from parttodoc where upper(partid)='" + SqlStr(UCase(m_partId)) + "' and partversion= '" + (CStr(CInt(GetValue("version")))) & "' and viewtype=" & CStr(m_viewType)
        End If

        AccessDatabase.ExecuteNonQuery(sqlString)
    End Sub

    ''' <summary>
    ''' Returns the next free serial for a child part, looking across all views of this revision:
    ''' the highest serial plus one, or 1 when there are no links.
    ''' </summary>
    Function GetSerialNo() As Integer
        Dim obj As Object
        Dim sqlString As String

        If AccessDatabase.DatabaseType = "sql" Then     '对master视图
            sqlString = "select serial from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + (CStr(Ver)) & " order by serial desc"
        Else
            sqlString = "select serial from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + (CStr(Ver)) & " order by serial desc"
        End If

        ' ExecuteScalar takes the first column of the first row. The query sorts descending, so
        ' that is the highest serial.
        obj = AccessDatabase.ExecuteScalar(CommandType.Text, sqlString)
        If IsNothing(obj) = False Then
            GetSerialNo = CInt(obj) + 1
        Else
            GetSerialNo = 1
        End If
    End Function
    ''' <summary>
    ''' Links a child in the current view with extra parttopart columns given as parallel name and
    ''' value collections. The child is then copied into the automatic views of the current view
    ''' when views are enabled. It returns False only when the link already exists and bUpdateExist
    ''' is off.
    ''' </summary>
    Function AddSubWithViewType(ByVal subId As String, ByVal subVer As Integer, ByVal fNumber As Double, _
        ByVal colAttr As Collection, ByVal colAttrValue As Collection, Optional ByVal serialNoSet As Integer = 0, Optional ByVal bUpdateExist As Boolean = False) As Boolean
        Dim rs As Data.BaseDataReader
        Dim sqlString As String
        Dim nSerialNo As Integer
        Dim i As Integer
        Dim viewType As Integer
        Dim strAttr As String = ""
        Dim colViewtype As Collection

        viewType = m_viewType
        If AccessDatabase.DatabaseType = "sql" Then     '对master视图
            sqlString = "select superid from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(m_viewType)
        Else
            sqlString = "select superid from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(m_partVer) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(m_viewType)
        End If
        rs = New Data.BaseDataReader(sqlString)
        ' An existing link is updated in place when bUpdateExist is set. Each extra column is
        ' written as quoted text, followed by the quantity.
        If rs.HasRows = True Then     '可以处理成更新操作(不需要弹出提示框)
            rs.Close()
            If bUpdateExist Then
                'VB 的Update指令和SQL的关键字有重复
                sqlString = "update parttopart set "

                ' Every item in colAttr is paired by position with colAttrValue, so both
                ' collections must have the same length.
                If colAttr IsNot Nothing Then
                    For i = 1 To colAttr.Count
                        sqlString = sqlString & CStr(colAttr.Item(i)) & "='" & SqlStr(CStr(colAttrValue.Item(i))) & "',"
                    Next
                End If
                If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                    sqlString = sqlString & "[number]=" & CStr(fNumber) & " where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(m_viewType)
                Else
                    sqlString = sqlString & "pdmnumber=" & CStr(fNumber) & " where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(m_viewType)
                End If
                AccessDatabase.ExecuteNonQuery(sqlString)
                AddSubWithViewType = True
            Else
                rs.Close()
                ' Without bUpdateExist the user is told the child already exists, and nothing is
                ' written.
                MsgBox(ResourceComm.GetResourceInfo("M_LSon") & ResourceComm.GetResourceInfo("M_alreadyexist"), MsgBoxStyle.Information)
                AddSubWithViewType = False
                Exit Function
            End If
        Else
            rs.Close()
            ' Same serial rule as AddSub: reuse the child's serial from the previous parent
            ' version, else the highest in this version and view plus one, else 1.
            If serialNoSet = 0 Then
                If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                    sqlString = "select serial from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer - 1) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(viewType)
                Else
                    sqlString = "select serial from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(m_partVer - 1) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(viewType)
                End If

                rs = New Data.BaseDataReader(sqlString)
                If rs.Read Then     '最大的一个
                    nSerialNo = CInt(rs.Item("serial"))
                    rs.Close()
                Else
                    rs.Close()
                    If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                        sqlString = "select serial from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and viewtype=" & CStr(viewType) & " order by serial desc"
                    Else
                        sqlString = "select serial from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(m_partVer) & " and viewtype=" & CStr(viewType) & " order by serial desc"
                    End If


                    rs = New Data.BaseDataReader(sqlString)
                    If rs.Read Then     '最大的一个
                        nSerialNo = CInt(rs.Item("serial")) + 1
                    Else
                        nSerialNo = 1
                    End If
                    rs.Close()
                End If
            Else
                nSerialNo = serialNoSet
            End If
            If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                ' The column list starts with the fixed columns and ends with a comma, so the
                ' extra column names can follow directly.
                sqlString = "insert into parttopart(superid,superver,subid,subver,[number],serial,viewtype,"
            Else
                sqlString = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial,viewtype,"
            End If

            If colAttr IsNot Nothing Then
                For i = 1 To colAttr.Count
                    strAttr = strAttr & colAttr.Item(i).ToString & ","
                Next
            End If
            sqlString = sqlString & strAttr
            ' Drops the final comma, which remains whether or not extra columns were added.
            If Right(sqlString, 1) = "," Then
                sqlString = Left(sqlString, Len(sqlString) - 1)
            End If
            ' The child version is written as 0. SubPart then leaves the child's GetProperty to
            ' choose its revision by release state or date.
            sqlString = sqlString & ") values ('" & SqlStr(m_partId) & "'," & CStr(m_partVer) _
                        & ",'" & SqlStr(subId) & "'," & "0," & CStr(fNumber) & "," & CStr(nSerialNo) & "," & CStr(m_viewType) & ","
            ' Values are added in the same order as the column names. The trailing comma is cut
            ' off below before the closing parenthesis.
            If colAttr IsNot Nothing Then
                For i = 1 To colAttrValue.Count
                    sqlString = sqlString & "'" & SqlStr(colAttrValue.Item(i).ToString) & "',"
                Next
            End If
            sqlString = Left(sqlString, Len(sqlString) - 1)

            sqlString = sqlString & ")"
            AccessDatabase.ExecuteNonQuery(sqlString)
            ' When views are enabled, each automatic view of the current view that lacks this
            ' child receives a copy of the row just inserted.
            If Define.g_FunctionConfig.HasView = True Then      '自动配视图
                colViewtype = Define.g_View.GetAutoViewtypeCol1(m_viewType)
                For i = 1 To colViewtype.Count
                    If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                        sqlString = "select superid from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(CInt(colViewtype.Item(i)))
                    Else
                        sqlString = "select superid from parttopart where upper(superid)='" + SqlStr(UCase(m_partId)) + "' and superver=" + CStr(m_partVer) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and viewtype=" & CStr(CInt(colViewtype.Item(i)))
                    End If
                    rs = New Data.BaseDataReader(sqlString)
                    If rs.HasRows = False Then
                        rs.Close()

                        If AccessDatabase.DatabaseType = "sql" Then     '对master视图
                            ' strAttr already ends with a comma, so the extra columns fall between
                            ' serial and viewtype in both the column list and the SELECT. The
                            ' target view number is selected as a constant.
                            sqlString = "insert into parttopart(superid,superver,subid,subver,[number],serial," & strAttr & "viewtype) select superid,superver,subid,subver,[number],serial," & strAttr & CStr(CInt(colViewtype.Item(i)))
                        Else
                            sqlString = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial," & strAttr & "viewtype) select superid,superver,subid,subver,pdmnumber,serial," & strAttr & CStr(CInt(colViewtype.Item(i)))
                        End If

                        ' The source of the copy is the row just inserted in the current view.
                        sqlString = sqlString & " from parttopart where superid='" + SqlStr(m_partId) + "' and superver=" + CStr(m_partVer) & " and subid='" & SqlStr(subId) & "' and viewtype=" & CStr(m_viewType)

                        AccessDatabase.ExecuteNonQuery(sqlString)
                    Else
                        rs.Close()
                    End If
                Next
            End If
            AddSubWithViewType = True
        End If

    End Function

    ''' <summary>
    ''' Reads the quantity, remark and serial of one child link into the ByRef arguments. If no link
    ''' exists, the arguments keep the values they came in with.
    ''' </summary>
    Sub GetStructureValue(ByVal subId As String, ByVal viewType As Integer, ByRef number As Integer, ByRef remark As String, ByRef serial As Integer)
        Dim rs As Data.BaseDataReader
        Dim sqlString As String

        If AccessDatabase.DatabaseType = "sql" Then
            sqlString = "select number,remark,serial from parttopart where superid='" + SqlStr(Me.PartID) + "' and superver=" + CStr(Me.Ver) & " and subid='" & SqlStr(subId) & "' and (viewtype=" & CStr(viewType) & ")"
        Else
            sqlString = "select pdmnumber,remark,serial from parttopart where upper(superid)='" + SqlStr(UCase(Me.PartID)) + "' and superver=" + CStr(Me.Ver) & " and upper(subid)='" & SqlStr(UCase(subId)) & "' and (viewtype=" & CStr(viewType) & ")"
        End If


        rs = New Data.BaseDataReader(sqlString)
        If rs.Read Then
            If AccessDatabase.DatabaseType = "sql" Then
                ' The quantity passes through CInt, which rounds to the nearest whole number with
                ' ties to even, so 2.5 becomes 2 and 3.5 becomes 4.
                number = CInt(rs.Item("number"))
            Else
                number = CInt(rs.Item("pdmnumber"))
            End If
            remark = CStr(IIf(IsDBNull(rs.Item("remark")), "", rs.Item("remark")))
            serial = CInt(rs.Item("serial"))
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, so a'b becomes a''b.
    ''' Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SqlStr(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
