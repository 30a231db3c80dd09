' Lets the user build a SQL filter for one object class. The class's queryable properties fill
' LvProps, and picking one shows an input control suited to its data type, where compare, logic
' and value conditions are added, edited or deleted in LBoxCondition. Each condition is one column
' of the shared queryText array, and SubitemList mirrors each property's conditions into its
' fourth ListView column as comma-separated text. ManualRecord turns that text back into
' queryText, which is how INI-saved history and free-typed conditions return. CmdQuery_Click joins
' everything into WhereClause: AND between properties, each property's own chain in parentheses,
' plus class-specific version, user and ordering fragments.
Option Explicit On
Imports System.Collections.ObjectModel
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Resource

Partial Friend Class FrmQuery

    ''' <summary>
    ''' Set through Display. When True, CmdQuery_Click only makes sure the clause starts with
    ''' "where". When False, it wraps the clause in WHERE and, for some classes, adds restrictions
    ''' based on the current user.
    ''' </summary>
    Private m_Display As Boolean
    ''' <summary>
    ''' Class id whose properties are listed. FrmQuery_Load reads it, so it must be set before the
    ''' form loads. It also selects the status codes in TransStatusToNum and TransStatusToCN and
    ''' names the INI section ("&lt;ClsID&gt;Query").
    ''' </summary>
    Private m_ClsID As String 'PDM,蓝图,零件,版本
    ''' <summary>
    ''' Result of CmdQuery_Click, read back through WhereClause.
    ''' </summary>
    Private m_WhereClause As String 'PDM,蓝图,零件,版本
    ''' <summary>
    ''' Type code of the property last passed to DatatypeGet: "s" for text, "i" for numeric, "d" for
    ''' datetime. StrquerytextAdd and ManualRecord store it in row 7 of queryText, and
    ''' CmdQuery_Click chooses quoting and lower() handling from it.
    ''' </summary>
    Private dataType As String
    ''' <summary>
    ''' Lookup table filled by InitRetrieveType. Row 1 holds the displayed document type name and
    ''' row 2 its id, at the same column index as the source table, starting at column 1. ReturnType
    ''' scans it up to totalTypeCnt.
    ''' </summary>
    Private subTypes(,) As String
    ''' <summary>
    ''' Upper column bound that ReturnType scans in subTypes. A positive value makes
    ''' InitRetrieveType and InitSubProperty shrink subTypes back to an empty column 0 before
    ''' refilling.
    ''' </summary>
    Private totalTypeCnt As Integer
    ''' <summary>
    ''' Scratch buffer that CmdQuery_Click uses while joining per-property groups. It is emptied
    ''' before and after each build.
    ''' </summary>
    Private m_WhereClausetemp As String
    ''' <summary>
    ''' Prop name (first column text) of the focused LvProps row. Conditions in queryText belong to
    ''' it when their row 8 equals this text.
    ''' </summary>
    Private lvwSelectedItem As String
    ''' <summary>
    ''' Display name (second column) of the focused row.
    ''' </summary>
    Private lvwSubItem As String
    ''' <summary>
    ''' Row last handled by lvPropsClick, so a repeated selection event for the same row is ignored
    ''' and the editor state is not reset.
    ''' </summary>
    Private lastSelectItemText As String
    ''' <summary>
    ''' One column per condition. Rows: 1 connector label shown (blank for a property's first
    ''' condition), 2 operator label shown, 3 value, 4 sequence number within the property as text
    ''' starting at "1", 5 SQL operator, 6 SQL connector, 7 type code, 8 property name. Row 0 is
    ''' only ever cleared. Columns of different properties may interleave; row 4 keeps each
    ''' property's order.
    ''' </summary>
    Private queryText(,) As String
    ''' <summary>
    ''' Only rows 1 to 16 are filled. Column 1 holds the SQL token and column 2 its localized label;
    ''' labels are matched by text to turn combo selections into SQL. Row 0 and column 0 stay empty.
    ''' Several labels share a token; rows 4, 10 and 14 are all "=".
    ''' </summary>
    Private logicEnum(16, 2) As String '第一列逻辑类型，第二列逻辑翻译为中文类型，第三列序号
    ''' <summary>
    ''' 1-based position in LBoxCondition of the condition being edited. It equals the item count
    ''' when the trailing placeholder row is selected. That equality is what makes the handlers call
    ''' StrquerytextAdd instead of StrquerytextEdit.
    ''' </summary>
    Private m_LstNumber As Integer
    ''' <summary>
    ''' Last text seen in CtrlResource's third child control. CtrlresourceTxtValue_TextChanged uses
    ''' it to skip notifications that bring no new text.
    ''' </summary>
    Private ctrlValue As String

    ''' <summary>
    ''' Signature matching LBoxCondition_Click, so LoadListBox can run that handler through
    ''' Control.Invoke after a deletion.
    ''' </summary>
    Private Delegate Sub CallEvent(ByVal sender As Object, ByVal e As System.EventArgs)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        KeyPreview = True
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    '字段
    Friend Property ClsID() As String
        Get
            ' No validation: any string is accepted, and FrmQuery_Load fails into its message box
            ' if the class has no listed properties.
            Return m_ClsID
        End Get
        Set(ByVal Value As String)
            m_ClsID = Value
        End Set
    End Property
    '字段
    Friend Property WhereClause() As String
        Get
            ' Meaningful after CmdQuery_Click has run; the shape of the clause depends on Display.
            Return m_WhereClause
        End Get
        Set(ByVal Value As String)
            m_WhereClause = Value
        End Set
    End Property

    Friend Property Display() As Boolean
        Get
            Return m_Display
        End Get
        Set(ByVal Value As Boolean)
            m_Display = Value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here. The property list must exist and have a focused row before DatatypeGet
    ''' and InitComboBox read its Tag. logicEnum must be filled before InitComboBox shows labels and
    ''' before ReadRecord's ManualRecord maps labels back to SQL. Any failure, such as a class with
    ''' no listed properties making Items(0) throw, ends in a message box and leaves the remaining
    ''' setup undone.
    ''' </summary>
    Private Sub FrmQuery_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myitem As System.Windows.Forms.ListViewItem
        Dim tmpobj As System.Windows.Forms.Control

        '显示本窗体所用的语言
        InitText()
        Try
            ' The third child control of CtrlResource carries the resource value as its Text. Its
            ' changes are routed to CtrlresourceTxtValue_TextChanged, so values entered in the
            ' picker are recorded like TxtValue input.
            tmpobj = CtrlResource.Controls(2)
            AddHandler tmpobj.TextChanged, AddressOf CtrlresourceTxtValue_TextChanged

            LvPropsGetClassProps(LvProps, m_ClsID)
            LvProps.Items(0).Focused = True
            lvwSelectedItem = LvProps.FocusedItem.Text
            lvwSubItem = LvProps.FocusedItem.SubItems(1).Text.Trim
            DatatypeGet()
            ' DtpValue_ValueChanged calls Tag.ToString, so the tag needs a non-null value before
            ' any date change fires.
            DtpValue.Tag = ""

            ' Rows 1 and 2 are the connectors offered in CmbLogic.
            logicEnum(1, 1) = "AND"
            logicEnum(1, 2) = ResourceComm.GetResourceInfo("C_and")
            logicEnum(2, 1) = "OR"
            logicEnum(2, 2) = ResourceComm.GetResourceInfo("C_or")

            ' Rows 3 to 7 are numeric operators, 8 and 9 text matching, 10 and 11 string equality,
            ' and 12 to 16 date comparisons with their own earlier and later labels. InitComboBox
            ' picks one range per data type.
            logicEnum(3, 1) = ">"
            logicEnum(3, 2) = ResourceComm.GetResourceInfo("C_greaterthan")
            logicEnum(4, 1) = "="
            logicEnum(4, 2) = ResourceComm.GetResourceInfo("C_equal")
            logicEnum(5, 1) = "<"
            logicEnum(5, 2) = ResourceComm.GetResourceInfo("C_lessthan")
            logicEnum(6, 1) = ">="
            logicEnum(6, 2) = ResourceComm.GetResourceInfo("C_greathanorequal")
            logicEnum(7, 1) = "<="
            logicEnum(7, 2) = ResourceComm.GetResourceInfo("C_lessthanequalto")
            logicEnum(8, 1) = "LIKE"
            logicEnum(8, 2) = ResourceComm.GetResourceInfo("C_similar")
            logicEnum(9, 1) = "NOT LIKE"
            logicEnum(9, 2) = ResourceComm.GetResourceInfo("C_notsimilar")

            logicEnum(10, 1) = "="
            logicEnum(10, 2) = ResourceComm.GetResourceInfo("C_equal")
            logicEnum(11, 1) = "<>"
            logicEnum(11, 2) = ResourceComm.GetResourceInfo("C_notequal")

            logicEnum(12, 1) = ">"
            logicEnum(12, 2) = ResourceComm.GetResourceInfo("C_late")
            logicEnum(13, 1) = "<"
            logicEnum(13, 2) = ResourceComm.GetResourceInfo("C_early")
            logicEnum(14, 1) = "="
            logicEnum(14, 2) = ResourceComm.GetResourceInfo("C_equal")
            logicEnum(15, 1) = ">="
            logicEnum(15, 2) = ResourceComm.GetResourceInfo("C_notlate")
            logicEnum(16, 1) = "<="
            logicEnum(16, 2) = ResourceComm.GetResourceInfo("C_notearly")

            '初始化comboBox
            InitComboBox()

            'init frmquery
            If Me.Text.Trim = ResourceComm.GetResourceInfoReplace("C_imgdocselect") Or Me.Text.Trim = ResourceComm.GetResourceInfoReplace("C_partselect") Then
                ' The version group only appears when the caption is the document or part
                ' selection title. For pdmdocmaster the all-versions option is disabled, leaving
                ' latest version as the only choice.
                OptLatestVer.Checked = True
                Me.GbVerSelect.Visible = True
                If m_ClsID.ToLower = "pdmdocmaster" Then
                    Me.OptAllVer.Enabled = False
                Else
                    Me.OptAllVer.Enabled = True
                End If
            Else
                ' Other captions hide the group and clear OptLatestVer, so CmdQuery_Click adds no
                ' latest-version filter for them.
                OptLatestVer.Checked = False
                Me.GbVerSelect.Visible = False
            End If
            ' Start on the first row. InitListBox adds the placeholder, then ReadRecord restores
            ' saved condition texts and rebuilds queryText from them.
            m_LstNumber = 1
            InitListBox()
            ReadRecord()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Applies localized captions. The "(&amp;Q)" and "(&amp;E)" suffixes give the query and exit
    ''' buttons Alt+Q and Alt+E access keys.
    ''' </summary>
    Private Sub InitText()
        TabQueryAttribute.Text = ResourceComm.GetResourceInfo("C_selectcondi") '"选择条件"

        ColumnHeader2.Text = ResourceComm.GetResourceInfo("C_propertyname") '字段
        ColumnHeader3.Text = ResourceComm.GetResourceInfo("C_protype") '类型
        ColumnHeader4.Text = ResourceComm.GetResourceInfo("C_selectcondi") '选择条件"

        TabSetQuery.Text = ResourceComm.GetResourceInfo("C_proselecond") '设置选择条件"
        LbRemark.Text = ResourceComm.GetResourceInfo("C_addordelproselcon") '添加或删除属性选择条件
        CmdQuery.Text = ResourceComm.GetResourceInfo("C_select") & "(&Q)" '选择(&Q)
        CmdDelete.Text = ResourceComm.GetResourceInfo("C_delsubcondi") '删除子条件
        CmdExit.Text = ResourceComm.GetResourceInfo("C_exit") & "(&E)" '退出(&E)
        GbVerSelect.Text = ResourceComm.GetResourceInfo("C_reversionselect") '版本选择
        ChkAbandon.Text = ResourceComm.GetResourceInfoReplace("C_obsopart") '含废弃零件
        OptAllVer.Text = ResourceComm.GetResourceInfo("C_allversion") '所有版本
        OptLatestVer.Text = ResourceComm.GetResourceInfo("C_lastestversion") '最新版本

    End Sub

    ''' <summary>
    ''' Saves each property's condition text (fourth column) to FenmeNoConfig.ini in the application
    ''' folder, one key per property name. Blank texts are written too, so a cleared condition is
    ''' also cleared on disk. Any error is ignored, so a failed save does not disturb the query that
    ''' was just built.
    ''' </summary>
    Private Sub WriteRecord()
        Dim strFile As String
        Dim strCode As String
        Dim strRecord As String
        Dim i As Integer

        Try
            ' The INI path is fixed relative to the executable, and ReadRecord uses the same path.
            strFile = My.Application.Info.DirectoryPath.Trim + "\FenmeNoConfig.ini"
            With LvProps
                For i = 0 To .Items.Count - 1
                    If .Items(i).SubItems(3).Text <> "" Then
                        ' Before saving, each connector label surrounded by spaces is rewritten in
                        ' comma form, e.g. "a <or> b" becomes "a,<or>,b", because ManualRecord
                        ' splits on commas only. A replacement is skipped when the comma form
                        ' already appears anywhere in the text.
                        If Not .Items(i).SubItems(3).Text.Contains(ResourceComm.GetResourceInfo("M_yu") + ",") Then
                            .Items(i).SubItems(3).Text = .Items(i).SubItems(3).Text.Replace(ResourceComm.GetResourceInfo("M_yu") + " ", ResourceComm.GetResourceInfo("M_yu") + ",")
                        End If
                        If Not .Items(i).SubItems(3).Text.Contains("," + ResourceComm.GetResourceInfo("C_or") + ",") Then
                            .Items(i).SubItems(3).Text = .Items(i).SubItems(3).Text.Replace(" " + ResourceComm.GetResourceInfo("C_or") + " ", "," + ResourceComm.GetResourceInfo("C_or") + ",")
                        End If
                        If Not .Items(i).SubItems(3).Text.Contains("," + ResourceComm.GetResourceInfo("C_and") + ",") Then
                            .Items(i).SubItems(3).Text = .Items(i).SubItems(3).Text.Replace(" " + ResourceComm.GetResourceInfo("C_and") + " ", "," + ResourceComm.GetResourceInfo("C_and") + ",")
                        End If
                    End If

                    ' One section per class keeps the histories of different classes apart.
                    strCode = m_ClsID.ToString + "Query"
                    strRecord = .Items(i).SubItems(3).Text.ToString
                    PDMDeclare.WritePrivateProfileString(strCode, .Items(i).Text, strRecord, strFile)
                Next
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads each property's saved condition text from the INI file into the fourth column, then
    ''' ManualRecord turns all those texts into queryText. Any exception shows the empty-history
    ''' message instead, and rows already read keep their text.
    ''' </summary>
    Private Sub ReadRecord()
        Dim strFile As String
        Dim strRecord As String
        Dim i As Integer
        Dim tmpPointer As String
        Dim tmpStr As String
        strRecord = ""

        Try
            strFile = My.Application.Info.DirectoryPath.Trim + "\FenmeNoConfig.ini"
            With LvProps
                For i = 0 To .Items.Count - 1
                    ' A 256-character buffer of spaces. The profile call writes the value at its
                    ' start, and the spaces after it mark where the value ends.
                    tmpStr = New String(" "c, 256)
                    PDMDeclare.GetPrivateProfileString(m_ClsID.ToString + "Query", .Items(i).Text.ToString, "", tmpStr, 256, strFile)
                    tmpPointer = New String(Chr(0), 1)
                    ' The text is cut one character before the first double space, so the
                    ' character just before the padding, the terminator written after the value,
                    ' is not kept. A value with no double space after it makes IndexOf return -1,
                    ' and the Substring call throws into the catch.
                    tmpPointer = tmpStr.Substring(0, tmpStr.IndexOf("  ") - 1)
                    ' Results of one character or less count as no saved condition.
                    If tmpPointer.Length > 1 Then
                        LvProps.Items(i).SubItems(3).Text = tmpPointer.ToString
                    Else
                        LvProps.Items(i).SubItems(3).Text = ""
                    End If
                Next
            End With
            ' Runs once after all rows are read, because ManualRecord rebuilds queryText from
            ' every row at once.
            ManualRecord()
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_hisselerecordnull"), MsgBoxStyle.Information) '"历史选择条件记录为空"
        End Try
    End Sub

    ''' <summary>
    ''' A connector only applies from the second condition on. CmbLogic is therefore disabled on the
    ''' first row, or when the list is empty with nothing selected.
    ''' </summary>
    Private Sub InitCmbLogic()
        '成员选项的相关处理
        If LBoxCondition.SelectedIndex = 0 Or (LBoxCondition.SelectedIndex = -1 And LBoxCondition.Items.Count = 0) Then
            CmbLogic.Enabled = False
        Else
            CmbLogic.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Refills CmbLogic and CmbCompare for the focused property and shows the matching value
    ''' control. TxtValue.Tag records the input kind ("int", "string" or "datetime") that the key,
    ''' click and combo handlers branch on. Each combo Text assignment is wrapped in Tag = "init",
    ''' so the SelectedIndexChanged handlers return without recording a condition.
    ''' </summary>
    Private Sub InitComboBox()
        Dim pos As Integer
        Dim readStr As String
        Dim datatypeTmp As String
        Dim numTmp As Integer
        With CmbLogic
            .Items.Clear()
            .Items.Add(logicEnum(1, 2))
            .Items.Add(logicEnum(2, 2))
            .Tag = "init"
            .Text = .Items(0).ToString
            .Tag = ""
        End With
        With LvProps
            ' The item Tag is "<DataType><&&><Attr>", as built in LvPropsGetClassProps. Part 0 is
            ' the type and part 1 the attribute flags. A sized type such as "varchar(50)" is cut
            ' at "(" to "varchar".
            readStr = Split(.FocusedItem.Tag.ToString, "<&&>")(0)
            numTmp = CInt(Split(.FocusedItem.Tag.ToString, "<&&>")(1))
            pos = InStr(1, readStr, "(")
            If pos = 0 Then
                datatypeTmp = LCase(Trim(readStr))
            Else
                datatypeTmp = LCase(Trim(Microsoft.VisualBasic.Left(readStr, pos - 1)))
            End If
        End With
        CmbCompare.Items.Clear()
        ' Like with patterns that have no wildcard characters acts as an equality test here. Types
        ' not listed, such as decimal or date, leave CmbCompare empty and the value control
        ' unchanged.
        Select Case True
            Case datatypeTmp Like "single" _
                Or datatypeTmp Like "int" _
                Or datatypeTmp Like "float"
                CmbCompare.Items.Add(logicEnum(3, 2))
                CmbCompare.Items.Add(logicEnum(4, 2))
                CmbCompare.Items.Add(logicEnum(5, 2))
                CmbCompare.Items.Add(logicEnum(6, 2))
                CmbCompare.Items.Add(logicEnum(7, 2))
                CmbCompare.Tag = "init"
                CmbCompare.Text = CmbCompare.Items(0).ToString
                CmbCompare.Tag = ""

                TxtValue.Tag = "int"

                If TxtValue.Visible = False Then
                    DtpValue.Visible = False
                    CtrlResource.Visible = False
                    TxtValue.Visible = True
                End If
            Case datatypeTmp Like "text"
                CmbCompare.Items.Add(logicEnum(8, 2))
                CmbCompare.Items.Add(logicEnum(9, 2))
                CmbCompare.Tag = "init"
                CmbCompare.Text = CmbCompare.Items(0).ToString
                CmbCompare.Tag = ""

                TxtValue.Tag = "string"

                If TxtValue.Visible = False Then
                    DtpValue.Visible = False
                    TxtValue.Visible = True
                End If
            Case datatypeTmp Like "varchar" _
                Or datatypeTmp Like "char" _
                Or datatypeTmp Like "string"
                ' The opname property gets only LIKE and NOT LIKE, without = and <>.
                If lvwSelectedItem.ToLower.Trim <> "opname" Then
                    CmbCompare.Items.Add(logicEnum(10, 2))
                    CmbCompare.Items.Add(logicEnum(11, 2))
                End If
                CmbCompare.Items.Add(logicEnum(8, 2))
                CmbCompare.Items.Add(logicEnum(9, 2))
                CmbCompare.Tag = "init"
                CmbCompare.Text = CmbCompare.Items(0).ToString
                CmbCompare.Tag = ""

                TxtValue.Tag = "string"

                ' An attribute value of exactly 1024 uses the CtrlResource picker instead of the
                ' text box. Any other value, including one with further bits set, uses TxtValue.
                If numTmp = 1024 Then
                    If CtrlResource.Visible = False Then
                        DtpValue.Visible = False
                        CtrlResource.Visible = True
                        TxtValue.Visible = False
                    End If
                Else
                    If TxtValue.Visible = False Then
                        DtpValue.Visible = False
                        TxtValue.Visible = True
                        CtrlResource.Visible = False
                    End If
                End If
            Case datatypeTmp Like "datetime"
                CmbCompare.Items.Add(logicEnum(12, 2))
                CmbCompare.Items.Add(logicEnum(13, 2))
                CmbCompare.Items.Add(logicEnum(14, 2))
                CmbCompare.Items.Add(logicEnum(15, 2))
                CmbCompare.Items.Add(logicEnum(16, 2))
                CmbCompare.Tag = "init"
                CmbCompare.Text = CmbCompare.Items(0).ToString
                CmbCompare.Tag = ""

                TxtValue.Visible = False
                CtrlResource.Visible = False
                With DtpValue
                    .Visible = True
                    TxtValue.Tag = "datetime"
                End With

        End Select

        ' The 4096 bit is tested as a flag, unlike the exact 1024 test above, so CmdCode shows
        ' whenever that bit is set.
        If (numTmp And 4096) = 4096 Then
            CmdCode.Visible = True
        Else
            CmdCode.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Trims, then strips one opening "(" or "{" and one closing ")" or "}". Example: " (a,b) "
    ''' becomes "a,b", and "((a))" becomes "(a)", since only one layer is removed. InitSubProperty
    ''' calls it only after ruling out a blank default value.
    ''' </summary>
    Private Function FormatDefaultValue(ByVal tmpstr As String) As String
        tmpstr = tmpstr.Trim
        If (Mid(tmpstr, 1, 1) = "(") Or (Mid(tmpstr, 1, 1) = "{") Then
            tmpstr = Mid(tmpstr, 2, Len(tmpstr) - 1)
        End If
        If (Mid(tmpstr, Len(tmpstr), 1) = ")") Or (Mid(tmpstr, Len(tmpstr), 1) = "}") Then
            tmpstr = Mid(tmpstr, 1, Len(tmpstr) - 1)
        End If

        Return tmpstr
    End Function

    ''' <summary>
    ''' Keeps the placeholder row "&lt;new condition&gt;" as the last LBoxCondition item and adds it
    ''' only when missing. Selecting that last row is how a new condition starts, and the
    ''' count-based add-or-edit tests elsewhere depend on it. On an empty list the placeholder is
    ''' also selected. When it was already last, the method returns before touching CmbLogic.
    ''' </summary>
    Private Sub InitListBox()
        If LBoxCondition.Items.Count > 0 Then
            If LBoxCondition.Items(LBoxCondition.Items.Count - 1).ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" Then
                Exit Sub
            Else
                LBoxCondition.Items.Add("<" & ResourceComm.GetResourceInfo("C_newcondition") & ">")
            End If
        Else
            LBoxCondition.Items.Add("<" & ResourceComm.GetResourceInfo("C_newcondition") & ">")
            LBoxCondition.SelectedIndex = 0
        End If
        '成员选项的相关处理
        If LBoxCondition.SelectedIndex = 0 Then
            CmbLogic.Enabled = False
        Else
            CmbLogic.Enabled = True
        End If
    End Sub

    '获得数据类型
    Private Sub DatatypeGet(Optional ByVal i As Integer = -1)
        ' Without an argument the focused row is used; ManualRecord passes each row index instead.
        ' The tag is matched by prefix, so "varchar(50)<&&>..." still gives "s". Any other prefix,
        ' such as decimal or date, leaves dataType at its previous value.
        If i = -1 Then
            With LvProps.FocusedItem
                If .Tag.ToString.StartsWith("varchar") Or .Tag.ToString.StartsWith("char") Or .Tag.ToString.StartsWith("string") Or .Tag.ToString.StartsWith("text") Then
                    dataType = "s"
                ElseIf .Tag.ToString.StartsWith("int") Or .Tag.ToString.StartsWith("single") Or .Tag.ToString.StartsWith("float") Then
                    dataType = "i"
                ElseIf .Tag.ToString.StartsWith("datetime") Then
                    dataType = "d"
                End If
            End With
        Else
            With LvProps.Items(i)
                If .Tag.ToString.StartsWith("varchar") Or .Tag.ToString.StartsWith("char") Or .Tag.ToString.StartsWith("string") Or .Tag.ToString.StartsWith("text") Then
                    dataType = "s"
                ElseIf .Tag.ToString.StartsWith("int") Or .Tag.ToString.StartsWith("single") Or .Tag.ToString.StartsWith("float") Then
                    dataType = "i"
                ElseIf .Tag.ToString.StartsWith("datetime") Then
                    dataType = "d"
                End If
            End With
        End If

    End Sub

    '获取 pdm 对象属性
    Private Sub LvPropsGetClassProps(ByVal propList As ListView, ByVal clsid As String)
        Dim myitem As ListViewItem

        Dim clsPropsGet As New ClassProps
        Dim i As Integer
        i = 0
        Try
            propList.Items.Clear()
            ' The property cursor comes from m_ClsID and is walked with MoveNext until EOF. The
            ' list is cleared first, so repeated calls do not duplicate rows.
            clsPropsGet = ClassDesign.ClassAllProps(m_ClsID)
            While Not clsPropsGet.EOF
                ' A property is listed when none of the bits of 608 are set in Attr, or when Attr
                ' is exactly 2001 or 2002. The one whose name equals the check-out-person label is
                ' skipped; the cursor is advanced before Continue so the loop does not stall on
                ' it.
                If (clsPropsGet.Attr And 608) = 0 Or clsPropsGet.Attr = 2001 Or clsPropsGet.Attr = 2002 Then
                    If clsPropsGet.Name = ResourceComm.GetResourceInfo("C_checkoutper") Then clsPropsGet.MoveNext() : Continue While
                    myitem = propList.Items.Add(clsPropsGet.Prop)
                    myitem.SubItems.Add(clsPropsGet.Name)
                    ' The third column shows a localized type group. decimal is grouped with
                    ' integers here, although DatatypeGet gives it no type code.
                    If clsPropsGet.DataType = "varchar" Or clsPropsGet.DataType = "char" Then
                        myitem.SubItems.Add(ResourceComm.GetResourceInfo("C_character"))
                    ElseIf clsPropsGet.DataType = "int" Or clsPropsGet.DataType = "single" Or clsPropsGet.DataType = "decimal" Then
                        myitem.SubItems.Add(ResourceComm.GetResourceInfo("C_integer"))
                    ElseIf clsPropsGet.DataType = "datetime" Or clsPropsGet.DataType = "datatime" Or clsPropsGet.DataType = "date" Then
                        myitem.SubItems.Add(ResourceComm.GetResourceInfo("C_datetype")) 'date
                    Else
                        myitem.SubItems.Add(ResourceComm.GetResourceInfo("C_other")) 'other
                    End If
                    ' The fourth column starts empty and later holds this property's condition
                    ' text. The item Tag keeps the raw type and attribute for InitComboBox,
                    ' DatatypeGet and lvPropsClick.
                    myitem.SubItems.Add("")
                    myitem.SubItems(3).Tag = "value"
                    myitem.Tag = clsPropsGet.DataType & "<&&>" & clsPropsGet.Attr
                End If
                clsPropsGet.MoveNext()
            End While
            clsPropsGet = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbValue with "&lt;row 1&gt;-&lt;row 2&gt;" entries from GetPrdId, starting at column
    ''' 1. Nothing is added when the call returns False.
    ''' </summary>
    Private Sub GetDataFromProjectId()
        Dim arrPrjID(,) As String
        Dim i As Integer
        Dim ret As Boolean
        Dim proj As New PDMProduct
        ret = proj.GetPrdId(arrPrjID)
        CmbValue.Items.Clear()
        If ret Then
            For i = 1 To UBound(arrPrjID, 2)
                CmbValue.Items.Add(arrPrjID(1, i) & "-" & arrPrjID(2, i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Offers only document types whose class right includes the g_objSelect bit. On Error Resume
    ''' Next keeps the loop going if a step fails.
    ''' </summary>
    Private Sub InitRetrieveType()

        Dim retTypes(,) As String
        Dim i As Integer
        Dim classRight As Integer

        Dim dbName As String
        On Error Resume Next

        CmbValue.Items.Clear()
        ' Resets the table to a single empty column 0. ReDim Preserve below then grows it to each
        ' permitted index, so columns of types without the right stay empty.
        If totalTypeCnt > 0 Then ReDim subTypes(2, 0)
        totalTypeCnt = 0
        retTypes = g_DocType.ColDocType
        For i = 1 To UBound(retTypes, 2)
            classRight = g_RightClass.GetObjClassRight(retTypes(0, i).Trim)
            If (classRight And g_objSelect) = g_objSelect Then
                CmbValue.Items.Add(retTypes(1, i).Trim)
                ReDim Preserve subTypes(2, i)
                subTypes(1, i) = retTypes(1, i).Trim
                subTypes(2, i) = retTypes(0, i).Trim
            End If
        Next
        ' The loop leaves i one past the last column, so totalTypeCnt becomes the last retTypes
        ' column index, counting permitted and skipped types alike.
        totalTypeCnt = i - 1
    End Sub

    ''' <summary>
    ''' Maps a displayed document type name back to its id by scanning subTypes columns 1 to
    ''' totalTypeCnt. The last match wins, and an unknown name gives "".
    ''' </summary>
    Private Function ReturnType(ByVal tmpstr As String) As String
        Dim i As Integer
        Dim tmpType As String
        tmpType = ""
        Try
            For i = 1 To totalTypeCnt
                If subTypes(1, i) = tmpstr Then
                    tmpType = subTypes(2, i)
                End If
            Next i
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
        Return tmpType
    End Function

    ''' <summary>
    ''' Entries read "&lt;row 0&gt;(&lt;row 1&gt;)". For person properties,
    ''' CmbValue_SelectedIndexChanged cuts at "(" so only the first part goes into TxtValue.
    ''' </summary>
    Private Sub InitPersons()
        Dim arrPerson(,) As String
        Dim i As Integer

        CmbValue.Items.Clear()

        arrPerson = g_Person.ColPerson
        For i = 1 To UBound(arrPerson, 2)
            CmbValue.Items.Add(arrPerson(0, i) & "(" & arrPerson(1, i) & ")")
        Next
    End Sub

    ''' <summary>
    ''' Lists only row 1 of GetPrdId's result, unlike GetDataFromProjectId, which also appends row
    ''' 2.
    ''' </summary>
    Private Sub InitProduct()
        Dim arrPrjID(,) As String
        Dim i As Integer
        Dim ret As Boolean
        Dim proj As New PDMProduct
        Try
            ret = proj.GetPrdId(arrPrjID)
            CmbValue.Items.Clear()
            With CmbValue
                If ret Then
                    For i = 1 To UBound(arrPrjID, 2)
                        .Items.Add(arrPrjID(1, i))
                    Next
                End If
            End With
            proj = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Element 0 of the returned array is skipped. If GetWBSId leaves the array Nothing, Length
    ''' throws and the catch shows the message.
    ''' </summary>
    Private Sub InitWbsDict()
        Dim arrPrjDcID() As String
        Dim tmpObj As New PDMWBS
        Dim i As Integer
        arrPrjDcID = Nothing
        Try
            CmbValue.Items.Clear()
            tmpObj.GetWBSId(arrPrjDcID)
            For i = 1 To arrPrjDcID.Length - 1
                CmbValue.Items.Add(arrPrjDcID(i))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the document type ids (row 0), not their display names, and then appends "partmaster".
    ''' </summary>
    Private Sub InitApp()
        Dim arrClsApp(,) As String
        Dim i As Integer
        Try
            CmbValue.Items.Clear()
            arrClsApp = g_DocType.ColDocType
            For i = 1 To UBound(arrClsApp, 2)
                CmbValue.Items.Add(arrClsApp(0, i).Trim)
            Next i
            CmbValue.Items.Add("partmaster")

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Finds property tmpType in the class and sets up the value control from its default value. It
    ''' returns True only when that default became a CmbValue list; False tells the caller to choose
    ''' another control. A blank default shows TxtValue. The 0x400 attribute bit shows CtrlResource
    ''' loaded with the default. AttrValue receives the attribute text once a non-blank default is
    ''' found. On Error Resume Next passes over a failing step instead of ending the search.
    ''' </summary>
    Private Function InitSubProperty(ByVal tmpType As String, ByVal allowFilt As Boolean, Optional ByRef AttrValue As String = "") As Boolean
        Dim sclsProp, PropTmp As ClassProps
        Dim transAttrValue As Integer
        Dim attr_Init As Integer
        Dim attr_Filt As Integer
        Dim retValue As Boolean
        Dim tmparr() As String
        Dim strDisplayValue As String
        Dim strRealValue As String
        Dim i As Integer
        PropTmp = New ClassProps
        On Error Resume Next
        sclsProp = ClassDesign.ClassAllProps(m_ClsID)

        PropTmp = sclsProp
        attr_Init = &H400
        attr_Filt = &H80
        ' A class without properties falls back to the text box.
        If sclsProp.EOF Then
            CmbValue.Visible = False
            DtpValue.Visible = False
            CtrlResource.Visible = False
            TxtValue.Visible = True
            retValue = False
        Else
            While Not sclsProp.EOF
                ' Names are compared lower-cased against tmpType, so callers pass it in lower
                ' case, as SetDataToObj does.
                If sclsProp.Prop.ToLower = tmpType Then
                    If (sclsProp.DefaultValue = Nothing) Or (sclsProp.DefaultValue.Trim = "") Then
                        CmbValue.Visible = False
                        DtpValue.Visible = False
                        CtrlResource.Visible = False
                        TxtValue.Visible = True
                        retValue = False
                        Exit While
                    End If

                    AttrValue = sclsProp.Attr.ToString.Trim

                    transAttrValue = AttrValue
                    If ((transAttrValue And attr_Filt) <> attr_Filt And (transAttrValue And attr_Filt) <> 0 And allowFilt = True) Then
                        CmbValue.Visible = False
                        DtpValue.Visible = False
                        CtrlResource.Visible = False
                        retValue = False
                        TxtValue.Visible = True
                        Exit While
                    End If
                    ' Attribute bit 0x400 (1024) selects the resource picker. Its text is cleared
                    ' and the raw default value is handed over as its Data.
                    If Trim(sclsProp.DefaultValue) <> "" And (transAttrValue And attr_Init) = attr_Init Then
                        TxtValue.Visible = False
                        DtpValue.Visible = False
                        CmbValue.Visible = False
                        CtrlResource.Visible = True
                        CtrlResource.Controls(2).Text = ""
                        CtrlResource.Data = sclsProp.DefaultValue
                        retValue = False
                        Exit While
                    End If
                    ' Otherwise the default value is a list. "(A，B,C)" loses its brackets,
                    ' full-width commas become ",", and the items are added from last to first, so
                    ' CmbValue shows C, B, A. Empty entries are removed.
                    strDisplayValue = FormatDefaultValue(sclsProp.DefaultValue)
                    strDisplayValue = Replace(strDisplayValue, "，", ",")
                    strRealValue = strDisplayValue

                    '初始化
                    TxtValue.Visible = False
                    CtrlResource.Visible = False
                    DtpValue.Visible = False
                    CmbValue.Items.Clear()
                    If totalTypeCnt > 0 Then ReDim subTypes(2, 0)
                    With CmbValue
                        For i = UBound(Split(strRealValue, ",")) To 0 Step -1
                            .Items.Add(Split(strRealValue, ",")(i).Trim)
                        Next
                        .Visible = True
                        .Enabled = True
                        .Items.Remove("")
                    End With
                    totalTypeCnt = i
                    retValue = True
                    Exit While
                End If
                sclsProp.MoveNext()
            End While
        End If

        sclsProp = Nothing
        Return retValue
    End Function

    ''' <summary>
    ''' Chooses the value input for the focused property from its data type and, for text types, its
    ''' name. The options are fixed lists, people, products, WBS entries, document types, object
    ''' kinds, the resource picker, the date control or free text. CmbValue is made visible first,
    ''' and branches hide it when another control fits. lvPropsClick clears CmbValue before calling,
    ''' which matters because several branches only append.
    ''' </summary>
    Private Sub SetDataToObj(ByVal dataType As String, ByVal itemName As String)
        Dim retTypes() As Integer
        Dim i As Integer
        Dim tmpAttr As String
        Try
            CmbValue.Visible = True
            TxtValue.Visible = False
            DtpValue.Visible = False
            dataType = LCase(dataType)
            itemName = LCase(itemName)

            Select Case dataType
                Case "int", "decimal", "single"
                    Select Case itemName
                        ' securitylevel offers the fixed values 1 to 10 and skips the
                        ' default-value lookup.
                        Case "securitylevel"
                            With CmbValue
                                For i = 1 To 10
                                    .Items.Add(i)
                                Next i
                            End With
                            Exit Sub
                    End Select
                    ' A numeric status offers the three localized status names only for
                    ' partrevision. The chosen name is turned into a code by TransStatusToNum when
                    ' the condition is stored.
                    If itemName = "status" Then
                        If m_ClsID = "partrevision" Then
                            CmbValue.Items.Clear()
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("M_effect"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_disuse"))
                        End If
                    Else
                        ' A numeric property with a default-value list uses that list; otherwise
                        ' the text box takes over.
                        If InitSubProperty(itemName, True) = True Then Exit Sub
                        CmbValue.Visible = False
                        DtpValue.Visible = False
                        TxtValue.Visible = True
                        CtrlResource.Visible = False
                    End If
                Case "varchar", "char"
                    Select Case itemName
                        ' createtime is stored as text but picked with the date control.
                        Case "createtime"
                            CmbValue.Visible = False
                            TxtValue.Visible = False
                            CtrlResource.Visible = False
                            DtpValue.Visible = True
                        Case "creator", "actor", "holder", "manager", "creater", "who"
                            InitPersons()
                        Case "product", "productid"
                            InitProduct()
                        Case "wbsdict"
                            InitWbsDict()
                        Case "doctype"
                            InitRetrieveType()
                        Case "subclass"
                            InitSubProperty(itemName, False)
                        Case "classapplicable"
                            InitApp()
                        Case "vicemanager"
                            InitPersons()
                        ' A text status uses the same three names; for classes other than
                        ' partrevision, TransStatusToNum maps them to 8, 1 and 16.
                        Case "status"
                            CmbValue.Items.Clear()
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("M_effect"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_checkout"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_disuse"))
                        Case "state"
                            CmbValue.Items.Clear()
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_alreadyload"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_inorder"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_run"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_cancel"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_pause"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_complete"))
                        ' opobjtype lists the managed objects from InitObj, followed by a fixed
                        ' set of localized object kinds.
                        Case "opobjtype"
                            InitObj()
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_workflow"))
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("M_staff")) '"职员"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("M_org")) '"机构"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_prodcategory")) '"产品类别"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_confdimgrou")) '"配置维群组"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_configstatus")) '"配置状态"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("M_role")) '"角色"
                            CmbValue.Items.Add(ResourceComm.GetResourceInfo("C_template")) '"模板"
                        Case Else
                            ' When no default list was built, the 1024 bit in tmpAttr still
                            ' decides between the resource picker and the text box. An empty
                            ' tmpAttr skips the CInt conversion.
                            If InitSubProperty(itemName, True, tmpAttr) = True Then Exit Sub
                            If (tmpAttr <> "") And ((CInt(tmpAttr) And 1024) = 1024) Then
                                CtrlResource.Visible = True
                            Else
                                TxtValue.Visible = True
                            End If
                    End Select
                Case "datatime", "datetime", "date"
                    ' Date types mark TxtValue as "datetime", so the combo handlers take the value
                    ' from DtpValue.
                    TxtValue.Tag = "datetime"
                    CmbValue.Visible = False
                    DtpValue.Visible = True
                Case Else
                    If InitSubProperty(itemName, True) = True Then Exit Sub
                    CmbValue.Visible = False
                    DtpValue.Visible = False
                    TxtValue.Visible = True
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '选择条件的显示
    Private Sub SelLvProps()
        ' Rebuilds LBoxCondition from the queryText columns of the focused property, in column
        ' order. When no column matches, the list stays empty and lvPropsClick's later InitListBox
        ' call adds the placeholder.
        Dim listLength As Integer
        Dim X As Integer, Y As Integer
        Dim count As Integer
        Dim itemString As String
        Dim allItemString As String
        Try
            '记录所有查询条件
            listLength = UBound(queryText, 2)
            LBoxCondition.Items.Clear()

            For X = 0 To listLength
                If queryText(8, X) = lvwSelectedItem Then
                    count = count + 1
                End If
            Next X

            If count <> 0 Then
                CmbLogic.Enabled = True
                With LBoxCondition
                    allItemString = ""
                    Y = 0
                    For X = 0 To listLength
                        If queryText(8, X) = lvwSelectedItem Then
                            ' Each row reads "  logic  compare  value". A property's first
                            ' condition has a blank connector, which resets the text to four
                            ' spaces of indentation. For status, a one-character stored code is
                            ' shown as its localized name.
                            For count = 1 To 3
                                If Y = 0 Then
                                    If queryText(count, X) = "" Then
                                        allItemString = "    "
                                    End If
                                End If
                                If Me.LvProps.FocusedItem.Text.ToString.Trim.ToLower = "status" And count = 3 Then
                                    If queryText(count, X).Length = 1 Then
                                        allItemString = allItemString + " " + TransStatusToCN(queryText(count, X))
                                    Else
                                        allItemString = allItemString + " " + queryText(count, X)
                                    End If
                                Else
                                    allItemString = allItemString + "  " + queryText(count, X)
                                End If

                            Next count
                        End If
                        ' Only non-blank rows are listed. Y counts them, so only the first row
                        ' gets the indentation.
                        If Trim(allItemString) <> "" Then
                            .Items.Add(allItemString)
                            Y = Y + 1
                            allItemString = ""
                        End If
                    Next X

                    InitListBox() '每执行一次查询语言，判断是否有表格行为空
                End With
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the editor controls into the queryText column holding condition m_LstNumber of the
    ''' focused property, then refreshes the list through LoadListBox. It returns at once when
    ''' m_LstNumber is 0 or 1 and the first row is still the placeholder, as there is nothing to
    ''' edit then. The first condition keeps a blank connector. Values pass through
    ''' TransStatusToNum, which returns the trimmed TxtValue unless the text matches a status label.
    ''' </summary>
    Private Sub StrquerytextEdit()
        Dim X As Integer, Y As Integer
        Try
            If (m_LstNumber = 0 Or m_LstNumber = 1) And LBoxCondition.Items(0).ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" Then Exit Sub
            For X = 0 To UBound(queryText, 2)
                If queryText(4, X) = CStr(m_LstNumber) And queryText(8, X) = lvwSelectedItem Then
                    If CInt(queryText(4, X)) = 1 Then
                        queryText(1, X) = ""
                    ElseIf CInt(queryText(4, X)) > 1 Then
                        queryText(1, X) = CmbLogic.Text
                    End If
                    queryText(2, X) = CmbCompare.Text
                    queryText(3, X) = TransStatusToNum(TxtValue.Text.ToString().Trim)
                    Y = 1
                    ' Labels are mapped back to SQL tokens by text. The connector token is stored
                    ' only while CmbLogic is enabled. Duplicate labels, such as the three C_equal
                    ' rows, all yield the same token.
                    Do While Y <= 16
                        If logicEnum(Y, 2).Trim() = CmbCompare.Text.Trim Then
                            queryText(5, X) = logicEnum(Y, 1)
                        ElseIf logicEnum(Y, 2).Trim() = CmbLogic.Text.Trim Then
                            If CmbLogic.Enabled Then
                                queryText(6, X) = logicEnum(Y, 1)
                            End If
                        End If
                        Y = Y + 1
                    Loop


                End If
            Next X
            LoadListBox()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the action in LBoxCondition.Tag: "add" appends a row, "del" removes the selected
    ''' row, "edit" rewrites row m_LstNumber. Then SubitemList rebuilds the fourth column, row
    ''' m_LstNumber is selected, and after a deletion LBoxCondition_Click runs to load that row. The
    ''' Tag ends as "edit", and InitListBox restores the placeholder. Because StrquerytextAdd uses
    ''' "edit" with m_LstNumber on the placeholder, a new condition overwrites the placeholder row
    ''' and a fresh placeholder is appended.
    ''' </summary>
    Private Sub LoadListBox(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing, Optional ByVal isManual As Boolean = False)
        Dim listLength As Integer
        Dim myItem As CallEvent
        With LBoxCondition
            listLength = UBound(queryText, 2)
            If .Tag.ToString() = "add" Then
                If CmbLogic.Enabled Then
                    .Items.Add("  " + CmbLogic.Text + "  " + CmbCompare.Text + "  " + TxtValue.Text)
                Else
                    .Items.Add("       " + CmbCompare.Text + "  " + TxtValue.Text)
                End If
                m_LstNumber = .Items.Count
            End If
            If .Tag.ToString() = "del" Then
                ' When the first row is removed, the second becomes the first: its first four
                ' characters are replaced by padding before the removal.
                If .SelectedIndex = 0 And .Items.Count > 2 Then
                    .Items(1) = "      " + Mid(.Items(1).ToString, 5)
                End If
                .Items.RemoveAt(.SelectedIndex)
                ' An empty list also empties the value box, so no stale value is shown for the
                ' next condition.
                If .Items.Count = 0 Then
                    TxtValue.Text = ""
                End If
                m_LstNumber = .Items.Count
            End If
            If .Tag.ToString() = "edit" Then
                If CmbLogic.Enabled Then
                    ' m_LstNumber is 1-based, so the ListBox index is one less.
                    .Items(m_LstNumber - 1) = "  " + CmbLogic.Text + "  " + CmbCompare.Text + "  " + TxtValue.Text
                Else
                    .Items(m_LstNumber - 1) = "        " + CmbCompare.Text + "  " + TxtValue.Text
                End If

            End If
            SubitemList(lvwSelectedItem, isManual)
            ' After "del", m_LstNumber equals the new count, so the last row is selected.
            .SelectedIndex = m_LstNumber - 1
            If .Tag.ToString() = "del" Then
                ' Invoke runs LBoxCondition_Click on the list's UI thread with the caller's sender
                ' and args, loading the newly selected condition into the editors.
                myItem = AddressOf LBoxCondition_Click
                LBoxCondition.Invoke(myItem, New Object() {sender, e})
            End If
            .Tag = "edit"
            InitListBox()
        End With
    End Sub

    ''' <summary>
    ''' Stores any pending edit, then turns queryText into WhereClause. For each property with
    ''' condition text, its queryText columns are concatenated in column order into one
    ''' parenthesized group, and groups are joined with AND. The class's property table decides
    ''' whether field names are qualified. Version, user and ordering fragments are then added by
    ''' class, and WriteRecord saves the condition texts. Errors jump to ErrHandler, which restores
    ''' the cursor and reports; WriteRecord is not reached then.
    ''' </summary>
    Private Sub CmdQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdQuery.Click
        Dim counter As Integer, J As Integer
        Dim count As Integer
        Dim i As Integer
        On Error GoTo ErrHandler
        Me.Cursor = Cursors.WaitCursor
        ' Free-typed text still in the overlay is applied first, as if the box had lost focus.
        If TxtManualInput.Visible = True And TxtManualInput.Text <> ResourceComm.GetResourceInfo("M_inputselecond") Then '"请输入选择条件：" Then
            TxtManualInput_Leave(TxtManualInput, New System.EventArgs)
        End If
        Me.Tag = "query"
        ' With the placeholder selected, the controls hold a new condition; otherwise they edit an
        ' existing one.
        If m_LstNumber = LBoxCondition.Items.Count Then
            StrquerytextAdd()
        Else
            StrquerytextEdit()
        End If
        Dim clsType As New ClassDef
        Dim tableName As String
        Dim strRemoteSelect As String
        Dim strCheckOutInfo As String


        ' Looks up the class row by id to get its property table. An unknown class returns before
        ' WhereClause is reset, leaving its previous value.
        clsType.DbSelect("where id='" & m_ClsID & "'")
        If clsType.EOF Then
            Me.Cursor = Cursors.Default
            Exit Sub
        Else
            tableName = clsType.PropTable
        End If
        m_WhereClause = ""
        strCheckOutInfo = ""
        m_WhereClausetemp = ""
        For count = 0 To LvProps.Items.Count - 1
            If LvProps.Items(count).SubItems(3).Text = "" Then
                Continue For
            End If
            For counter = 0 To UBound(queryText, 2)
                ' Columns are read until the first one without a property name.
                If queryText(8, counter) Is Nothing Then
                    Exit For
                End If
                If LCase(queryText(8, counter).Trim) = LCase(LvProps.Items(count).Text.Trim) Then
                    ' Without a property table, field names are used as they are; otherwise they
                    ' are written "table.field".
                    If tableName = "" Then
                        ' Text conditions: a value containing "*" is used with the chosen operator
                        ' as it is. LIKE and NOT LIKE otherwise wrap the value in "*" on both
                        ' sides. Other operators compare the plain value. Databases other than
                        ' "sql" compare lower(field) with the lower-cased value. The connector
                        ' token from row 6 comes first; it is empty for a property's first
                        ' condition.
                        If queryText(7, counter) = "s" Then
                            If queryText(3, counter).Contains("*") Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + queryText(8, counter) + ") " + queryText(5, counter) + " '" + ReplaceApp(queryText(3, counter)) + "' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + queryText(8, counter) + ") " + queryText(5, counter) + " '" + LCase(ReplaceApp(queryText(3, counter))) + "' "
                                End If
                            ElseIf LCase(queryText(5, counter)) = "like" Or LCase(queryText(5, counter)) = "not like" Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + queryText(8, counter) + ") " + queryText(5, counter) + " '*" + ReplaceApp(queryText(3, counter)) + "*' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + queryText(8, counter) + ") " + queryText(5, counter) + " '*" + LCase(ReplaceApp(queryText(3, counter))) + "*' "
                                End If
                            Else
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + queryText(8, counter) + ") " + queryText(5, counter) + " '" + ReplaceApp(queryText(3, counter)) + "' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + queryText(8, counter) + ") " + queryText(5, counter) + " '" + LCase(ReplaceApp(queryText(3, counter))) + "' "
                                End If
                            End If
                        ElseIf queryText(7, counter) = "i" Then
                            ' Numeric values lose one leading "%" and are converted with CType to
                            ' Integer. A number beyond the Integer range raises overflow (error
                            ' 6), and non-numeric text raises a different error; both end in
                            ' ErrHandler.
                            strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " " + queryText(8, counter) + " " + queryText(5, counter) + " " & CType(IIf(Microsoft.VisualBasic.Left(queryText(3, counter), 1) = "%", Mid(queryText(3, counter), 2), queryText(3, counter)), Integer) & " "
                        ElseIf queryText(7, counter) = "d" Then
                            ' Date values are quoted, with embedded quotes doubled. No space is
                            ' put between field and operator.
                            strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " " + queryText(8, counter) + queryText(5, counter) + "'" + queryText(3, counter).ToString.Replace("'", "''") + "'"
                        End If
                    Else
                        ' Same rules as the unqualified branch, with trimmed field names prefixed
                        ' by the table. Example: table doc, field name, LIKE, on a database other
                        ' than "sql", gives " lower(doc.name) LIKE '*<value>*' ", with the value
                        ' lower-cased after ReplaceApp.
                        If queryText(7, counter) = "s" Then
                            If InStr(1, queryText(3, counter), "*") > 0 Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '" + ReplaceApp(queryText(3, counter)) + "' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '" + LCase(ReplaceApp(queryText(3, counter))) + "' "
                                End If
                            ElseIf LCase(queryText(5, counter)) = "like" Or LCase(queryText(5, counter)) = "not like" Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '*" + ReplaceApp(queryText(3, counter)) + "*' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '*" + LCase(ReplaceApp(queryText(3, counter))) + "*' "
                                End If
                            Else
                                If AccessDatabase.DatabaseType = "sql" Then
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " (" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '" + ReplaceApp(queryText(3, counter)) + "' "
                                Else
                                    strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " lower(" + tableName + "." + Trim(queryText(8, counter)) + ") " + queryText(5, counter) + " '" + LCase(ReplaceApp(queryText(3, counter))) + "' "
                                End If
                            End If
                        ElseIf queryText(7, counter) = "i" Then
                            strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " " + tableName + "." + Trim(queryText(8, counter)) + " " + queryText(5, counter) + " " & CType(IIf(Microsoft.VisualBasic.Left(queryText(3, counter), 1) = "%", Mid(queryText(3, counter), 2), queryText(3, counter)), Integer) & " "
                        ElseIf queryText(7, counter) = "d" Then
                            strCheckOutInfo = strCheckOutInfo + queryText(6, counter) + " " + tableName + "." + Trim(queryText(8, counter)) + queryText(5, counter) + "'" + RTrim(queryText(3, counter).ToString).Replace("'", "''") + "'"
                            ' The qualified date literal is forced to end with a closing quote.
                            If Not strCheckOutInfo.EndsWith("'") Then
                                strCheckOutInfo = strCheckOutInfo + "'"
                            End If
                        End If
                    End If
                End If
            Next

            If Trim(strCheckOutInfo) <> "" Then
                ' Groups of different properties are joined with AND, and each group is wrapped as
                ' " (...) ".
                If Trim(m_WhereClausetemp) <> "" And count <= LvProps.Items.Count Then
                    m_WhereClausetemp = m_WhereClausetemp + " AND "
                End If
                m_WhereClausetemp = m_WhereClausetemp + " (" + strCheckOutInfo + ") "
                strCheckOutInfo = ""
            End If
        Next
        ' With no usable condition the clause becomes a LIKE '*' test on the first listed
        ' property, qualified by the table when there is one.
        If Trim(m_WhereClausetemp) = "" Then
            If tableName = "" Then
                m_WhereClausetemp = Trim(LvProps.Items(0).Text) + " LIKE  '*'    "
            Else
                m_WhereClausetemp = tableName + "." + Trim(LvProps.Items(0).Text) + " LIKE  '*'    "
            End If
        End If

        m_WhereClause = m_WhereClausetemp
        m_WhereClausetemp = ""
        ' For partrevision with latest version chosen, a fixed status filter is appended. With
        ' g_ClientConfig.SjVer on and ChkAbandon clear, the status=16 alternative is left out; 16
        ' is the code TransStatusToNum gives the disuse label for this class. Both version choices
        ' sort by partrevision.id.
        If tableName.ToString.Trim.ToLower = "partrevision" Then
            If Me.OptLatestVer.Checked = True Then '最新有效版
                If g_ClientConfig.SjVer Then
                    If ChkAbandon.Checked = True Then
                        m_WhereClause = m_WhereClause + " and ((pmaster.attr=0 and partrevision.status=1) or (pmaster.attr=1 and partrevision.status=2) or (pmaster.attr=0 and partrevision.status=16)) order by partrevision.id"
                    Else
                        m_WhereClause = m_WhereClause + " and ((pmaster.attr=0 and partrevision.status=1) or (pmaster.attr=1 and partrevision.status=2)) order by partrevision.id"
                    End If
                Else
                    m_WhereClause = m_WhereClause + " and ((pmaster.attr=0 and partrevision.status=1) or (pmaster.attr=1 and partrevision.status=2) or (pmaster.attr=0 and partrevision.status=16)) order by partrevision.id"
                End If
            Else '所有版本
                m_WhereClause = m_WhereClause + " order by partrevision.id"
            End If
        ElseIf tableName.ToLower <> "pdmdocmaster" And tableName.ToLower <> "syslog" Then
            If OptLatestVer.Checked Then
                m_WhereClause = m_WhereClause + " and ( " + m_ClsID + ".version = pdmdocmaster.currevision )"
            End If
        End If

        ' ConversionSQL runs on the complete condition text before any WHERE keyword is added.
        m_WhereClause = ConversionSQL(m_WhereClause)
        ' Display mode only makes sure the clause starts with "where"; the user-based restrictions
        ' below apply only when Display is False.
        If m_Display AndAlso Not Trim(m_WhereClause).StartsWith("where") Then
            m_WhereClause = "where " & m_WhereClause
        End If
        ' Workflow tables are sorted newest first, and their remark columns are compared without
        ' lower().
        If tableName.ToLower = "workflowinstances" Or tableName.ToLower = "stepinstances" Then
            m_WhereClause = m_WhereClause + " order by createtime desc"
            m_WhereClause = Replace(m_WhereClause, "lower(workflows.remark)", "workflows.remark")
            m_WhereClause = Replace(m_WhereClause, "lower(workflowinstances.remark)", "workflowinstances.remark")
        End If

        If Not m_Display Then  'True 显示 Flase 查询按钮显示
            ' Without Display the clause gets its own WHERE. prj and doc add limits based on the
            ' current user, unless that user is "sa" in any letter case.
            If m_ClsID.ToLower() = "tsk".ToLower() Then
                m_WhereClause = " WHERE " + m_WhereClause
            ElseIf m_ClsID.ToLower() = "prj".ToLower() Then
                If LCase(g_PdmSystem.CurUser) = "sa" Then
                    m_WhereClause = " WHERE " + m_WhereClause
                Else
                    ' For prj, the creator-or-manager and security-level tests are inserted only
                    ' when the clause ends in ")", and they go inside that last parenthesis.
                    ' Otherwise the clause is wrapped unchanged.
                    If m_WhereClause.Substring(m_WhereClause.Length - 1, 1) = ")" Then
                        m_WhereClause = m_WhereClause.Substring(0, Len(m_WhereClause) - 1)
                        m_WhereClause = m_WhereClause & " AND (Creator = '" & Trim(g_PdmSystem.CurUser) & "' OR Manager = '" & Trim(g_PdmSystem.CurUser) & "')"
                        m_WhereClause = m_WhereClause & " AND (securityLevel <= " & g_PdmSystem.CurUserLevel & ")"
                        m_WhereClause = m_WhereClause + ")"
                    End If
                    m_WhereClause = " WHERE ( " & m_WhereClause & " )"
                End If
            ElseIf m_ClsID.ToLower() = "doc".ToLower() Then
                If LCase(g_PdmSystem.CurUser) = "sa" Then
                    m_WhereClause = " WHERE (" + m_WhereClause + ")"
                Else
                    ' doc users other than sa see only rows at or below their security level that
                    ' they created or whose Status is 8. Outside partrevision, 8 is the code
                    ' TransStatusToNum gives the effective label.
                    m_WhereClause = m_WhereClause & " AND ( (SecurityLevel <= " & g_PdmSystem.CurUserLevel & ") AND (Creator = '" & Trim(g_PdmSystem.CurUser) & "' OR Status = 8)) "
                    m_WhereClause = " WHERE (" + m_WhereClause + ")"
                End If
            Else
                m_WhereClause = " WHERE (" + m_WhereClause + ")"
            End If
        End If

        Me.Cursor = Cursors.Default
        ' Saving happens only after WhereClause is complete.
        WriteRecord()
        clsType = Nothing
        Exit Sub
ErrHandler:
        Me.Cursor = Cursors.Default
        ' Error 6 is the VB overflow error, as raised by the Integer conversion of numeric values
        ' above.
        If Err.Number = 6 Then
            MsgBox(ResourceComm.GetResourceInfo("C_seleconderror") + vbCrLf + ResourceComm.GetResourceInfo("M_ErrorReason") + vbCrLf + ResourceComm.GetResourceInfo("M_inputnumtoobig")) '选择条件有错误！产生错误的原因：属性值输入的数字太大。本单元格属性的值只可以包含整数类型，即：不能含小数位，否则会出现溢出错误
        Else
            MsgBox(ResourceComm.GetResourceInfo("C_seleconderror") + vbCrLf + ResourceComm.GetResourceInfo("M_ErrorReason") + vbCrLf + Err.Description)
        End If

    End Sub

    ''' <summary>
    ''' Switches the editor to the focused property. It refreshes dataType, the combo lists and the
    ''' value control, loads the property's conditions into LBoxCondition and selects the
    ''' placeholder row. It then places the TxtManualInput overlay over the property's condition
    ''' cell. Selecting the same row again returns early, so pending editor state is not reset by
    ''' repeated events.
    ''' </summary>
    Private Sub lvPropsClick()
        Dim listLength As Integer
        Dim i As Integer
        Dim readStr As String
        Dim datatypeTmp As String
        Dim pos As Integer
        Try
            lvwSelectedItem = LvProps.FocusedItem.Text
            If lvwSelectedItem = lastSelectItemText Then
                Exit Sub
            Else
                lastSelectItemText = lvwSelectedItem
            End If
            lvwSubItem = LvProps.FocusedItem.SubItems(1).Text.Trim
            DatatypeGet()
            ' The previous property's value must not carry over into a condition for this one.
            TxtValue.Text = ""

            InitComboBox()
            TabCondition.TabPages(1).Text = Trim(LvProps.FocusedItem.SubItems(1).Text) + ResourceComm.GetResourceInfo("C_ofselectcondi") '" 的选择条件"
            With LvProps
                readStr = Split(.FocusedItem.Tag.ToString, "<&&>")(0)
                pos = InStr(1, readStr, "(")
                If pos = 0 Then
                    datatypeTmp = LCase(Trim(readStr))
                Else
                    datatypeTmp = LCase(Trim(Microsoft.VisualBasic.Left(readStr, pos - 1)))
                End If
            End With

            ' Cleared here because several SetDataToObj branches only append.
            CmbValue.Items.Clear()
            SetDataToObj(datatypeTmp, lvwSelectedItem)

            ' For pdmdocmaster, project and doctype always use the drop-down; project entries come
            ' from GetDataFromProjectId.
            If (lvwSelectedItem.ToLower() = "project" Or lvwSelectedItem.ToLower() = "doctype") And m_ClsID.ToLower() = "pdmdocmaster" Then
                CmbValue.Visible = True
                TxtValue.Visible = False
                DtpValue.Visible = False
                If lvwSelectedItem.ToLower() = "project" Then
                    GetDataFromProjectId()
                End If
            End If
            ' m_LstNumber becomes the number of stored conditions plus one, the placeholder's
            ' position once SelLvProps has listed them. Example: two stored conditions give 3,
            ' with two rows plus the placeholder in the list.
            m_LstNumber = 1
            For i = 0 To UBound(queryText, 2)
                If queryText(8, i) = lvwSelectedItem Then
                    m_LstNumber = m_LstNumber + 1
                End If
            Next

            SelLvProps()
            If LBoxCondition.Items.Count <> 0 And TxtValue.Tag.ToString.ToLower = "datetime" Then
                DtpValue.Enabled = True
            End If
            If LBoxCondition.Items.Count <> 0 And TxtValue.Tag.ToString.ToLower = "datetime" Then
                TxtValue.Enabled = True
            End If
            InitCmbLogic()

            ' Selecting the last row makes the next typed value a new condition.
            LBoxCondition.SelectedIndex = LBoxCondition.Items.Count - 1
            InitListBox()

            ' The overlay shows the property's condition text for direct typing, or a prompt when
            ' there is none yet.
            TxtManualInput.Visible = True
            If LvProps.FocusedItem.SubItems(3).Text.Trim <> "" Then
                TxtManualInput.Text = LvProps.FocusedItem.SubItems(3).Text.Trim
            Else
                TxtManualInput.Text = ResourceComm.GetResourceInfo("M_inputselecond") '"请输入选择条件："
            End If
            ' The overlay is sized and offset to sit inside the fourth-column cell of the focused
            ' row.
            TxtManualInput.Width = LvProps.FocusedItem.SubItems(3).Bounds.Width - 1
            TxtManualInput.Height = LvProps.FocusedItem.SubItems(3).Bounds.Height - 2
            TxtManualInput.Left = LvProps.FocusedItem.SubItems(3).Bounds.Left + 7
            TxtManualInput.Top = LvProps.FocusedItem.SubItems(3).Bounds.Top + 4

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the overlay aligned with the condition cell while columns are resized. It is ignored
    ''' during construction and when no row is focused.
    ''' </summary>
    Private Sub LvProps_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LvProps.ColumnWidthChanging
        Try
            If IsInitializing = True Then Exit Sub
            If LvProps.FocusedItem Is Nothing Then Exit Sub
            TxtManualInput.Width = LvProps.FocusedItem.SubItems(3).Bounds.Width - 1
            TxtManualInput.Height = LvProps.FocusedItem.SubItems(3).Bounds.Height - 19
            TxtManualInput.Left = LvProps.FocusedItem.SubItems(3).Bounds.Left + 7
            TxtManualInput.Top = LvProps.FocusedItem.SubItems(3).Bounds.Top + 4
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Double-click hides the overlay and switches to the condition tab, where the delete button is
    ''' needed.
    ''' </summary>
    Private Sub LvProps_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvProps.DoubleClick
        TxtManualInput.Visible = False
        TabCondition.SelectedIndex = 1
        CmdDelete.Visible = True
    End Sub

    ''' <summary>
    ''' Adds the condition in the editor controls as a queryText column for the focused property,
    ''' then shows it through LoadListBox with Tag "edit", so it replaces the placeholder row. The
    ''' last column is reused while its operator label (row 2) is empty; otherwise the array grows
    ''' by one column. A property's first condition gets sequence 1 and a blank connector. Later
    ''' ones need non-blank value text and also store the connector label and token.
    ''' </summary>
    Private Sub StrquerytextAdd()
        Dim X As Integer, Y As Integer
        Dim n As Integer
        Dim num As Integer
        Try
            ' Nothing to add while only the placeholder exists and the value is blank.
            If m_LstNumber = 1 And LBoxCondition.Items(0).ToString = "<" + ResourceComm.GetResourceInfo("C_newcondition") + ">" And Trim(TxtValue.Text) = "" Then
                Exit Sub
            End If
            n = UBound(queryText, 2)
            If queryText(2, n) <> "" Then
                ReDim Preserve queryText(8, n + 1)
                n = UBound(queryText, 2)
            End If

            For X = 0 To n
                If queryText(8, X) = lvwSelectedItem Then
                    num = num + 1
                End If
            Next
            ' num counts the property's existing conditions, so the new condition gets sequence
            ' num + 1.
            If num = 0 Then
                queryText(1, n) = ""
                queryText(2, n) = CmbCompare.Text
                queryText(3, n) = TxtValue.Text
                ' Status labels are stored as their numeric codes.
                If lvwSelectedItem.ToLower.Trim = "status" Then queryText(3, n) = TransStatusToNum(TxtValue.Text.ToString().Trim)
                queryText(4, n) = CStr(num + 1)
                For Y = 1 To 16
                    If logicEnum(Y, 2) = CmbCompare.Text Then
                        queryText(5, n) = logicEnum(Y, 1)
                    End If
                Next
                queryText(7, n) = dataType
                queryText(8, n) = lvwSelectedItem
            ElseIf num > 0 Then
                If TxtValue.Text <> "" Then
                    queryText(1, n) = Me.CmbLogic.Text
                    queryText(2, n) = CmbCompare.Text
                    queryText(3, n) = TxtValue.Text
                    If lvwSelectedItem.ToLower.Trim = "status" Then queryText(3, n) = TransStatusToNum(TxtValue.Text.ToString().Trim)
                    queryText(4, n) = CStr(num + 1)
                    For Y = 1 To 16
                        If logicEnum(Y, 2) = CmbCompare.Text Then
                            queryText(5, n) = logicEnum(Y, 1)
                        End If

                        If logicEnum(Y, 2) = Me.CmbLogic.Text Then
                            queryText(6, n) = logicEnum(Y, 1)
                        End If
                    Next
                    queryText(7, n) = dataType
                    queryText(8, n) = lvwSelectedItem
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            LBoxCondition.Tag = "edit"
            LoadListBox()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '主要操作是把那些选择了条件的属性的值显示到listview的第四列中
    Private Sub SubitemList(ByVal myitem As String, Optional ByVal isManual As Boolean = False)
        ' Rebuilds the focused row's condition text from queryText. For each matching column, rows
        ' 1 to 3 are joined with commas, and a blank first connector adds nothing. Two conditions
        ' give " <cmp1>,<v1>,<logic2>,<cmp2>,<v2>", with a leading space from the final join.
        ' ManualRecord parses this form back.
        Dim X As Integer, Y As Integer
        Dim itemText As String
        Dim itemString As String
        Try
            itemText = ""
            LvProps.FocusedItem.SubItems(3).Text = ""
            For X = 0 To UBound(queryText, 2)
                If queryText(8, X) = myitem Then
                    For Y = 1 To 3
                        ' For status, a one-character code is written as its localized name;
                        ' longer codes such as "16" are written as they are.
                        If Me.LvProps.FocusedItem.Text.ToString.Trim.ToLower = "status" And Y = 3 Then
                            If queryText(Y, X).Length = 1 Then
                                itemText = itemText + "," + TransStatusToCN(queryText(Y, X))
                            Else
                                itemText = itemText + "," + queryText(Y, X)
                            End If
                        Else
                            If itemText <> "" Then
                                itemText = itemText + "," + queryText(Y, X)
                            Else
                                itemText = queryText(Y, X)
                            End If
                        End If

                    Next
                End If
            Next
            LvProps.FocusedItem.SubItems(3).Text = LvProps.FocusedItem.SubItems(3).Text.Trim + " " + Trim(itemText)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a localized status label to its stored code: partrevision uses 1, 2 and 16, other
    ''' classes use 8, 1 and 16. Any other value returns TxtValue's trimmed text, not the argument,
    ''' and returns Nothing when TxtValue is blank.
    ''' </summary>
    Public Function TransStatusToNum(ByVal value As String) As String
        If m_ClsID = "partrevision" Then
            If value = ResourceComm.GetResourceInfo("M_effect") Then
                Return "1"
            ElseIf value = ResourceComm.GetResourceInfo("C_checkout") Then
                Return "2"
            ElseIf value = ResourceComm.GetResourceInfo("C_disuse") Then
                Return "16"
            Else
                If TxtValue.Text.ToString().Trim <> "" Then Return TxtValue.Text.ToString().Trim
            End If
        Else
            If value = ResourceComm.GetResourceInfo("M_effect") Then
                Return "8"
            ElseIf value = ResourceComm.GetResourceInfo("C_checkout") Then
                Return "1"
            ElseIf value = ResourceComm.GetResourceInfo("C_disuse") Then
                Return "16"
            Else
                If TxtValue.Text.ToString().Trim <> "" Then Return TxtValue.Text.ToString().Trim
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Inverse of TransStatusToNum under the same class rules. An unknown code gives Nothing, so
    ''' callers only pass one-character codes here.
    ''' </summary>
    Public Function TransStatusToCN(ByVal value As String) As String
        If m_ClsID = "partrevision" Then
            If value = "1" Then
                Return ResourceComm.GetResourceInfo("M_effect")
            ElseIf value = "2" Then
                Return ResourceComm.GetResourceInfo("C_checkout")
            ElseIf value = "16" Then
                Return ResourceComm.GetResourceInfo("C_disuse")
            End If
        Else
            If value = "8" Then
                Return ResourceComm.GetResourceInfo("M_effect")
            ElseIf value = "1" Then
                Return ResourceComm.GetResourceInfo("C_checkout")
            ElseIf value = "16" Then
                Return ResourceComm.GetResourceInfo("C_disuse")
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Navigation keys are left unhandled, so the text box processes them normally.
    ''' </summary>
    Private Sub TxtValue_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtValue.KeyDown
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.End Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Records the value after each key. Clearing the text deletes the selected condition. Numeric
    ''' properties other than status reject non-numeric text. Otherwise the value is added or
    ''' edited, depending on whether the placeholder row is selected.
    ''' </summary>
    Private Sub TxtValue_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtValue.KeyUp
        Dim X As Integer, Y As Integer, Z As Integer, deleteBegin As Integer, num As Integer
        Dim myReturn As String
        Dim edit As Boolean '添加
        Dim conditionNumber As Integer
        Dim myTxt As String
        Try
            If TxtValue.Text = "" Then
                If LBoxCondition.SelectedItem.ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" Then Exit Sub

                If LBoxCondition.SelectedIndex >= 0 Then
                    With TxtValue
                        ' Removes condition m_LstNumber of the focused property: its column is
                        ' blanked, later columns shift down one place and are renumbered, and the
                        ' array loses its last column. Example: conditions 1, 2, 3 in columns 0 to
                        ' 2; clearing 2 moves column 2 into column 1 with sequence "2" and drops
                        ' column 2.
                        For X = 0 To UBound(queryText, 2)
                            If queryText(8, X) = lvwSelectedItem And queryText(4, X) = CStr(m_LstNumber) Then
                                conditionNumber = CInt(queryText(4, X))
                                deleteBegin = X
                                For Y = 0 To 8
                                    queryText(Y, X) = ""
                                Next
                            End If
                        Next
                        ' A column is shifted when it is the removed one or belongs to the same
                        ' property, judged before it is overwritten. A column renumbered to 1
                        ' loses its connector.
                        For X = deleteBegin To UBound(queryText, 2) - 1
                            If X = deleteBegin Or queryText(8, X) = lvwSelectedItem Then
                                For Y = 0 To 8
                                    If Y = 4 Then
                                        queryText(4, X) = CStr(conditionNumber)
                                        If conditionNumber = 1 Then
                                            queryText(1, X) = ""
                                        End If
                                        conditionNumber = conditionNumber + 1
                                    ElseIf Y = 6 And CInt(queryText(4, X)) = 1 Then
                                        queryText(6, X) = ""
                                    Else
                                        queryText(Y, X) = queryText(Y, X + 1)
                                    End If
                                Next
                            End If
                        Next
                        If UBound(queryText, 2) > 0 Then
                            For Y = 0 To 8
                                queryText(Y, UBound(queryText, 2)) = ""
                            Next
                            ReDim Preserve queryText(8, UBound(queryText, 2) - 1)
                        End If
                        LBoxCondition.Tag = "del"
                    End With

                End If
                LoadListBox()
                Exit Sub
            End If
            ' The condition being edited follows the list selection.
            m_LstNumber = LBoxCondition.SelectedIndex + 1
            If TxtValue.Tag.ToString.ToLower = "int" AndAlso LvProps.FocusedItem.Text.ToString.ToLower <> "status" Then
                X = TxtValue.SelectionStart
                If IsNumeric(TxtValue.Text) = True Then

                    If X > 2 Then
                        myTxt = Mid(TxtValue.Text, 1, X - 1) + Chr(e.KeyCode) + Mid(TxtValue.Text, X + 1, Len(TxtValue.Text) - X)
                    Else
                        myTxt = TxtValue.Text + Chr(e.KeyCode)
                    End If

                ElseIf TxtValue.Text <> "" Then
                    ' Non-numeric text shows a message, and the character left of the caret is
                    ' removed, with the caret moved back one place.
                    MsgBox(ResourceComm.GetResourceInfo("M_procanonlynum"), MsgBoxStyle.Information) '"属性值只能是整数"
                    TxtValue.Refresh()
                    If X >= 1 Then
                        myTxt = TxtValue.Text.Remove(X - 1, 1)
                    Else
                        myTxt = TxtValue.Text
                    End If
                    TxtValue.Text = myTxt
                    TxtValue.SelectionStart = IIf(X >= 1, X - 1, 0)
                End If
            End If
            ' The placeholder row selected means a new condition; any other row means an edit.
            If m_LstNumber = LBoxCondition.Items.Count Then
                StrquerytextAdd()
            Else
                StrquerytextEdit()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the chosen item into TxtValue, keeping only the part before "(" for person
    ''' properties, then records it like typed input.
    ''' </summary>
    Private Sub CmbValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbValue.SelectedIndexChanged
        Try
            If lvwSelectedItem.ToLower = "creator" Or lvwSelectedItem.ToLower = "actor" Or lvwSelectedItem.ToLower = "holder" Or lvwSelectedItem.ToLower = "manager" Or lvwSelectedItem = "creater" Or lvwSelectedItem = "who" Then
                If InStr(CmbValue.Text, "(") > 0 Then
                    TxtValue.Text = Microsoft.VisualBasic.Left(CmbValue.Text, InStr(CmbValue.Text, "(") - 1)
                Else
                    TxtValue.Text = CmbValue.Text
                End If
            Else
                TxtValue.Text = CmbValue.Text
            End If
            If m_LstNumber = LBoxCondition.Items.Count Then
                StrquerytextAdd()
            Else
                StrquerytextEdit()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected condition after confirmation, shifting queryText the same way as
    ''' TxtValue_KeyUp. The list is refreshed with sender and e, so LoadListBox can re-run the list
    ''' click, and WriteRecord saves the histories at once. Nothing happens when no row or only the
    ''' placeholder is selected.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim X As Integer, Y As Integer, Z As Integer, deleteBegin As Integer, num As Integer
        Dim conditionNumber As Integer
        Try
            If LBoxCondition.SelectedItem Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_noseleproj"), MsgBoxStyle.Information) ' "没有选择要修改的项目！")
                Exit Sub
            End If
            If LBoxCondition.SelectedItem.ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" Then Exit Sub
            If MsgBox(ResourceComm.GetResourceInfo("M_delete") + "?", MsgBoxStyle.Question + vbYesNo) = MsgBoxResult.Yes Then '"删除"
                ' The resource picker's text is cleared along with the condition.
                If CtrlResource.Visible = True And CtrlResource.Controls(2).Text <> "" Then
                    CtrlResource.Controls(2).Text = ""
                End If
                For X = 0 To UBound(queryText, 2)
                    If queryText(8, X) = lvwSelectedItem And queryText(4, X) = CStr(m_LstNumber) Then
                        conditionNumber = CInt(queryText(4, X))
                        deleteBegin = X
                        For Y = 0 To 8
                            queryText(Y, X) = ""
                        Next
                    End If
                Next
                For X = deleteBegin To UBound(queryText, 2) - 1
                    If X = deleteBegin Or queryText(8, X) = lvwSelectedItem Then
                        For Y = 0 To 8
                            If Y = 4 Then
                                queryText(4, X) = CStr(conditionNumber)
                                If conditionNumber = 1 Then
                                    queryText(1, X) = ""
                                End If
                                conditionNumber = conditionNumber + 1
                            ElseIf Y = 6 And queryText(4, X) = CStr(1) Then
                                queryText(6, X) = ""
                            Else
                                queryText(Y, X) = queryText(Y, X + 1)
                            End If
                        Next
                    End If
                Next
                If UBound(queryText, 2) > 0 Then
                    For Y = 0 To 8
                        queryText(Y, UBound(queryText, 2)) = ""
                    Next
                    ReDim Preserve queryText(8, UBound(queryText, 2) - 1)
                End If
                LBoxCondition.Tag = "del"
            Else
                Exit Sub
            End If
            ' Tag is "del" here, so LoadListBox removes the row and reloads the editors for the
            ' new selection.
            LoadListBox(sender, e)

            WriteRecord()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked condition into the editor. Selecting the placeholder prepares an add (Tag
    ''' "add"); any other row sets Tag "edit" and copies its connector, operator and value from
    ''' queryText into the controls. The combo Tags are "init" during the copy, so their change
    ''' handlers do not record the condition again. DtpValue gets "isClick" for the same reason.
    ''' </summary>
    Private Sub LBoxCondition_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBoxCondition.Click
        Dim listLength As Integer
        Dim X As Integer
        Try
            m_LstNumber = LBoxCondition.SelectedIndex + 1
            If LBoxCondition.SelectedIndex = 0 Then
                CmbLogic.Enabled = False
            Else
                CmbLogic.Enabled = True
            End If
            ' The value box is emptied before a stored value is loaded into it.
            If TxtValue.Tag.ToString.Trim.ToLower = "datetime" Then
                TxtValue.Text = ""
            ElseIf TxtValue.Tag.ToString.ToLower = "int" Then
                TxtValue.SelectionStart = Len(TxtValue.Text)
                TxtValue.Text = ""
            ElseIf TxtValue.Tag.ToString.ToLower = "string" Then
                TxtValue.Text = ""
            End If
            If LBoxCondition.SelectedIndex = LBoxCondition.Items.Count - 1 Then
                If CtrlResource.Visible = True And CtrlResource.Controls(2).Text <> "" Then
                    CtrlResource.Controls(2).Text = ""
                End If
                LBoxCondition.Tag = "add"
            Else
                LBoxCondition.Tag = "edit"
                With LvProps
                    For X = 0 To UBound(queryText, 2)
                        If queryText(8, X) = LvProps.FocusedItem.Text.Trim Then
                            If queryText(4, X) = CStr(m_LstNumber) Then
                                ' A blank connector marks the property's first condition, so
                                ' CmbLogic stays disabled. The value goes to whichever of TxtValue
                                ' or CtrlResource is visible.
                                If queryText(1, X) = "" Then
                                    CmbLogic.Enabled = False
                                    If CtrlResource.Visible = False Then
                                        TxtValue.Text = LTrim(queryText(3, X))
                                    Else
                                        CtrlResource.Controls(2).Text = LTrim(queryText(3, X))
                                    End If
                                    CmbCompare.Tag = "init"
                                    CmbCompare.Text = queryText(2, X)
                                Else
                                    TxtValue.Text = queryText(3, X)
                                    CmbLogic.Tag = "init"
                                    CmbLogic.Text = queryText(1, X)
                                    CmbCompare.Tag = "init"
                                    CmbCompare.Text = queryText(2, X)
                                End If
                                If TxtValue.Tag.ToString = "datetime" Then
                                    DtpValue.Tag = "isClick"
                                    ' CDate reads the stored text back into the picker.
                                    ' DtpValue_ValueChanged then reformats TxtValue as yyyy-MM-dd
                                    ' HH:mm:ss without recording, because of the "isClick" tag.
                                    DtpValue.Value = CDate(TxtValue.Text)
                                    DtpValue.Tag = ""
                                ElseIf TxtValue.Tag.ToString = "string" Then
                                    If TxtValue.Visible = True Then
                                        TxtValue.Focus()
                                        TxtValue.SelectionStart = Len(TxtValue.Text)
                                    End If
                                End If

                            End If
                        End If
                    Next
                End With
                CmbCompare.Tag = ""
                CmbLogic.Tag = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '初始化对象所有类型的对象
    Private Sub InitObj()
        ' Appends every entry of the managed-object collection, which is 1-based, without clearing
        ' CmbValue first.
        Dim objects As New Collection
        Dim i As Integer
        objects = BrlCommFunc.GetManageObj() '包括职员，机构，产品类别，状态，配置状态，模板... ...
        For i = 1 To objects.Count
            CmbValue.Items.Add(objects(i).ToString)
        Next i
    End Sub

    ''' <summary>
    ''' Applies free-typed condition text. A trailing comma is dropped, then a trailing connector
    ''' label is cut back to the last comma. If the result differs from the cell, it is stored,
    ''' ManualRecord rebuilds queryText for all properties, and the list is rebuilt. Example:
    ''' "&lt;cmp&gt;,5,&lt;and&gt;" becomes "&lt;cmp&gt;,5".
    ''' </summary>
    Private Sub TxtManualInput_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtManualInput.Leave
        Try
            If TxtManualInput.Text = "" Then
            Else
                If TxtManualInput.Text.Trim.EndsWith(",") Then '对于输入 , 结尾的情况 ,自动删掉
                    TxtManualInput.Text = TxtManualInput.Text.Substring(0, TxtManualInput.Text.Length - 1)
                End If
                If TxtManualInput.Text.Trim.EndsWith(ResourceComm.GetResourceInfo("M_yu")) _
                        Or TxtManualInput.Text.Trim.EndsWith(ResourceComm.GetResourceInfo("C_or")) _
                        Or TxtManualInput.Text.Trim.EndsWith(ResourceComm.GetResourceInfo("C_and")) Then '对于输入  与 或 且结尾的情况 ,自动删除
                    If TxtManualInput.Text.Contains(",") Then
                        TxtManualInput.Text = TxtManualInput.Text.Substring(0, TxtManualInput.Text.LastIndexOf(","))
                    Else
                        ' Without a comma, the text is cut before the last space that precedes its
                        ' final character, or emptied when there is no such space.
                        TxtManualInput.Text = TxtManualInput.Text.Substring(0, IIf(InStrRev(TxtManualInput.Text, " ", TxtManualInput.Text.Length - 1) = 0, 0, InStrRev(TxtManualInput.Text, " ", TxtManualInput.Text.Length - 1) - 1))
                    End If

                End If

            End If
            TxtManualInput.Visible = False

            If TxtManualInput.Text.Trim = LvProps.FocusedItem.SubItems(3).Text.Trim Then Exit Sub '手动输入控件发生内容改变的时候才需要执行方法 ,否则 ,如果在修改 表达式属性值 的时候,单击控件以外的其他 listview 或treeview 控件, 表达式属性值就会被误修改.

            LvProps.FocusedItem.SubItems(3).Text = TxtManualInput.Text.Trim
            ManualRecord()
            If TxtManualInput.Text = "" Then
                ' An emptied cell clears the list, leaving only the placeholder.
                LBoxCondition.Items.Clear()
                InitListBox()
            Else
                LBoxCondition.Tag = "edit"
                ' The edit branch with the current m_LstNumber refreshes the shown rows from the
                ' rebuilt queryText.
                LoadListBox(, , True)
            End If
            m_LstNumber = LBoxCondition.Items.Count
            TxtManualInput.Visible = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Changes made while Tag is "init" are skipped. For dates, the picker's value is copied and
    ''' recorded through DtpValue_ValueChanged. Otherwise a non-empty value is added when the
    ''' placeholder is selected, or else edited.
    ''' </summary>
    Private Sub CmbCompare_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCompare.SelectedIndexChanged
        If CmbCompare.Tag.ToString.ToLower = "init" Then Return
        If TxtValue.Text = "" And TxtValue.Tag.ToString.ToLower <> "datetime" Then
            Exit Sub
        End If
        If TxtValue.Tag.ToString.ToLower = "datetime" Then
            TxtValue.Text = DtpValue.Value.ToString
            DtpValue_ValueChanged(sender, e)
        Else
            If m_LstNumber = LBoxCondition.Items.Count And TxtValue.Text <> "" Then
                StrquerytextAdd()
            Else
                StrquerytextEdit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Works like CmbCompare_SelectedIndexChanged, except that an edit also needs non-empty value
    ''' text.
    ''' </summary>
    Private Sub CmbLogic_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLogic.SelectedIndexChanged
        If CmbLogic.Tag.ToString = "init" Then Return
        If TxtValue.Text = "" And TxtValue.Tag.ToString.ToLower <> "datetime" Then
            Exit Sub
        End If
        If TxtValue.Tag.ToString.ToLower = "datetime" Then
            TxtValue.Text = DtpValue.Value.ToString
            DtpValue_ValueChanged(sender, e)
        Else
            If m_LstNumber = LBoxCondition.Items.Count And TxtValue.Text <> "" Then
                StrquerytextAdd()
            ElseIf TxtValue.Text <> "" Then
                StrquerytextEdit()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds queryText from the fourth-column text of every row, the inverse of SubitemList.
    ''' Text with commas is read as "compare,value" followed by "logic,compare,value" triples. Text
    ''' without commas is one condition that uses the type's default operator and the whole text as
    ''' value. Labels are mapped to SQL tokens through logicEnum, and sequence numbers are
    ''' recomputed. Errors are swallowed.
    ''' </summary>
    Private Sub ManualRecord()
        Dim tmpCollect, tmpHisCollect As Collection
        Dim X, Y As Integer
        Dim myitem() As String
        Try
            tmpHisCollect = New Collection
            For X = 0 To LvProps.Items.Count - 1
                myitem = Nothing
                If LvProps.Items(X).SubItems(3).Text = "" Then Continue For
                DatatypeGet(X)
                If LvProps.Items(X).SubItems(3).Text.Contains(",") Or LvProps.Items(X).SubItems(3).Text.Trim = "" Then
                    ' Each condition becomes a Collection of name, type code, connector, operator
                    ' label and value. The loop index is raised inside the loop, by 1 after the
                    ' first pair and by 2 after each triple, so Next lands on the following
                    ' triple. Example: "<cmp1>,5,<or>,<cmp2>,9" gives ("",<cmp1>,5) and
                    ' (<or>,<cmp2>,9).
                    myitem = Split(LvProps.Items(X).SubItems(3).Text.ToString, ",")
                    For Y = 0 To myitem.Length - 1
                        tmpCollect = New Collection
                        If Y = 0 Then
                            tmpCollect.Add(LvProps.Items(X).Text.Trim)
                            tmpCollect.Add(dataType)
                            tmpCollect.Add("")
                            tmpCollect.Add(myitem(Y).ToString)
                            If myitem.Length = (Y + 1) Then
                                tmpCollect.Add("")
                            Else
                                tmpCollect.Add(myitem(Y + 1))
                            End If
                            Y = Y + 1
                        Else
                            tmpCollect.Add(LvProps.Items(X).Text.Trim.ToString)
                            tmpCollect.Add(dataType)

                            tmpCollect.Add(myitem(Y).ToString)
                            If myitem.Length <= Y + 1 Then
                                tmpCollect.Add("")
                                tmpCollect.Add("")
                            ElseIf myitem.Length <= Y + 2 Then
                                tmpCollect.Add(myitem(Y + 1))
                                tmpCollect.Add("")
                            Else
                                tmpCollect.Add(myitem(Y + 1))
                                tmpCollect.Add(myitem(Y + 2))
                            End If
                            Y = Y + 2
                        End If
                        tmpHisCollect.Add(tmpCollect)
                    Next
                Else
                    tmpCollect = New Collection
                    tmpCollect.Add(LvProps.Items(X).Text.Trim)
                    tmpCollect.Add(dataType)
                    tmpCollect.Add("")
                    ' The default operator is the similar label for text, the later label for
                    ' dates, and greater-or-equal for numbers.
                    Select Case dataType
                        Case "s"
                            tmpCollect.Add(ResourceComm.GetResourceInfo("C_similar"))
                        Case "d"
                            tmpCollect.Add(ResourceComm.GetResourceInfo("C_late"))
                        Case "i"
                            tmpCollect.Add(ResourceComm.GetResourceInfo("C_greathanorequal"))
                    End Select
                    tmpCollect.Add(LvProps.Items(X).SubItems(3).Text)
                    tmpHisCollect.Add(tmpCollect)
                End If
            Next
            ' With no conditions a single empty column remains, so UBound(queryText, 2) stays
            ' valid for the other methods.
            If tmpHisCollect.Count = 0 Then
                ReDim queryText(8, 0)
            Else
                ReDim queryText(8, tmpHisCollect.Count - 1)
                For X = 1 To tmpHisCollect.Count
                    queryText(1, X - 1) = tmpHisCollect.Item(X).Item(3).ToString
                    queryText(2, X - 1) = tmpHisCollect.Item(X).Item(4).ToString
                    ' Status values longer than one character are taken as labels and converted to
                    ' codes; single characters are kept as codes.
                    If tmpHisCollect.Item(X).Item(1).ToString.Trim.ToLower = "status" Then
                        If tmpHisCollect.Item(X).Item(5).ToString.Trim.Length > 1 Then
                            queryText(3, X - 1) = TransStatusToNum(tmpHisCollect.Item(X).Item(5).ToString)
                        Else
                            queryText(3, X - 1) = tmpHisCollect.Item(X).Item(5).ToString
                        End If
                    Else
                        queryText(3, X - 1) = tmpHisCollect.Item(X).Item(5).ToString
                    End If
                    Y = 1
                    Do While Y <= 16
                        If logicEnum(Y, 2) = tmpHisCollect.Item(X).Item(4).ToString Then
                            queryText(5, X - 1) = logicEnum(Y, 1).ToString
                        ElseIf logicEnum(Y, 2) = tmpHisCollect.Item(X).Item(3).ToString Then
                            queryText(6, X - 1) = logicEnum(Y, 1).ToString
                        End If
                        Y = Y + 1
                    Loop
                    ' Sequence number: scanning columns from the end, still-empty columns set it
                    ' to "1", and a filled column of the same property sets it to that column's
                    ' number plus one. Example: two conditions for one property. The first gets
                    ' "1". For the second, column 1 is still empty ("1"), then column 0 matches
                    ' and gives "2".
                    For Y = UBound(queryText, 2) To 0 Step -1
                        If Not queryText(8, Y) Is Nothing Then
                            If queryText(8, Y) = tmpHisCollect.Item(X).Item(1).ToString Then
                                While Y < UBound(queryText, 2)
                                    queryText(4, X - 1) = CStr(CInt(queryText(4, Y)) + 1)
                                    If Y + 2 > UBound(queryText, 2) Then
                                        Exit For
                                    ElseIf queryText(4, Y + 2) Is Nothing Then
                                        Exit For
                                    End If
                                    Y = Y + 1
                                End While
                            End If
                        Else
                            queryText(4, X - 1) = "1"
                        End If
                    Next
                    queryText(7, X - 1) = tmpHisCollect.Item(X).Item(2).ToString
                    queryText(8, X - 1) = tmpHisCollect.Item(X).Item(1).ToString
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the picked date as yyyy-MM-dd HH:mm:ss into TxtValue, the form that is stored and
    ''' later read back with CDate. While LBoxCondition_Click loads a row (Tag "isClick"), the
    ''' change is not recorded.
    ''' </summary>
    Private Sub DtpValue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpValue.ValueChanged
        Try
            TxtValue.Text = Format(DtpValue.Value, "yyyy-MM-dd HH:mm:ss")
            If TxtValue.Text = "" Or DtpValue.Tag.ToString = "isClick" Then
                Exit Sub
            End If
            ' The edited condition follows the list selection, as in the text handlers.
            m_LstNumber = LBoxCondition.SelectedIndex + 1
            If m_LstNumber = LBoxCondition.Items.Count Then
                StrquerytextAdd()
            Else
                StrquerytextEdit()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The delete button is shown only on the condition tab (index 1).
    ''' </summary>
    Private Sub TabCondition_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabCondition.MouseClick
        If TabCondition.SelectedIndex = 1 Then
            CmdDelete.Visible = True
        ElseIf TabCondition.SelectedIndex = 0 Then
            CmdDelete.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Records values entered in the resource picker. ctrlValue holds the last text seen: a blank
    ''' text resets it, the first non-blank text is stored, and an unchanged text returns without
    ''' recording. Nothing happens while no list row is selected.
    ''' </summary>
    Private Sub CtrlresourceTxtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If LBoxCondition.SelectedIndex = -1 Then Exit Sub
            If CtrlResource.Controls(2).Text Is Nothing Or LBoxCondition.SelectedItem.ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" And CtrlResource.Controls(2).Text.Trim() = "" Then
                Exit Sub
            End If
            If CtrlResource.Visible = True Then
                If CtrlResource.Controls(2).Text.Trim() = "" Then
                    ctrlValue = ""
                ElseIf ctrlValue = "" Then
                    ctrlValue = CtrlResource.Controls(2).Text
                ElseIf ctrlValue <> "" And ctrlValue = CtrlResource.Controls(2).Text.ToString().Trim Then
                    Exit Sub
                End If
                TxtValue.Text = CtrlResource.Controls(2).Text
                If m_LstNumber = LBoxCondition.Items.Count Then
                    StrquerytextAdd()
                Else
                    StrquerytextEdit()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the prompt on click, so typing starts in an empty box.
    ''' </summary>
    Private Sub TxtManualInput_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtManualInput.MouseDown
        If TxtManualInput.Text = ResourceComm.GetResourceInfo("M_inputselecond") Then
            TxtManualInput.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The overlay is placed from the cell bounds, so it is hidden when scrolling moves the rows.
    ''' </summary>
    Private Sub LvProps_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvProps.MouseWheel
        TxtManualInput.Visible = False
    End Sub

    ''' <summary>
    ''' The Delete key in the condition list acts like the delete button, including the
    ''' confirmation.
    ''' </summary>
    Private Sub LBoxCondition_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LBoxCondition.KeyUp
        If e.KeyCode = Keys.Delete Then
            CmdDelete_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the TxtValue_KeyUp steps for mouse input. An emptied box deletes the selected
    ''' condition; otherwise the value is added or edited, depending on whether the placeholder row
    ''' is selected.
    ''' </summary>
    Private Sub TxtValue_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtValue.MouseUp
        Dim X As Integer, Y As Integer, Z As Integer, deleteBegin As Integer, num As Integer
        Dim myReturn As String
        Dim edit As Boolean '添加
        Dim conditionNumber As Integer
        Dim myTxt As String
        Try
            If TxtValue.Text = "" Then
                If LBoxCondition.SelectedItem Is Nothing Then Exit Sub
                If LBoxCondition.SelectedItem.ToString = "<" & ResourceComm.GetResourceInfo("C_newcondition") & ">" Then Exit Sub

                If LBoxCondition.SelectedIndex >= 0 Then
                    With TxtValue
                        For X = 0 To UBound(queryText, 2)
                            If queryText(8, X) = lvwSelectedItem And queryText(4, X) = CStr(m_LstNumber) Then
                                conditionNumber = CInt(queryText(4, X))
                                deleteBegin = X
                                For Y = 0 To 8
                                    queryText(Y, X) = ""
                                Next
                            End If
                        Next
                        For X = deleteBegin To UBound(queryText, 2) - 1
                            If X = deleteBegin Or queryText(8, X) = lvwSelectedItem Then
                                For Y = 0 To 8
                                    If Y = 4 Then
                                        queryText(4, X) = CStr(conditionNumber)
                                        If conditionNumber = 1 Then
                                            queryText(1, X) = ""
                                        End If
                                        conditionNumber = conditionNumber + 1
                                    ElseIf Y = 6 And CInt(queryText(4, X)) = 1 Then
                                        queryText(6, X) = ""
                                    Else
                                        queryText(Y, X) = queryText(Y, X + 1)
                                    End If
                                Next
                            End If
                        Next
                        If UBound(queryText, 2) > 0 Then
                            For Y = 0 To 8
                                queryText(Y, UBound(queryText, 2)) = ""
                            Next
                            ReDim Preserve queryText(8, UBound(queryText, 2) - 1)
                        End If
                        LBoxCondition.Tag = "del"
                    End With

                End If
                LoadListBox()
                Exit Sub
            End If
            m_LstNumber = LBoxCondition.SelectedIndex + 1
            If TxtValue.Tag.ToString.ToLower = "int" AndAlso LvProps.FocusedItem.Text.ToLower <> "status" Then
                X = TxtValue.SelectionStart
                If IsNumeric(TxtValue.Text) = True Then
                    myTxt = TxtValue.Text

                ElseIf TxtValue.Text <> "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_procanonlynum"), MsgBoxStyle.Information) '"属性值只能是整数"
                    TxtValue.Refresh()
                    TxtValue.Text = myTxt
                End If
            End If
            If m_LstNumber = LBoxCondition.Items.Count Then
                StrquerytextAdd()
            Else
                StrquerytextEdit()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Every selection change goes through lvPropsClick, which ignores re-selection of the same
    ''' row.
    ''' </summary>
    Private Sub LvProps_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvProps.SelectedIndexChanged
        lvPropsClick()
    End Sub
End Class
