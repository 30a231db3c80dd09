' A dialog for defining a named summary condition as an ordered list of clauses, each joined to
' the previous one by And or Or. The user picks a class, then an attribute, operator and value;
' the Add button turns these into one clause and appends it to the list view. On OK the list is
' joined into a single description string, which is either saved through ReportBrl or, for a
' temporary condition, handed back to the caller through ConditionName and ConditionDescription.
' Selecting a class fills m_collection and selecting an attribute sets txtORCmb, so both
' selections must happen before Add can build a clause. In Update and Read modes the list is
' rebuilt by splitting the stored description.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource

Friend Class FrmCollectConditionEdit
    Inherits CustomForm

    Public Property ConditionDescription() As String
        Get
            Return m_conditionDescription
        End Get
        Set(ByVal value As String)
            m_conditionDescription = value
        End Set
    End Property
    Public Property ConditionName() As String
        Get
            Return m_conditionName
        End Get
        Set(ByVal value As String)
            m_conditionName = value
        End Set
    End Property

    Private m_conditionDescription As String
    Private m_conditionName As String
    ''' <summary>
    ''' Each element is a Collection whose item 1 is the class id and item 2 is the display name, in
    ''' the same order as CmbClsID after its leading blank entry.
    ''' </summary>
    Private objCls As New Collection
    ''' <summary>
    ''' Attribute rows of the currently selected class: item 1 is the internal name, item 2 the
    ''' display name and item 3 the data type. It stays Nothing until a class is chosen.
    ''' </summary>
    Private m_collection As Collection


    Private txtORCmb As String    '需要显示哪个控件，文本框，下拉框，还是日期控件，where语句的赋值稍有不同

    Public IsTempCreate As Boolean      '是否是临时创建的汇总条件，该汇总只用于按照用户定义的条件进行统计操作
    Public Operate As OpType
