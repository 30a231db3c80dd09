' Shows a product structure as a lazily loaded WinForms tree. InitTreeView creates one root node
' (product, system document or part) with an empty placeholder child, and each expansion raises
' AfterExpand, which calls TvExpand1 to clear that node and fill it with children fetched for it.
' Every node keeps a string in its Tag such as prt__id__version or grp__superId__superVer__name,
' and TvExpand1 parses that string to decide what to load, so the Tag formats written at creation
' and the parsing on expansion must stay in step. IsCfg, ObjCfg, IsDate, EffectiveDate, ViewType,
' AttrSet and AttrSortSet are read again on every expansion, so they must be assigned before
' InitTreeView. Each expansion also refreshes the counters and current node name that callers read
' afterwards, and with CheckStructure on it appends warnings to StructCheckInfo.
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource

Public Class CustomProductTreeView

    ''' <summary>
    ''' Only the designer setup runs here; the tree stays empty until a caller sets the properties
    ''' below and calls InitTreeView.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '定义图片常量
    Const imageIndexPartNoDoc As Integer = 43
    Const imageIndexPartWithDoc As Integer = 45
    Const imageIndexPartNoDocCheck As Integer = 44
    Const imageIndexPartWithDocCheck As Integer = 42
    Const imageIndexDoc As Integer = 41
    Const imageIndexDocCheck As Integer = 46


#Region "自定义属性"
    ''' <summary>
    ''' Set to True during a structure check when a listed child is checked out; nothing in this
    ''' class sets it back to False, so it reflects every checked expansion since the control was
    ''' created.
    ''' </summary>
    Private m_chkOutBomPrt As Boolean
    Public ReadOnly Property CheckOutBomPart() As Boolean
        Get
            Return m_chkOutBomPrt
        End Get
    End Property
    ''' <summary>
    ''' Gets one line per warning found while CheckStructure is on; expansions only append to it, so
    ''' a caller wanting results for one run must clear it first.
    ''' </summary>
    Private m_structCheckInfo As String
    Public Property StructCheckInfo() As String
        Get
            Return m_structCheckInfo
        End Get
        Set(ByVal Value As String)
            m_structCheckInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, sub-part icons show whether the configuration list includes each child, and
    ''' configuration groups are flattened into their member nodes instead of being shown as group
    ''' nodes.
    ''' </summary>
    Private m_isCfg As Boolean
    Public Property IsCfg() As Boolean
        Get
            Return m_isCfg
        End Get
        Set(ByVal Value As Boolean)
            m_isCfg = Value
        End Set
    End Property

    ''' <summary>
    ''' Handed to every PDMPart and PDMPartGroup built during expansion, together with IsCfg and
    ''' EffectiveDate, so children are resolved under the same configuration as their parent.
    ''' </summary>
    Private m_objCfg As ConfigurationCondition
    Public Property ObjCfg() As ConfigurationCondition
        Get
            Return m_objCfg
        End Get
        Set(ByVal Value As ConfigurationCondition)
            m_objCfg = Value
        End Set
    End Property

    ''' <summary>
    ''' When True the root label shows the part name with a fixed version marker text, and each
    ''' expanded part or group is asked for date-based data through BDate and BDocDate, using
    ''' EffectiveDate.
    ''' </summary>
    Private m_isDate As Boolean
    Public Property IsDate() As Boolean
        Get
            Return m_isDate
        End Get
        Set(ByVal Value As Boolean)
            m_isDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Copied onto every part, group and child created during expansion and passed to GetCfgListNo
    ''' and HasDocs, so the whole tree is built for one view type.
    ''' </summary>
    Private m_viewType As Integer
    Public Property ViewType() As Integer
        Get
            Return m_viewType
        End Get
        Set(ByVal Value As Integer)
            m_viewType = Value
        End Set
    End Property

    ''' <summary>
    ''' InitTreeView builds a system-document root when this is 1 or 2; TvExpand1 expands nothing
    ''' when it is 3.
    ''' </summary>
    Private m_docType As Integer
    Public Property DocType() As Integer
        Get
            Return m_docType
        End Get
        Set(ByVal Value As Integer)
            m_docType = Value
        End Set
    End Property

    ''' <summary>
    ''' Checked first in InitTreeView: when True the root is a product node tagged prd__ProductId,
    ''' whatever DocType holds.
    ''' </summary>
    Private m_isProduct As Boolean
    Public Property IsProduct() As Boolean
        Get
            Return m_isProduct
        End Get
        Set(ByVal Value As Boolean)
            m_isProduct = Value
        End Set
    End Property

    Private m_productId As String
    Public Property ProductId() As String
        Get
            Return m_productId
        End Get
        Set(ByVal Value As String)
            m_productId = Value
        End Set
    End Property

    Private m_productCode As String
    Public Property ProductCode() As String
        Get
            Return m_productCode
        End Get
        Set(ByVal Value As String)
            m_productCode = Value
        End Set
    End Property

    Private m_isCheckbox As Boolean
    Public Property IsCheckbox() As Boolean
        Get
            Return m_isCheckbox
        End Get
        Set(ByVal Value As Boolean)
            m_isCheckbox = Value
        End Set
    End Property

    ''' <summary>
    ''' Label and Tag id of the root when DocType is 1 or 2.
    ''' </summary>
    Private m_docId As String
    Public Property DocId() As String
        Get
            Return m_docId
        End Get
        Set(ByVal Value As String)
            m_docId = Value
        End Set
    End Property


    ''' <summary>
    ''' Passed to parts and groups as CfgDate; it is kept as a string and not parsed here.
    ''' </summary>
    Private m_effectiveDate As String
    Public Property EffectiveDate() As String
        Get
            Return m_effectiveDate
        End Get
        Set(ByVal Value As String)
            m_effectiveDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Root for the default branch of InitTreeView; it must be assigned, with PartID and Ver set,
    ''' before InitTreeView when IsProduct is False and DocType is neither 1 nor 2.
    ''' </summary>
    Private m_rootPart As PDMPart
    Public Property RootPart() As PDMPart
        Get
            Return m_rootPart
        End Get
        Set(ByVal Value As PDMPart)
            m_rootPart = Value
        End Set
    End Property


    ''' <summary>
    ''' When True, each part or group expansion checks its children for zero quantity and for being
    ''' checked out, adding lines to StructCheckInfo.
    ''' </summary>
    Private m_checkStructure As Boolean
    Public Property CheckStructure() As Boolean
        Get
            Return m_checkStructure
        End Get
        Set(ByVal Value As Boolean)
            m_checkStructure = Value
        End Set
    End Property


    ''' <summary>
    ''' Gate for lazy loading: InitTreeView expands the root, and TvExpand1 loads children, only
    ''' when this is True.
    ''' </summary>
    Private m_allowExpand As Boolean
    ''' <summary>
    ''' Sub-part rows of the most recently expanded part node; group expansions do not replace it.
    ''' </summary>
    Private m_curSubPart As Collection
    ''' <summary>
    ''' Until a part node has been expanded the getter returns a new empty Collection without
    ''' storing it, so callers receive an empty set rather than Nothing.
    ''' </summary>
    Public ReadOnly Property CurSubPart() As Collection
        Get
            If m_curSubPart Is Nothing Then
                CurSubPart = New Collection
            Else
                Return m_curSubPart
            End If
        End Get
    End Property


    Public Property AllowExpand() As Boolean
        Get
            Return m_allowExpand
        End Get
        Set(ByVal Value As Boolean)
            m_allowExpand = Value
        End Set
    End Property

    ''' <summary>
    ''' Ordered attribute names whose values are appended, comma separated, to part labels; it must
    ''' be assigned, even if empty, before any part label is built.
    ''' </summary>
    Private m_attrSet As Collection
    Public Property AttrSet() As Collection
        Get
            Return m_attrSet
        End Get
        Set(ByVal Value As Collection)
            m_attrSet = Value
        End Set
    End Property


    ''' <summary>
    ''' Attribute names used to sort sub parts; it must be non-Nothing before a part node is
    ''' expanded, and names whose type is neither parttopart nor partrevision are skipped.
    ''' </summary>
    Private m_attrSortSet As Collection
    Public Property AttrSortSet() As Collection
        Get
            Return m_attrSortSet
        End Get
        Set(ByVal Value As Collection)
            m_attrSortSet = Value
        End Set
    End Property

    Private rootPartVer As Integer

#End Region

    ''' <summary>
    ''' Counter appended to every node Name to keep names distinct; InitTreeView resets it to 0 and
    ''' it is bumped after each node or placeholder is added.
    ''' </summary>
    Private keyOrder As Integer
    ''' <summary>
    ''' Folder of the root part, looked up only on the part branch of InitTreeView. For product or
    ''' system roots it stays Nothing, which VB compares as equal to an empty string, so no sub part
    ''' is coloured blue.
    ''' </summary>
    Private productFolderId As String

    ''' <summary>
    ''' Counts from the latest expansion: sub parts, multi-option groups, function groups and
    ''' documents of the expanded part. Each expansion overwrites them, and group expansions set the
    ''' group and document counts to 0.
    ''' </summary>
    Private m_subPartNum As Integer
    Private m_multiNum As Integer
    Private m_funNum As Integer
    Private m_docNum As Integer

    Public ReadOnly Property SubPartNum() As Integer
        Get
            Return m_subPartNum
        End Get
    End Property

    Public ReadOnly Property MultiNum() As Integer
        Get
            Return m_multiNum
        End Get
    End Property

    Public ReadOnly Property FunNum() As Integer
        Get
            Return m_funNum
        End Get
    End Property

    Public ReadOnly Property DocNum() As Integer
        Get
            Return m_docNum
        End Get
    End Property
    ''' <summary>
    ''' Name of the node most recently expanded: the part name, the group name, or the resource text
    ''' of the document folder.
    ''' </summary>
    Private m_curNodeName As String
    Public ReadOnly Property CurNodeName() As String
        Get
            Return m_curNodeName
        End Get
    End Property

#Region "初始化TreeView"
    ''' <summary>
    ''' Builds the single root node with one empty placeholder child so the tree shows an expand
    ''' glyph before anything is loaded; keyOrder restarts at 0 here.
    ''' </summary>
    Public Sub InitTreeView()
        CheckBoxes = IsCheckbox
        keyOrder = 0
        Dim newNode As System.Windows.Forms.TreeNode
        ' The Tag prefix chosen here (prd, sys or prt) later selects the matching Case in
        ' TvExpand1.
        If IsProduct Then
            newNode = Nodes.Add("prd" & keyOrder, ProductId, 38, 38)
            newNode.Tag = "prd__" & ProductId
        ElseIf DocType = 1 Or DocType = 2 Then


            newNode = Nodes.Add("sys" & keyOrder, DocId, 39, 39)
            newNode.Tag = "sys__" & DocId
        Else
            Dim icoNum As Integer
            Dim objFolder As New PDMFolder
            ' Looked up before any expansion so TvExpand1 can compare each sub part's folder with
            ' the root's.
            productFolderId = objFolder.GetProductFolderId(RootPart.PartID)
            icoNum = GetIcoNum(RootPart, 0)
            ' IIf evaluates both arguments, so GetNodeAttr runs and AttrSet must be set even when
            ' IsDate is True. Example with IsDate False, AttrSet {name, spec} and Ver 3: the label
            ' is the object id followed by ",Bolt,M6,3".
            newNode = Nodes.Add("prt" & keyOrder, IIf(IsDate, RootPart.EvvovoObjectId & "," & RootPart.GetValue("name") & "_当时版本_" & RootPart.Ver, RootPart.EvvovoObjectId & GetNodeAttr(RootPart) & "," & RootPart.Ver).ToString, icoNum, icoNum)
            ' The version is kept in the Tag so expansion reloads exactly this revision.
            newNode.Tag = "prt__" & RootPart.PartID & "__" & RootPart.Ver
        End If
        SelectedNode = newNode
        keyOrder = keyOrder + 1
        ' The placeholder has empty text and no Tag; it exists only to make the root expandable
        ' and is discarded by Nodes.Clear in TvExpand1.
        newNode = newNode.Nodes.Add("tt" & keyOrder, "")
        keyOrder = keyOrder + 1
        ' Expanding the root shows its placeholder. That raises AfterExpand and loads the first
        ' level at once, which removes the placeholder (so it is the root that is expanded: Mono's
        ' EnsureVisible on the placeholder throws once it is gone). Without AllowExpand the root
        ' stays collapsed.
        If AllowExpand Then
            newNode.Parent.Expand()
        End If

    End Sub

    ''' <summary>
    ''' Builds a label suffix with a comma before each AttrSet value read from the part, in AttrSet
    ''' order; AttrSet {name, spec} gives ",Bolt,M6", and an empty AttrSet gives "". Callers then
    ''' append "," and the version.
    ''' </summary>
    Private Function GetNodeAttr(ByRef pdmPart As PDMPart) As String
        Dim nodeAttr As String
        Dim i As Integer

        nodeAttr = ""

        For i = 1 To AttrSet.Count
            nodeAttr = nodeAttr & "," & pdmPart.GetValue(AttrSet(i).ToString)
        Next

        GetNodeAttr = nodeAttr

    End Function

    ''' <summary>
    ''' Same suffix as GetNodeAttr, but read from a row Collection returned by SubPart2 and keyed by
    ''' attribute name, so every AttrSet name must be a key in that row.
    ''' </summary>
    Private Function GetNodeAttr1(ByVal subProperty As Collection) As String
        Dim nodeAttr As String
        Dim i As Integer

        nodeAttr = ""

        For i = 1 To AttrSet.Count
            ' CStr turns a value held as Nothing into an empty segment, so the commas still line
            ' up.
            nodeAttr = nodeAttr & "," & CStr(subProperty(CStr(AttrSet(i))))
        Next

        GetNodeAttr1 = nodeAttr

    End Function

    ''' <summary>
    ''' Picks an image index from three tests: whether the part has documents, whether it is checked
    ''' out with RevisionStatus 2, and, when a parent is given, whether GetCfgListNo lists the part
    ''' under that parent. Without a parent the named constants are used; with one, a positive list
    ''' number selects a different index. Only superPartType 0 assigns anything, so other values
    ''' return 0.
    ''' </summary>
    Private Function GetIcoNum(ByRef currentPart As PDMPart, ByRef superPartType As Integer, Optional ByRef superPart As PDMPart = Nothing) As Integer
        Dim icoNum As Integer
        Dim cfgNo As Integer
        Select Case superPartType
            Case 0
                If currentPart.GetDoc.Count > 0 Then
                    ' VB And on Booleans does not short-circuit, so both IsCheckOuted and
                    ' RevisionStatus are read each time.
                    If currentPart.IsCheckOuted And currentPart.RevisionStatus = 2 Then
                        If Not superPart Is Nothing Then
                            cfgNo = ConfigurationCommFunc.GetCfgListNo(superPart.PartID, superPart.Ver, currentPart.PartID, 0, 0, "")
                            If cfgNo > 0 Then
                                icoNum = 33
                            Else
                                icoNum = 25
                            End If
                        Else
                            icoNum = imageIndexPartWithDocCheck
                        End If
                    Else
                        If Not superPart Is Nothing Then
                            cfgNo = ConfigurationCommFunc.GetCfgListNo(superPart.PartID, superPart.Ver, currentPart.PartID, 0, 0, "")
                            If cfgNo > 0 Then
                                icoNum = 32
                            Else
                                icoNum = 19
                            End If
                        Else
                            icoNum = imageIndexPartWithDoc
                        End If
                    End If
                Else
                    If currentPart.IsCheckOuted And currentPart.RevisionStatus = 2 Then
                        ' The holder is compared with the current user ignoring case; this only
                        ' changes the result when a parent is given (27 versus 30 when unlisted),
                        ' otherwise both paths return imageIndexPartNoDocCheck.
                        If LCase(currentPart.GetValue("holder")) = LCase(Define.g_PdmSystem.CurUser) Then
                            If Not superPart Is Nothing Then
                                cfgNo = ConfigurationCommFunc.GetCfgListNo(superPart.PartID, superPart.Ver, currentPart.PartID, 0, 0, "")
                                If cfgNo > 0 Then
                                    icoNum = 31
                                Else
                                    icoNum = 27
                                End If
                            Else
                                icoNum = imageIndexPartNoDocCheck
                            End If
                        Else
                            If Not superPart Is Nothing Then
                                cfgNo = ConfigurationCommFunc.GetCfgListNo(superPart.PartID, superPart.Ver, currentPart.PartID, 0, 0, "")
                                If cfgNo > 0 Then
                                    icoNum = 31
                                Else
                                    icoNum = 30
                                End If
                            Else
                                icoNum = imageIndexPartNoDocCheck
                            End If
                        End If
                    Else
                        If Not superPart Is Nothing Then
                            cfgNo = ConfigurationCommFunc.GetCfgListNo(superPart.PartID, superPart.Ver, currentPart.PartID, 0, 0, "")
                            If cfgNo > 0 Then
                                icoNum = 30
                            Else
                                icoNum = 1
                            End If
                        Else
                            icoNum = imageIndexPartNoDoc
                        End If
                    End If
                End If
            Case 1
            Case 2
        End Select
        Return icoNum
    End Function

#End Region

#Region "处理操作"
    ''' <summary>
    ''' All loading happens here: every expansion, including the one InitTreeView triggers on the
    ''' root, rebuilds the node's children from scratch through TvExpand1.
    ''' </summary>
    Private Sub CustomProductTreeView_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Me.AfterExpand
        SaveLogToTxt("test", "AfterExpand", "", "", "", "")
        TvExpand1(e.Node)
        SaveLogToTxt("test", "AfterExpand1", "", "", "", "")
    End Sub

    Public Sub TvExpand(ByVal expandNode As System.Windows.Forms.TreeNode)

    End Sub

    ''' <summary>
    ''' Replaces the children of expandNode according to the first three characters of its Tag: prt
    ''' loads a document folder node, sub parts and configuration groups; grp and fun load a group's
    ''' members; fld lists the parent part's document files; sys adds two category nodes. Each new
    ''' expandable node gets an empty placeholder so its own expansion comes back here, and
    ''' collapsing then re-expanding reloads everything.
    ''' </summary>
    Public Sub TvExpand1(ByVal expandNode As System.Windows.Forms.TreeNode)
        ' These exits come before Nodes.Clear, so the placeholder stays and the node still shows
        ' an expand glyph.
        If DocType = 3 Then Exit Sub
        If AllowExpand = False Then Exit Sub
        Dim subParts As Collection

        With expandNode
            Dim subNode As New System.Windows.Forms.TreeNode
            Dim curNode As System.Windows.Forms.TreeNode = expandNode
            ' Earlier children, including the placeholder, are always discarded; new results are
            ' never merged with old ones.
            If .Nodes.Count > 0 Then
                .Nodes.Clear()
            End If
            Dim nodeKey As String = .Tag.ToString
            Dim typeStr As String = Strings.Left(nodeKey, 3)
            Select Case typeStr
                ' A product root loads nothing here, so after the clear above the node is left
                ' empty.
                Case "prd"

                Case "prt"
                    Dim currentPart As New PDMPart
                    ' Example: Tag "prt__A100__3" becomes "A100__3", pos is 5, PartID is "A100"
                    ' and Ver is 3. The split happens at the first "__" after the id's start, and
                    ' CInt throws if the rest is not numeric.
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    Dim pos As Integer = InStr(nodeKey, "__")
                    currentPart.PartID = Strings.Left(nodeKey, pos - 1)
                    currentPart.Ver = CInt(Mid(nodeKey, pos + 2))
                    currentPart.PartProperty = Define.g_GetPartProp
                    currentPart.Cfg = ObjCfg
                    currentPart.IsCfg = IsCfg
                    currentPart.BDate = IsDate
                    currentPart.BDocDate = IsDate
                    currentPart.CfgDate = EffectiveDate
                    ' The root is exempt; every deeper part node needs right code 2 on its
                    ' partmaster for that version. A refused node has already been cleared above,
                    ' so it is left empty.
                    If Not curNode.Parent Is Nothing Then
                        If Not Define.g_RightClass.IfHasObjRight("partmaster", CStr(currentPart.PartID), 2, CStr(currentPart.Ver)) Then
                            MsgBox(ResourceComm.GetResourceInfoReplace("M_NoPerToViewPartStru"), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                    ' Properties are loaded only after the right check; ViewType is set next so
                    ' that SubPart2 and GetDoc below use it.
                    currentPart.GetProperty(Nothing)
                    currentPart.ViewType = ViewType
                    m_curNodeName = currentPart.GetValue("name")

                    ' The document folder node is always the first child of a part; its Tag is
                    ' just fld plus the counter, so its own expansion reads the parent's Tag to
                    ' find the part.
                    subNode = .Nodes.Add("fld" & keyOrder, ResourceComm.GetResourceInfo("C_relateimgdoc"), 10)
                    subNode.SelectedImageIndex = subNode.ImageIndex
                    subNode.Tag = "fld" & keyOrder
                    keyOrder = keyOrder + 1
                    subNode.Nodes.Add("tt" & keyOrder, "")
                    keyOrder = keyOrder + 1

                    Dim OrderAttrBy As String = ""

                    ' Example: AttrSortSet {name, ver} with name of type parttopart and ver of
                    ' type partrevision builds "order by p.name,v.ver,", and the trailing comma is
                    ' then replaced to give "order by p.name,v.ver asc".
                    If AttrSortSet.Count > 0 Then
                        OrderAttrBy = "order by "
                        For sortIndex As Integer = 1 To AttrSortSet.Count
                            If PartCommFunc.CheckPropType(AttrSortSet(sortIndex).ToString) = "parttopart" Then
                                OrderAttrBy = OrderAttrBy & "p." & AttrSortSet(sortIndex).ToString & ","
                            ElseIf PartCommFunc.CheckPropType(AttrSortSet(sortIndex).ToString) = "partrevision" Then
                                OrderAttrBy = OrderAttrBy & "v." & AttrSortSet(sortIndex).ToString & ","
                            End If
                        Next
                        ' If no name matched either type only "order by " remains; it is emptied
                        ' so SubPart2 receives no clause.
                        If Trim(Replace(OrderAttrBy, "order by ", "", 1, -1, CompareMethod.Binary)) <> "" Then
                            OrderAttrBy = Mid(OrderAttrBy, 1, Len(OrderAttrBy) - 1) & " asc"
                        Else
                            OrderAttrBy = ""
                        End If
                        subParts = currentPart.SubPart2(OrderAttrBy)
                    Else
                        subParts = currentPart.SubPart2("")
                    End If
                    ' Stored for CurSubPart before the loop; it is the same Collection iterated
                    ' below.
                    m_curSubPart = subParts

                    m_docNum = currentPart.GetDoc.Count
                    m_subPartNum = subParts.Count
                    m_funNum = 0
                    m_multiNum = 0
                    Dim subId As String
                    Dim version As String
                    Dim evvovoObjectId As String
                    Dim subFolderId As String
                    Dim attr As Integer
                    Dim status As Integer
                    Dim boolHasDocs As Boolean
                    ' Sized from the row count; with zero rows VB creates an empty array and
                    ' AddRange adds nothing. Nodes are built off the tree and added in one
                    ' AddRange inside BeginUpdate and EndUpdate so the tree repaints once.
                    Dim joinNode(subParts.Count - 1) As System.Windows.Forms.TreeNode


                    Dim subIndex As Integer = 1

                    ' Each row is a Collection keyed by field name; subId, version,
                    ' EvvovoObjectId, attr, status and ProductFolderId must be present, and number
                    ' and holder too when CheckStructure is on.
                    For Each subProperty As Collection In subParts

                        subId = CStr(subProperty.Item("subId"))
                        version = CStr(subProperty.Item("version"))
                        evvovoObjectId = CStr(subProperty.Item("EvvovoObjectId"))
                        attr = CInt(subProperty.Item("attr"))
                        status = CInt(subProperty.Item("status"))
                        subFolderId = CType(subProperty.Item("ProductFolderId"), String)

                        If CheckStructure Then
                            ' A quantity of 0 only adds a warning line; the child is still shown.
                            If CInt(subProperty.Item("number")) = 0 Then
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & evvovoObjectId & " ]  " & ResourceComm.GetResourceInfo("M_QanIsZeroCheckQan")
                            End If

                            ' Here checked-out state is bit value 1 of attr, while the icon choice
                            ' below needs attr to equal 1 exactly together with status 2.
                            If (attr And 1) = 1 Then
                                m_chkOutBomPrt = True
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & evvovoObjectId & " ]   " & ResourceComm.GetResourceInfo("M_By") & "  [ " & CStr(subProperty.Item("holder")) & " ]  " & ResourceComm.GetResourceInfo("M_CheckoutPCheck")
                            End If


                        End If

                        joinNode(subIndex - 1) = New System.Windows.Forms.TreeNode(evvovoObjectId & GetNodeAttr1(subProperty) & "," & version)

                        joinNode(subIndex - 1).Name = ("prt" & keyOrder)

                        boolHasDocs = PartCommFunc.HasDocs(subId, CInt(version), ViewType)
                        ' Example: with IsCfg, a listed child that has documents, attr 1 and
                        ' status 2 gets 33; the same child when not listed gets 25.
                        If IsCfg Then
                            If ConfigurationCommFunc.GetCfgListNo(currentPart.PartID, currentPart.Ver, subId, ViewType, 0, "") > 0 Then
                                If boolHasDocs Then
                                    joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, 33, 32)
                                Else
                                    joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, 31, 30)
                                End If
                            Else
                                If boolHasDocs Then
                                    joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, 25, 19)
                                Else
                                    joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, 27, 1)
                                End If
                            End If
                        Else
                            If boolHasDocs Then
                                joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, imageIndexPartWithDocCheck, imageIndexPartWithDoc)
                            Else
                                joinNode(subIndex - 1).ImageIndex = IIf(attr = 1 And status = 2, imageIndexPartNoDocCheck, imageIndexPartNoDoc)
                            End If
                        End If
                        ' Blue marks a sub part stored in a folder other than the root's product
                        ' folder.
                        If productFolderId <> "" And subFolderId <> productFolderId Then
                            joinNode(subIndex - 1).ForeColor = System.Drawing.Color.Blue
                        End If

                        ' Written in the same prt__id__version form parsed above, so expanding
                        ' this child follows the same path.
                        joinNode(subIndex - 1).Tag = ("prt__" & subId & "__" & version)
                        joinNode(subIndex - 1).SelectedImageIndex = joinNode(subIndex - 1).ImageIndex

                        keyOrder = keyOrder + 1
                        joinNode(subIndex - 1).Nodes.Add("tt" & keyOrder, "")
                        keyOrder = keyOrder + 1

                        subIndex = subIndex + 1

                    Next subProperty

                    BeginUpdate()
                    expandNode.Nodes.AddRange(joinNode)
                    EndUpdate()

                    ' Groups come after the sub parts and only when configuration is enabled.
                    ' Without IsCfg each group becomes a grp node (GroupType 0) or fun node
                    ' (GroupType 1), counted in MultiNum or FunNum, with the icon chosen by
                    ' whether GetCfgListNo lists the group, using kind 2 for grp and 0 for fun.
                    If Define.g_FunctionConfig.HasConfigure Then
                        If Not IsCfg Then
                            For Each pdmGroup As PDMPartGroup In currentPart.SubGroup
                                If pdmGroup.GroupType = 0 Then
                                    m_multiNum = m_multiNum + 1
                                    If ConfigurationCommFunc.GetCfgListNo(currentPart.PartID, currentPart.Ver, pdmGroup.Name, ViewType, 2, "") > 0 Then
                                        subNode = .Nodes.Add("grp" & keyOrder, pdmGroup.Name, 35, 35)
                                    Else
                                        subNode = .Nodes.Add("grp" & keyOrder, pdmGroup.Name, 6, 6)
                                    End If
                                    ' Packs the owning part id, its version and the group name;
                                    ' the grp and fun cases split these back apart, taking the
                                    ' name as everything after the second "__".
                                    subNode.Tag = "grp__" & pdmGroup.SuperId & "__" & pdmGroup.SuperVer & "__" & pdmGroup.Name
                                    keyOrder = keyOrder + 1
                                    subNode.Nodes.Add("tt" & keyOrder, "")
                                    keyOrder = keyOrder + 1
                                ElseIf pdmGroup.GroupType = 1 Then
                                    m_funNum = m_funNum + 1
                                    If ConfigurationCommFunc.GetCfgListNo(currentPart.PartID, currentPart.Ver, pdmGroup.Name, ViewType, 0, "") > 0 Then
                                        subNode = .Nodes.Add("fun" & keyOrder, pdmGroup.Name, 34, 34)
                                    Else
                                        subNode = .Nodes.Add("fun" & keyOrder, pdmGroup.Name, 9, 9)
                                    End If
                                    subNode.Tag = "fun__" & pdmGroup.SuperId & "__" & pdmGroup.SuperVer & "__" & pdmGroup.Name
                                    keyOrder = keyOrder + 1
                                    subNode.Nodes.Add("tt" & keyOrder, "")
                                    keyOrder = keyOrder + 1
                                End If
                            Next
                        Else
                            ' With IsCfg groups are flattened: a GroupType 0 group with exactly
                            ' one member shows that member directly, with no members shows
                            ' nothing, and with more shows a grp node; other group types show all
                            ' members directly. MultiNum and FunNum stay 0 on this path.
                            For Each pdmGroup As PDMPartGroup In currentPart.SubGroup
                                pdmGroup.ViewType = ViewType
                                If pdmGroup.GroupType = 0 Then
                                    subParts = pdmGroup.SubPart
                                    If subParts.Count = 1 Then
                                        For Each childPart As PDMPart In subParts
                                            ' PartClass 0 gets a prt node whose icon depends on
                                            ' documents and on MasterStatus 1 or 3 with
                                            ' RevisionStatus 2; PartClass 1 gets an mti Tag; any
                                            ' other class only shows a message.
                                            If childPart.PartClass = 0 Then
                                                Dim DocCount As Integer = childPart.GetDoc.Count
                                                If DocCount > 0 Then
                                                    ' CInt is needed because IIf returns Object.
                                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 25, 19)))
                                                Else
                                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 27, 1)))
                                                End If
                                                subNode.Tag = "prt__" & childPart.PartID & "__" & childPart.Ver
                                                subNode.SelectedImageIndex = subNode.ImageIndex
                                                keyOrder = keyOrder + 1
                                            ElseIf childPart.PartClass = 1 Then
                                                subNode = .Nodes.Add("fun" & keyOrder, childPart.PartID & "," & childPart.Ver, 12, 12)
                                                subNode.Tag = "mti__" & childPart.PartID & "__" & childPart.Ver
                                                keyOrder = keyOrder + 1
                                            Else
                                                MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart"), MsgBoxStyle.Information)
                                            End If
                                            ' Placeholder so the inlined member can itself be
                                            ' expanded.
                                            subNode.Nodes.Add("tt" & keyOrder, "")
                                            subNode.SelectedImageIndex = subNode.ImageIndex
                                            keyOrder = keyOrder + 1
                                        Next
                                    ElseIf subParts.Count = 0 Then
                                    Else
                                        subNode = .Nodes.Add("grp" & keyOrder, pdmGroup.Name, 6, 6)
                                        subNode.Tag = "grp__" & pdmGroup.SuperId & "__" & pdmGroup.SuperVer & "__" & pdmGroup.Name
                                        keyOrder = keyOrder + 1
                                        subNode.Nodes.Add("tt" & keyOrder, "")
                                        keyOrder = keyOrder + 1
                                    End If
                                Else
                                    subParts = pdmGroup.SubPart
                                    For Each childPart As PDMPart In subParts
                                        childPart.ViewType = ViewType
                                        If childPart.PartClass = 0 Then
                                            Dim DocCount As Integer = childPart.GetDoc.Count
                                            If DocCount > 0 Then
                                                subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 25, 19)))
                                            Else
                                                subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 27, 1)))
                                            End If
                                            subNode.Tag = "prt__" & childPart.PartID & "__" & childPart.Ver
                                            keyOrder = keyOrder + 1
                                        ElseIf childPart.PartClass = 1 Then
                                            subNode = .Nodes.Add("fun" & keyOrder, childPart.PartID & "," & childPart.Ver, 12, 12)
                                            subNode.Tag = "mti__" & childPart.PartID & "__" & childPart.Ver
                                            keyOrder = keyOrder + 1
                                        Else
                                            MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart"), MsgBoxStyle.Information)
                                        End If
                                        subNode.Nodes.Add("tt" & keyOrder, "")
                                        keyOrder = keyOrder + 1
                                    Next
                                End If
                            Next
                        End If
                    End If
                ' Example: Tag "grp__P1__2__Frame" gives SuperId "P1", SuperVer 2 and Name
                ' "Frame"; a name containing "__" stays whole because Mid takes the rest of the
                ' string.
                Case "grp"
                    Dim pdmGroup As New PDMPartGroup
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    Dim pos As Integer = InStr(nodeKey, "__")
                    pdmGroup.SuperId = Strings.Left(nodeKey, pos - 1)
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    pos = InStr(nodeKey, "__")
                    pdmGroup.SuperVer = CInt(Strings.Left(nodeKey, pos - 1))
                    pdmGroup.Name = Mid(nodeKey, pos + 2)
                    pdmGroup.GroupType = 0
                    pdmGroup.PartProperty = Define.g_GetPartProp
                    pdmGroup.Cfg = ObjCfg
                    pdmGroup.IsCfg = IsCfg
                    pdmGroup.BDate = IsDate
                    pdmGroup.BDocDate = IsDate
                    pdmGroup.CfgDate = EffectiveDate
                    pdmGroup.ViewType = ViewType
                    m_curNodeName = pdmGroup.Name
                    ' Group expansions set MultiNum, FunNum and DocNum to 0 and leave CurSubPart
                    ' unchanged.
                    subParts = pdmGroup.SubPart
                    m_subPartNum = subParts.Count
                    m_funNum = 0
                    m_multiNum = 0
                    m_docNum = 0
                    For Each childPart As PDMPart In subParts
                        childPart.ViewType = ViewType
                        If CheckStructure Then
                            If CInt(childPart.GetValue("number")) = 0 Then
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & childPart.PartID & " ]  " & ResourceComm.GetResourceInfo("M_QanIsZeroCheckQan")
                            End If
                            ' Unlike the prt case, checked-out state comes from IsCheckOuted on
                            ' each PDMPart rather than from an attr bit.
                            If childPart.IsCheckOuted Then
                                m_chkOutBomPrt = True
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & childPart.PartID & " ]   " & ResourceComm.GetResourceInfo("M_By") & "  [ " & childPart.GetValue("holder") & " ]  " & ResourceComm.GetResourceInfo("M_CheckoutPCheck")
                            End If
                        End If
                        If childPart.PartClass = 0 Then
                            ' The configuration list is checked against the group's owner part and
                            ' this group name with kind 2; listed members get 32 or 33 (with
                            ' documents) or 30 or 31 (without) instead of 19, 25, 1 or 27.
                            If ConfigurationCommFunc.GetCfgListNo(pdmGroup.SuperId, pdmGroup.SuperVer, childPart.PartID, ViewType, 2, pdmGroup.Name) > 0 Then
                                Dim DocCount As Integer = childPart.GetDoc.Count
                                If DocCount > 0 Then
                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 33, 32)))
                                Else
                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 31, 30)))
                                End If
                            Else
                                Dim DocCount As Integer = childPart.GetDoc.Count
                                If DocCount > 0 Then
                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 25, 19)))
                                Else
                                    subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 27, 1)))
                                End If
                            End If
                            subNode.Tag = "prt__" & childPart.PartID & "__" & childPart.Ver
                            subNode.SelectedImageIndex = subNode.ImageIndex
                            keyOrder = keyOrder + 1
                        ElseIf childPart.PartClass = 1 Then
                            ' The mti prefix has no Case in this Select, so expanding such a node
                            ' clears its placeholder and adds nothing.
                            subNode = .Nodes.Add("mti" & keyOrder, childPart.PartID & "," & childPart.Ver, 12, 12)
                            subNode.Tag = "mti__" & childPart.PartID & "__" & childPart.Ver
                            keyOrder = keyOrder + 1
                        Else
                            MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart"), MsgBoxStyle.Information)
                        End If
                        subNode.Nodes.Add("tt" & keyOrder, "")
                        keyOrder = keyOrder + 1
                    Next
                ' Same parsing and member listing as grp but without the configuration-list icons;
                ' a PartClass 1 member uses the image key "product" instead of an index.
                Case "fun"
                    Dim pdmGroup As New PDMPartGroup
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    Dim pos As Integer = InStr(nodeKey, "__")
                    pdmGroup.SuperId = Strings.Left(nodeKey, pos - 1)
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    pos = InStr(nodeKey, "__")
                    pdmGroup.SuperVer = CInt(Strings.Left(nodeKey, pos - 1))
                    pdmGroup.Name = Mid(nodeKey, pos + 2)
                    pdmGroup.GroupType = 0
                    pdmGroup.PartProperty = Define.g_GetPartProp
                    pdmGroup.Cfg = ObjCfg
                    pdmGroup.IsCfg = IsCfg
                    pdmGroup.BDate = IsDate
                    pdmGroup.BDocDate = IsDate
                    pdmGroup.CfgDate = EffectiveDate
                    pdmGroup.ViewType = ViewType
                    m_curNodeName = pdmGroup.Name
                    subParts = pdmGroup.SubPart
                    m_subPartNum = subParts.Count
                    m_funNum = 0
                    m_multiNum = 0
                    m_docNum = 0
                    For Each childPart As PDMPart In subParts
                        childPart.ViewType = ViewType
                        If CheckStructure Then
                            If CInt(childPart.GetValue("number")) = 0 Then
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & childPart.PartID & " ]  " & ResourceComm.GetResourceInfo("M_QanIsZeroCheckQan")
                            End If
                            If childPart.IsCheckOuted Then
                                m_chkOutBomPrt = True
                                StructCheckInfo = StructCheckInfo & vbCrLf & ResourceComm.GetResourceInfo("l") & " [ " & childPart.PartID & " ]   " & ResourceComm.GetResourceInfo("M_By") & "  [ " & childPart.GetValue("holder") & " ]  " & ResourceComm.GetResourceInfo("M_CheckoutPCheck")
                            End If
                        End If
                        If childPart.PartClass = 0 Then
                            Dim DocCount As Integer = childPart.GetDoc.Count
                            If DocCount > 0 Then
                                subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 25, 19)))
                            Else
                                subNode = .Nodes.Add("prt" & keyOrder, childPart.PartID & GetNodeAttr(childPart) & "," & childPart.Ver, CInt(IIf((childPart.MasterStatus = 1 Or childPart.MasterStatus = 3) And childPart.RevisionStatus = 2, 27, 1)))
                            End If
                            subNode.Tag = "prt__" & childPart.PartID & "__" & childPart.Ver
                            subNode.SelectedImageIndex = subNode.ImageIndex
                            keyOrder = keyOrder + 1
                        ElseIf childPart.PartClass = 1 Then
                            subNode = .Nodes.Add("mti" & keyOrder, childPart.PartID & "," & childPart.Ver, "product", "product")
                            subNode.Tag = "mti__" & childPart.PartID & "__" & childPart.Ver
                            keyOrder = keyOrder + 1
                        Else
                            MsgBox(ResourceComm.GetResourceInfo("M_WrongSubPart"), MsgBoxStyle.Information)
                        End If
                        subNode.Nodes.Add("tt" & keyOrder, "")
                        subNode.SelectedImageIndex = subNode.ImageIndex
                        keyOrder = keyOrder + 1
                    Next

                Case "fld"
                    ' The fld node carries no id itself, so the owning part id and version come
                    ' from its parent's prt Tag, split as in the prt case.
                    m_curNodeName = ResourceComm.GetResourceInfo("C_relateimgdoc")
                    Dim supNode As System.Windows.Forms.TreeNode = curNode.Parent
                    nodeKey = supNode.Tag.ToString
                    typeStr = Strings.Left(nodeKey, 3)
                    nodeKey = Mid(nodeKey, InStr(nodeKey, "__") + 2)
                    Dim pos As Integer = InStr(nodeKey, "__")
                    ' Each item is a string array of which only indexes 0, 1, 3 and 4 are used,
                    ' for the Tag, label and Name; document nodes get no placeholder, so they stay
                    ' leaves.
                    Dim docFiles As Collection = PartCommFunc.GetPartDocFile(Strings.Left(nodeKey, pos - 1), CInt(Mid(nodeKey, pos + 2)))
                    Dim row As String()
                    For Each row In docFiles
                        subNode = curNode.Nodes.Add("doc__" & row(4) & "__" & keyOrder, row(1) & "," & row(3), 8, 8)
                        subNode.Tag = "doc__" & row(0) & "__" & row(3)
                        keyOrder = keyOrder + 1
                    Next
                Case "sys"
                    ' A system-document root gets two fixed category nodes labelled from
                    ' resources, each with a placeholder; the sdc and spt cases below load
                    ' nothing, so expanding them only removes that placeholder.
                    subNode = .Nodes.Add("sdc" & keyOrder, ResourceComm.GetResourceInfo("M_picturetxt"), 10, 10)
                    subNode.Tag = "sdc__" & ResourceComm.GetResourceInfo("M_picturetxt")

                    keyOrder = keyOrder + 1
                    subNode.Nodes.Add("tt" & keyOrder, "")
                    keyOrder = keyOrder + 1
                    subNode = .Nodes.Add("spt" & keyOrder, ResourceComm.GetResourceInfo("l"), 40, 40)
                    subNode.Tag = "spt__" & ResourceComm.GetResourceInfo("l")

                    keyOrder = keyOrder + 1
                    subNode.Nodes.Add("tt" & keyOrder, "")
                    keyOrder = keyOrder + 1
                Case "sdc"
                Case "spt"
            End Select

        End With
    End Sub
#End Region

End Class