#Region "方法"

    Public Sub New()
        IsInitializing = True

        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化。
        IsInitializing = False
    End Sub

    ''' <summary>
    ''' The extra "parttopart" entry is appended after the server list, so it always appears last in
    ''' the class combo box. The blank first item lets the user clear the selection.
    ''' </summary>
    Private Sub InitCls()
        Try
            Dim obj As New Collection
            obj.Add("parttopart")
            obj.Add(GetResourceInfoReplace("C_partrelation"))
            objCls = ReportParameter.ReportBrl.GetAllClsObj()
            objCls.Add(obj)
            Me.CmbClsID.Items.Clear()
            Me.CmbClsID.Items.Add("")
            For i As Integer = 1 To objCls.Count
                Me.CmbClsID.Items.Add(CType(objCls(i), Collection)(2).ToString.Trim)
            Next


        Catch ex As Exception
            MsgBox(Err.Description, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Maps a display name back to its class id by comparing item 2 of each entry. It returns ""
    ''' for the blank entry or an unknown name, which callers treat as "no class".
    ''' </summary>
    Private Function GetClsId(ByVal ClsName As String) As String
        For i As Integer = 1 To objCls.Count
            If ClsName = CType(objCls(i), Collection)(2).ToString Then
                Return CType(objCls(i), Collection)(1).ToString.Trim
            End If
        Next
        Return ""
    End Function
    Private Function TxtIsExist(ByVal Txt As String, ByVal Cmb As ComboBox) As Boolean
        'txt与cmb比较的重载，用于判断输入属性、类、步骤名、报表名是否存在,大小写不敏感
        For i As Integer = 0 To Cmb.Items.Count - 1
            ' Both sides are trimmed and lowercased, so " Part " matches "part".
            If LCase(Cmb.Items(i).ToString.Trim) = LCase(Trim(Txt)) Then
                Return True
            End If
        Next i
        Return False
    End Function

    Private Sub FrmCollection_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()

        InitText()
        InitCls()
        ' InitData must run last because it fills the list and depends on Operate, which the
        ' caller has to set before showing the form.
        Me.InitData()
    End Sub

    Private Sub InitText()
        Me.Label1.Text = GetResourceInfo("C_sotcname") & "："
        Me.GroupBox1.Text = GetResourceInfo("C_choosecondi")
        Me.ButtonAdd.Text = GetResourceInfo("C_add") & "(&A)"
        Me.Label2.Text = GetResourceInfo("C_logicaloper") & "："
        Me.LbObject.Text = GetResourceInfo("C_oidName") + "："
        Me.LbPropertys.Text = GetResourceInfo("C_fieldname") + "："
        Me.LbOperator.Text = GetResourceInfo("C_mathopera") + "："
        Me.LbValue.Text = GetResourceInfo("C_value") & ":"
        Me.GroupBox2.Text = GetResourceInfo("C_condidescrip")
        Me.ColumnHeader1.Text = GetResourceInfo("C_logicaloper")
        Me.ColumnHeader2.Text = GetResourceInfo("C_condition")
        Me.CmdCancel.Text = GetResourceInfo("C_cancel") & "(&C)"
        Me.CmdOk.Text = GetResourceInfo("C_confirm") & "(&O)"
        Me.ToolStripMenuItemDel.Text = GetResourceInfo("C_delete")
        Me.LabelRemind.Text = GetResourceInfo("C_opertipcdlrdel") & vbCrLf & "选中多条可以对条件加括号。"
        Me.Text = GetResourceInfo("C_sotcdefine")
    End Sub
#End Region
    Private Sub InitData()
        ' Operate, ConditionName and ConditionDescription must be set before the form loads. Update
        ' and read modes fill the list, and the name is locked there because it identifies the saved
        ' condition.
        If Operate = OpType.Update Or Operate = OpType.Read Then
            Me.TextBoxConditionName.Text = ConditionName
            Me.TextBoxConditionName.Enabled = False
            SetDescription(ConditionDescription)
        End If
    End Sub

    Private Sub SetDescription(ByVal description As String)
        ' Splitting on " And " first and then on " Or " marks the first piece of each And-group
        ' with And and the rest with Or. For example, "a = 1 And b = 2 Or c = 3" becomes And a =
        ' 1, And b = 2, Or c = 3.
        Dim temp() As String = Split(description, " And ")
        Dim item As ListViewItem
        For Each str As String In temp
            Dim ortemp() As String = Split(str, " Or ")
            For i As Integer = 0 To UBound(ortemp)
                If i = 0 Then
                    item = ListViewCollectCondition.Items.Add("And")
                Else
                    item = ListViewCollectCondition.Items.Add("Or")
                End If
                item.SubItems.Add(ortemp(i))
            Next
        Next

        If (ListViewCollectCondition.Items.Count > 0) Then
            ' The first row carries no operator, which matches GetDescription and the checks in
            ' the Add handler.
            ListViewCollectCondition.Items.Item(0).Text = ""
        End If
    End Sub

    Private Sub CmdAddOR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonAdd.Click
        Dim Logic As String '逻辑运算符
        Dim where As String = ""

        Dim CmbType As String = ""
        Dim ValueText As String = ""

        If Trim(Me.CmbOperator.Text) = "" Then
            MsgBox(GetResourceInfo("M_mathoperanotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Logic = ComboBoxLogicOperator.Text

        ' The first clause must have an empty logic operator, and every later clause must have
        ' one. This keeps the list in the form GetDescription expects.
        If Logic = "" Then
            If ListViewCollectCondition.Items.Count > 0 Then
                MsgBox(GetResourceInfo("M_hsubconexist"), MsgBoxStyle.Information)
                Exit Sub
            End If
        Else
            If ListViewCollectCondition.Items.Count = 0 Then
                MsgBox(GetResourceInfo("M_hsubconnotexist"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If



#Region """"
        ' Looks up the selected attribute's data type by its display name. The type then decides
        ' whether the value is validated as a number and whether it is quoted.
        For i As Integer = 1 To Me.m_collection.Count
            If CType(m_collection(i), Collection)(2).ToString = Me.CmbPartName.Text.ToString.Trim Then
                CmbType = LCase(CType(m_collection(i), Collection)(3).ToString.Trim)
                Exit For
            End If
        Next i


        ' ClsPropID returns the left-hand side of the clause for the chosen attribute and class.
        ' The operator and value are appended below.
        where = ReportParameter.ReportBrl.ClsPropID(Me.CmbPartName.Text.Trim.ToString, Me.CmbClsID.Text.Trim.ToString)


        If txtORCmb = "txt" Then

            If CmbType = "int" Or CmbType = "float" Or CmbType = "tinyint" Or CmbType = "decimal" Or CmbType = "numeric" Then
                If Not IsNumeric(TxtValue.Text) Then
                    MsgBox(GetResourceInfo("C_property") & CmbPartName.Text.Trim & GetResourceInfo("M_valueisnumber"), MsgBoxStyle.Information)
                    Exit Sub
                End If
                ' Numeric input is parsed with the current culture and written back in invariant
                ' round-trip form, so "12.50" becomes 12.5.
                ValueText = CDbl(TxtValue.Text).ToString("R", System.Globalization.CultureInfo.InvariantCulture)
            Else
                ValueText = CommFunc.ConversionSQL(TxtValue.Text.Trim)
            End If
        ElseIf txtORCmb = "cmb" Then

            ValueText = CommFunc.ConversionSQL(CmbValue.Text.Trim)
        ElseIf txtORCmb = "dtp" Then

            ValueText = DtpValue.Value.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
        Else
            ' txtORCmb is still unset when no attribute has been selected since the form opened,
            ' and then "%" is used as the value.
            ValueText = "%"
        End If
        ' Numeric types go in unquoted, for example "<prop> = 5". Every other type is wrapped in
        ' single quotes, for example "<prop> = 'abc'".
        If LCase(CmbType) = "int" Or LCase(CmbType) = "float" Or LCase(CmbType) = "tinyint" Or LCase(CmbType) = "decimal" Or LCase(CmbType) = "numeric" Then
            where = where & " " & Trim(Me.CmbOperator.Text.Trim.ToString()) & " " & ValueText & ""

        Else
            where = where & " " & Trim(Me.CmbOperator.Text.Trim.ToString()) & " '" & ValueText & "'"
        End If
#End Region

        Dim item As ListViewItem = ListViewCollectCondition.Items.Add(Logic)
        item.SubItems.Add(where)
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOk.Click

        Dim RepName As String
        Dim Description As String
        Dim ResultLast As String

        RepName = Trim(TextBoxConditionName.Text)
        ' The validations run in a fixed order: the name must not be empty, then in Add mode it
        ' must not already exist, then the description must not be empty.
        Description = GetDescription()

        If RepName = "" Then
            MsgBox(GetResourceInfo("M_sotcisnotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        If Operate = OpType.Add Then
            ' A non-empty description returned for this name means a condition with that name is
            ' already stored.
            Dim reportDescription As String = ReportParameter.ReportBrl.GetDescription(RepName)
            If reportDescription <> "" Then
                MsgBox(GetResourceInfo("M_sotcalrexist"), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If


        If Description = "" Then
            MsgBox(GetResourceInfo("M_condesisnotnull"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' A temporary condition is never saved. The caller reads it back through the two
        ' properties after DialogResult is OK.
        If IsTempCreate Then
            Me.m_conditionName = RepName
            Me.m_conditionDescription = Description
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Else
            ' SaveReportCollection returns "" on success; any other text is the error reason shown
            ' to the user, and the dialog stays open.
            ResultLast = ReportParameter.ReportBrl.SaveReportCollection(RepName, Description)
            If Not (ResultLast = "") Then
                MsgBox(GetResourceInfo("M_stsavefail") + vbLf + GetResourceInfo("M_ErrorReason") + ResultLast, MsgBoxStyle.Information)
                Exit Sub

            Else
                DialogResult = System.Windows.Forms.DialogResult.OK
                Close()

            End If
        End If


    End Sub

    ''' <summary>
    ''' Joins every row as "logic condition " in list order. Because the first row's logic is empty,
    ''' the result starts with a single space, which Mid removes. For example, rows ("", "a = 1")
    ''' and ("Or", "b = 2") give "a = 1 Or b = 2 ", keeping the trailing space.
    ''' </summary>
    Private Function GetDescription() As String

        Dim StrReturn As String = ""
        Dim ListItemDescription As ListViewItem


        For Each ListItemDescription In Me.ListViewCollectCondition.Items
            StrReturn = StrReturn & ListItemDescription.Text & " " & ListItemDescription.SubItems(1).Text & " "
        Next

        ' An empty list yields "", which CmdOk_Click rejects.
        If StrReturn.Length > 0 Then
            StrReturn = Mid(StrReturn, 2, StrReturn.Length - 1)
        End If
        Return StrReturn
    End Function

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Close()
    End Sub


    Private Sub CmbClsID_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbClsID.SelectedIndexChanged
        Dim attribute As New Collection
        Dim ClsID As String

        ' Clearing the attribute text resets the previous selection before the attribute list is
        ' reloaded.
        CmbPartName.Text = ""

        ClsID = GetClsId(Trim(CmbClsID.Text))

        ' For the blank or an unknown class, the method returns before touching m_collection or
        ' the attribute items, so both keep their previous contents.
        If ClsID = "" Then
            Exit Sub
        End If
        attribute = ReportParameter.GetAttribute(ClsID, "", 0)
        m_collection = attribute
        Me.CmbPartName.Items.Clear()
        Me.CmbPartName.Items.Add("")
        For i As Integer = 1 To attribute.Count
            Dim objData As Collection = CType(attribute(i), Collection)
            ' Attributes named "id" or "oid" are hidden from the combo box but stay in
            ' m_collection, so the type lookup in the Add handler is unaffected.
            If CStr(objData(1)) = "id" Or CStr(objData(1)) = "oid" Then
                Continue For
            End If
            Me.CmbPartName.Items.Add(objData(2))
        Next
    End Sub

    Private Sub CmbPartName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbPartName.SelectedIndexChanged
        Dim ClsID As String
        Dim CmbClsIDName As String
        Dim temp() As String
        Dim Par As String = ""
        Dim attrCollection As New Collection
        CmbClsIDName = CmbClsID.Text.Trim()
        Dim AttrName As String = CmbPartName.Text.Trim()
        Dim type As String = ""
        ' GetPropOp returns the allowed operators as one string separated by "@@". Each piece
        ' becomes a combo item after a leading blank.
        temp = Split(ReportParameter.ReportBrl.GetPropOp(CmbClsIDName, AttrName), "@@")
        Me.CmbOperator.Items.Clear()
        Me.CmbOperator.Items.Add("")
        For i As Integer = 0 To UBound(temp)
            Me.CmbOperator.Items.Add(temp(i))
        Next
        ClsID = BrlCommFunc.GetClassID(CmbClsIDName)

        ' The attributes are fetched again here rather than taken from m_collection, because item
        ' 4 is needed to get the attribute's list of allowed values.
        attrCollection = ReportParameter.GetAttribute(ClsID, "", 0)
        For i As Integer = 1 To attrCollection.Count

            If CType(attrCollection(i), Collection)(2).ToString = Me.CmbPartName.Text.Trim.ToString Then
                type = CType(attrCollection(i), Collection)(3).ToString.Trim
                Par = CType(attrCollection(i), Collection)(4).ToString.Trim
                Exit For
            End If
        Next i


        ' A non-empty value list takes priority over the data type. For example, "A, B" gives the
        ' choices "", "A" and "B". Otherwise datetime attributes get the date picker and
        ' everything else gets the text box; txtORCmb records which control the Add handler should
        ' read.
        If Par <> "" Then
            Me.CmbValue.Visible = True
            Me.TxtValue.Visible = False
            Me.DtpValue.Visible = False
            Dim temp1() As String = Split(Par, ",")
            Me.CmbValue.Items.Clear()
            Me.CmbValue.Items.Add("")
            For index As Integer = 0 To UBound(temp1)
                Me.CmbValue.Items.Add(temp1(index).Trim.ToString)
            Next
            Me.txtORCmb = "cmb"
        ElseIf (type = "datetime") Then
            Me.CmbValue.Visible = False
            Me.TxtValue.Visible = False
            Me.DtpValue.Visible = True
            Me.DtpValue.Value = Now
            Me.TxtValue.Text = ""
            Me.txtORCmb = "dtp"
        Else
            Me.CmbValue.Visible = False
            Me.TxtValue.Visible = True
            Me.DtpValue.Visible = False
            Me.TxtValue.Text = ""
            Me.txtORCmb = "txt"
        End If
    End Sub

    Private Sub ListViewCollectCondition_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListViewCollectCondition.MouseUp
        ' In Read mode no context menu is attached, so the list cannot be edited.
        If Operate = OpType.Read Then
            Exit Sub
        End If

        Dim item As ListViewItem = Me.ListViewCollectCondition.GetItemAt(e.X, e.Y)

        ' Delete is offered only when the click landed on a row.
        If item Is Nothing Then
            Me.ToolStripMenuItemDel.Enabled = False
        Else
            Me.ToolStripMenuItemDel.Enabled = True
        End If

        Me.ListViewCollectCondition.ContextMenuStrip = ContextMenuEdit
    End Sub

    Private Sub ToolStripMenuItemDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItemDel.Click
        If MsgBox(GetResourceInfo("M_confdelcscond"), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            ' After a removal, the new first row has its logic operator blanked, so the list still
            ' starts without And/Or.
            ListViewCollectCondition.FocusedItem.Remove()
            If (ListViewCollectCondition.Items.Count > 0) Then
                ListViewCollectCondition.Items.Item(0).Text = ""
            End If
        End If
    End Sub

    Private Sub ButtonParentheses_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonParentheses.Click
        Dim selectCount As Integer = ListViewCollectCondition.SelectedItems.Count
        ' The opening parenthesis goes before the condition of the first selected row and the
        ' closing one after the last selected row. Fewer than two selected rows are refused.
        If ListViewCollectCondition.SelectedItems.Count >= 2 Then
            ListViewCollectCondition.SelectedItems.Item(0).SubItems.Item(1).Text = "(" & ListViewCollectCondition.SelectedItems.Item(0).SubItems.Item(1).Text
            ListViewCollectCondition.SelectedItems.Item(selectCount - 1).SubItems.Item(1).Text = ListViewCollectCondition.SelectedItems.Item(selectCount - 1).SubItems.Item(1).Text & ")"
        Else
            MsgBox("选择的数量小于2，不能加括号。", MsgBoxStyle.Information)
        End If
    End Sub
End Class
