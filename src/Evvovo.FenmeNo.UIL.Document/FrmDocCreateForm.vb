' Builds a property editor for one document object at run time and saves it. On load it makes one
' tab for each property page that matches one of the class's property teams, fills each tab with
' labels, text boxes, combo boxes, date pickers, check boxes and grids, and adds a last tab that
' lists attachment files. Each input control is named after its property, so the change handlers
' write edits straight back into curOBJ. Saving checks the values, then writes the object, its
' links, workspace, log and grid rows in one global transaction, and after the commit handles
' attachments and an optional workflow check-in. Callers must set curOBJ, operate, docTypeID and
' the flags before the form loads, because Load reads them.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Policy
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.UIL.Common
Imports System.Drawing
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.BRL.OfficeSign
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.Associate

Public Class FrmDocCreateForm

    ''' <summary>
    ''' Raised only after a successful create from the OK button. It carries a collection with one
    ''' entry, the eight-element string array built there.
    ''' </summary>
    Public Event RelateDoc(ByVal colObj As Collection)

    Private Const ControlHeight As Integer = 25
    Private Const ControlHSpace As Integer = 8      '上下控件间距
    Private Const ControlLSpace As Integer = 15     '左右控件间距
    Private Const ControlLbWidth As Integer = 80
    Private Const ControlTxtWidth As Integer = 230
    Private Const ControlRtbWidth As Integer = 564      '富文本框的宽度
    Private Const ControlRtbHeight As Integer = 60      '富文本框的高度
    ''' <summary>
    ''' The base width a new grid gets on top of its first column's width, so a first column of 150
    ''' gives a grid 240 wide.
    ''' </summary>
    Private Const controlDgvWidth As Integer = 90
    Private Const controlDgvHeight As Integer = 620
    Private Const controlDgvMaxWidth As Integer = 1150
    ''' <summary>
    ''' Column widths for grids: properties longer than 64 characters get 300, all others 150.
    ''' </summary>
    Private Const dgvColWidthB As Integer = 300
    Private Const dgvColWidthS As Integer = 150

    '传入或设置参数
    Public curOBJ As Evvovo.FenmeNo.BRL.Document.PdmDocFactories   '当前操作的OBJ
    Public operate As PDMGlobal.OpType         '操作类型: 0-新建;1-修改;2-另存为;3-只读
    Public docTypeID As String          '图档类型ID
    Public bFlowEdit As Boolean         '是否流程中修改文件
    Public bIsCallbyPro As Boolean      '是否是从产品树中传过来的
    ''' <summary>
    ''' Used only on create. It is the target of the folder insert and is passed to
    ''' delegateAddObject.
    ''' </summary>
    Public folderId As Integer          '保存时，需要传过来加上目录id，部件加入文件夹

    ''' <summary>
    ''' Set in GetCheckBoxAndLabelWidth, which Load calls before any control is created.
    ''' </summary>
    Private controlChkWidth As Integer          '复选框的宽度
    Private controlLblWidth As Integer          '标签的宽度

    ''' <summary>
    ''' Layout cursor shared by InitPropertyTeam and the Create* helpers. Each helper places its
    ''' control at curTop/curLeft, then moves curLeft past the control.
    ''' </summary>
    Private curTop As Integer                   '当前控件的top位置
    Private curLeft As Integer                  '当前控件的left位置
    ''' <summary>
    ''' The lowest control bottom in the current row; the next row or team starts below it.
    ''' </summary>
    Private curMaxTop As Integer                '当前行控件的最大top位置
    ''' <summary>
    ''' Titles of attachments that were already stored (path without a backslash) and that the user
    ''' removed. SaveAttachFile deletes them after the commit.
    ''' </summary>
    Private deleteAttachFile As New Collection

    ''' <summary>
    ''' The order matters. Tabs must exist before InitInputControls walks them, and the widths must
    ''' be known before controls are sized. SetPropFrozen must run first because each control reads
    ''' IsFrozen when it is created.
    ''' </summary>
    Private Sub FrmDocCreateForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        InitText()
        GetCheckBoxAndLabelWidth()
        InitTabPage()
        SetPropFrozen()

        InitInputControls()
        '默认打开基本信息选项卡
        Me.TabCtl.SelectedIndex = 0
    End Sub

    '初始化控件文字
    Private Sub InitText()
        '菜单
        Me.ToolStripButtonDownload.Text = ResourceComm.GetResourceInfo("C_OutputForm")
        Me.ToolStripButtonOk.Text = ResourceComm.GetResourceInfo("C_Fix")
        Me.ToolStripButtonCancel.ToolTipText = ResourceComm.GetResourceInfo("C_cancel")
        '右键菜单
        Me.ToolStripMenuItemNew.Text = ResourceComm.GetResourceInfo("C_add")
        Me.ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        Me.ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_view")
        Me.ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_download")
        '其他文字
        Me.Text = ResourceComm.GetResourceInfo("T_FormEdit")

        '菜单图片
        Me.ToolStripButtonDownload.Image = ResourceComm.GetResourceImage("IMA_DownLoad")
        Me.ToolStripButtonOk.Image = ResourceComm.GetResourceImage("ICO_Exit")
        Me.ToolStripButtonCancel.Image = ResourceComm.GetResourceImage("ICO_DeleteBK")
    End Sub

    '计算经验的复选框及标签宽度
    Private Sub GetCheckBoxAndLabelWidth()
        Dim allProp As New ColProperties
        allProp.ClsId = Me.docTypeID

        ' A 23-pixel box plus 15 pixels per unit of the longest check box caption; a maximum
        ' length of 4 gives 23 + 60 = 83.
        Me.controlChkWidth = 23 + allProp.GetMaxCheckBoxLength * ControlLSpace
        ' 14 pixels per unit of the longest label, so a maximum of 6 gives 84.
        Me.controlLblWidth = allProp.GetMaxLabelLength * 14
    End Sub

    Private Sub InitTabPage()
        Dim allProp As New ColProperties
        allProp.ClsId = Me.docTypeID
        ' Each page entry is a string array: element 1 is the caption and element 2 is a
        ' comma-separated list of team ids.
        Dim colTeamId As Microsoft.VisualBasic.Collection = allProp.GetPropertyTeam()
        Dim colPage As Microsoft.VisualBasic.Collection = BrlPropertyPage.GetAllPage()
        Dim i, j As Integer
        For i = 1 To colPage.Count
            Dim curPage() As String = colPage.Item(i)
            For j = 1 To colTeamId.Count
                ' InStr does a substring test on the page's team string. A page is added once, on
                ' the first of the class's teams it contains, and Exit For stops it being added
                ' again.
                If InStr(curPage(2), colTeamId.Item(j)) > 0 Then
                    Me.TabCtl.TabPages.Add(curPage(1))
                    ' The Tag keeps the page's team-id string; InitInputControls splits it later
                    ' to lay out the teams in order.
                    Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Tag = curPage(2)
                    Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).AutoScroll = True          '自动出现滚动条
                    Exit For
                End If
            Next
        Next

        '加入图档附件选项卡
        Me.TabCtl.TabPages.Add(ResourceComm.GetResourceInfo("M_SubordinateFile"))
        ' Removes whichever tab is first in the control after the pages were appended.
        Me.TabCtl.TabPages.RemoveAt(0)
    End Sub
    '设置部件标准属性设置为冻结或非冻结
    Private Sub SetPropFrozen()
        Dim colObj As PdmDocFactory
        ' Read-only freezes every property and turns off adding and deleting attachments.
        If operate = PDMGlobal.OpType.ReadOnly Then
            For Each colObj In curOBJ
                colObj.Frozen()
            Next
            SetAttachFileRight(False)               '禁用多个附件的新增和删除
        Else
            ' Otherwise each property is checked against the user's rights. Editing inside a flow
            ' needs WRITE_RIGHT, any other edit needs CREATE_RIGHT, and a property without that
            ' right is frozen.
            For Each colObj In curOBJ
                If bFlowEdit Then
                    If Not g_RightClass.IfHasPropRight(colObj.ClsId, colObj.Name, PDMGlobal.RightFlag.WRITE_RIGHT, "", 0) Then
                        '对于不可修改的属性，设置为冻结状态
                        colObj.Frozen()
                    End If
                Else
                    If Not g_RightClass.IfHasPropRight(colObj.ClsId, colObj.Name, PDMGlobal.RightFlag.CREATE_RIGHT, "", 0) Then
                        '对于不可修改的属性，设置为冻结状态
                        colObj.Frozen()
                    End If
                End If

            Next
            ' Attachments can be added or deleted only outside flow editing.
            If bFlowEdit Then
                SetAttachFileRight(False)
            Else
                SetAttachFileRight(True)
            End If
            '设置部件编码为不可冻结
            If operate = PDMGlobal.OpType.Create Then
                ' On create the oid is unfrozen even if the rights check froze it, so that the
                ' user can type the new document code.
                curOBJ.Item("oid").DeFrozen()
            End If
        End If
    End Sub

    '动态生成控件
    Private Sub InitInputControls()
        '添加各属性，循环显示各教选项卡的属性
        Dim i, j As Integer
        Dim curTeamId() As String
        Dim curPage As TabPage
        ' Stops at Count-2 so the attachment tab, which is last, gets no property controls.
        For i = 0 To Me.TabCtl.TabPages.Count - 2          '去掉图档附件
            curPage = Me.TabCtl.TabPages(i)
            ' CreateTxt stamps code buttons with TabCtl.SelectedIndex, so the tab being filled
            ' must be the selected one. Load switches back to tab 0 at the end.
            Me.TabCtl.SelectedTab = curPage

            ' Each tab starts at the top with no row height carried over from the previous tab.
            Me.curTop = 5
            Me.curMaxTop = 0

            '获取第i个页卡所属的属性组
            Dim strTeamId As String = curPage.Tag.ToString()
            '将页卡所属的属性组的字符串分割为数组
            curTeamId = Split(strTeamId, ",")
            '循环取各属性组
            For j = 0 To UBound(curTeamId)
                ' Teams are drawn one under another in the order they appear in the page's Tag.
                Dim strTeamName As String = BrlPropertyTeam.GetNameFromId(curTeamId(j))
                '为当前的页卡tabpage添加属性组strteamid（属性名strteamname）
                Me.InitPropertyTeam(curPage, curTeamId(j), strTeamName)
            Next
        Next

        '添加图档附件选项卡
        Me.InitAttachFile()
    End Sub

    '添加一个属性组
    Private Sub InitPropertyTeam(ByVal curTabPage As TabPage, ByVal teamId As String, ByVal teamName As String)
        Dim colCtrls As Microsoft.VisualBasic.Collection
        Dim i As Integer = 0
        ' A new team starts at the left edge. If the previous team left controls, it starts 8
        ' pixels below the tallest of them.
        Me.curLeft = 0      '移入新的属性组时，将left设为0，则空行
        If curMaxTop > 0 Then
            Me.curTop = curMaxTop + ControlHSpace        '加入分隔线，移到下一行
        End If

        '添加属性组的标签
        Dim teamLabel As New Label
        With teamLabel
            .Visible = True
            .Width = ControlLbWidth
            .Height = ControlHeight
            .Top = Me.curTop
            .Left = Me.curLeft + 8
            .Text = teamName
            .AutoSize = True

            ' Moves curTop to the bottom of the 25-pixel team label.
            Me.curTop = .Top + .Height
        End With
        curTabPage.Controls.Add(teamLabel)

        '加入分割线
        Dim line As New Label
        With line
            .Visible = True
            .Width = 900
            .Height = 3
            ' Puts the 3-pixel divider 8 pixels above the label's bottom. With curTop 5 the label
            ' spans 5 to 30 and the line sits at 22; after the next step curTop is 38.
            .Top = Me.curTop - ControlHSpace
            .Left = Me.curLeft + ControlHSpace
            .Text = ""
            .BackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
            .BorderStyle = BorderStyle.Fixed3D
        End With
        curTabPage.Controls.Add(line)
        Me.curTop = Me.curTop + ControlHSpace

        ' The number of controls per row for this team. The count logic below starts each row
        ' full-width: for colNum 3, properties 1 to 3 fill the first row, property 4 finds count 4
        ' > 3 and starts a new row with count reset to 2, and properties 4 to 6 fill the second
        ' row.
        Dim colNum As Integer = BrlPropertyTeam.GetCtlNumFromId(teamId) '每行控件数
        Dim count As Integer = 1  '属性的个数，若超过每行控件数，则换行
        ' Walks every property of the object and keeps only those whose AttrGroup is this team, in
        ' collection order.
        For Each curProp As PdmDocFactory In curOBJ
            i = i + 1
            If curProp.AttrGroup = teamId Then
                Dim propAlias As String = curProp.PdmAlias  '属性别名
                Dim propName As String = curProp.Name       '属性代码
                ' A DBNull value becomes an empty string before it reaches any control.
                Dim propValue As String = IIf(IsDBNull(curProp.Value), "", curProp.Value)    '属性值
                Dim bFrozen As Boolean = curProp.IsFrozen() '是否冻结
                Dim iLength As Integer = curProp.Length     '字符长度
                If count > colNum Then
                    count = 2                                                   '下一行的第一个，count归2不是1,为了保证结果归为奇数
                    ' A new row starts at TabCtl.Left + 15, not at 0, and sits 8 pixels below the
                    ' previous row's tallest control.
                    Me.curLeft = Me.TabCtl.Left + ControlLSpace              '移入新行时，Left设为0
                    Me.curTop = Me.curMaxTop + ControlHSpace       '将top设为下一个控件排列的高度
                    ' Row height tracking restarts for the new row, except for properties stored
                    ' in a subtable, where the grid's earlier bottom stays as the floor.
                    If Not (curProp.Attrib And EvvovoEnumAttribute.ExistSubTable) = EvvovoEnumAttribute.ExistSubTable Then
                        Me.curMaxTop = 0
                    End If
                Else
                    ' curLeft has already been moved past the previous control, so this only adds
                    ' the column gap.
                    Me.curLeft = Me.curLeft + Me.TabCtl.Left + ControlLSpace  '加入当前行的下一列
                    count = count + 1
                End If

                ' The flag tests run in a fixed priority: password, option, subtable, code, date,
                ' yes/no, then plain text. A property with several flags gets the control of the
                ' first flag that matches.
                If (curProp.Attrib And EvvovoEnumAttribute.IsPassword) = EvvovoEnumAttribute.IsPassword Then
                    '密码框
                    curTabPage.Controls.Add(CreateLbl(propAlias))
                    ' Password properties use the same text control as plain text; only the first
                    ' item of the returned collection is added.
                    curTabPage.Controls.Add(Me.CreateTxt(propName, propValue, bFrozen, iLength, False).Item(1))
                ElseIf (curProp.Attrib And EvvovoEnumAttribute.IsOption) = EvvovoEnumAttribute.IsOption Then
                    '下拉框
                    curTabPage.Controls.Add(CreateLbl(propAlias))
                    curTabPage.Controls.Add(CreateCbo(propName, propAlias, propValue, curProp.DefaultValue, bFrozen))
                ElseIf (curProp.Attrib And EvvovoEnumAttribute.ExistSubTable) = EvvovoEnumAttribute.ExistSubTable Then
                    '多值  
                    Dim grid As DataGridView = CreateDataGrid(curTabPage, propName, propAlias, curProp.GridName, bFrozen, iLength)
                    If grid IsNot Nothing Then
                        curTabPage.Controls.Add(grid)
                    End If
                ElseIf (curProp.Attrib And EvvovoEnumAttribute.EcmsCode) = EvvovoEnumAttribute.EcmsCode Then
                    '编码 有标签 有文本框 有按钮
                    curTabPage.Controls.Add(CreateLbl(propAlias))
                    ' Code properties may return a text box and a pop-up button, and both are
                    ' added.
                    colCtrls = CreateTxt(propName, propValue, bFrozen, iLength, True)
                    Dim ctrl As Control
                    For Each ctrl In colCtrls
                        curTabPage.Controls.Add(ctrl)
                    Next

                ElseIf (curProp.Attrib And EvvovoEnumAttribute.IsDateTime) = EvvovoEnumAttribute.IsDateTime Then
                    '日期型
                    curTabPage.Controls.Add(CreateLbl(propAlias))
                    curTabPage.Controls.Add(CreateDtp(propName, propValue, bFrozen))
                ElseIf (curProp.Attrib And EvvovoEnumAttribute.YesOrNo) = EvvovoEnumAttribute.YesOrNo Then
                    '多选
                    curTabPage.Controls.Add(CreateChk(propName, propAlias, propValue, bFrozen))
                Else
                    '文本
                    curTabPage.Controls.Add(CreateLbl(propAlias))
                    curTabPage.Controls.Add(CreateTxt(propName, propValue, bFrozen, iLength, False).Item(1))
                End If
            End If
        Next

        Me.curTop = Me.curTop + ControlHSpace  '获取数据控件的groupbox添加下一个属性组

        '填充dataGridView
        If operate <> PDMGlobal.OpType.Create Then
            ' Existing objects get their stored grid rows. Because this runs after every team, a
            ' page's grids are cleared and refilled once per team, which also fills columns that
            ' later teams added.
            FillDataGrid(curTabPage)
        End If
    End Sub

    '创建一个标签
    Private Function CreateLbl(ByVal ctrlName As String) As Label
        Dim ctrlLabel As New Label
        With ctrlLabel
            .Visible = True
            ' Every label uses the shared computed width. curLeft then moves past it plus a
            ' 4-pixel gap, to where the input control goes.
            .Width = Me.controlLblWidth
            .Top = Me.curTop
            .Left = Me.curLeft
            .Text = ctrlName

            Me.curLeft = Me.curLeft + .Width + 4
        End With
        Return ctrlLabel
    End Function

    '创建一个文本框
    Private Function CreateTxt(ByVal propId As String, ByVal propValue As String, ByVal bFrozen As Boolean, _
                               ByVal iLength As Integer, ByVal bEcmsCode As Boolean) As Microsoft.VisualBasic.Collection
        Dim colCtl As New Microsoft.VisualBasic.Collection

        ' Properties longer than 64 characters get a 564×60 rich text box; shorter ones get a
        ' single-line text box 230 wide.
        If iLength > 64 Then            '文本框
            Dim RichText As New RichTextBox
            With RichText
                .Visible = True
                .Width = ControlRtbWidth
                .Height = ControlRtbHeight
                .Top = curTop
                .Left = curLeft
                ' The text is set before the TextChanged handler is attached, so loading the value
                ' does not write back into the property.
                .Text = IIf(IsDBNull(propValue), "", propValue)
                .Name = propId
                If bFrozen Then
                    .ReadOnly = True
                    .BackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
                End If

                ' Raises the row's floor whenever this control reaches lower than any earlier
                ' control in the row.
                If .Top + .Height >= Me.curMaxTop Then
                    Me.curMaxTop = .Top + .Height
                End If
            End With
            colCtl.Add(RichText)
            AddHandler RichText.TextChanged, AddressOf richText_TextChanged
            Me.curLeft = Me.curLeft + ControlRtbWidth

        Else
            Dim txt As New TextBox
            With txt
                .Visible = True
                .Width = ControlTxtWidth
                .Height = ControlHeight
                .Top = Me.curTop
                .Left = Me.curLeft
                .Text = IIf(IsDBNull(propValue), "", propValue)
                .Name = propId
                If bFrozen Then
                    .ReadOnly = True
                    .BackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
                End If

                If .Top + .Height >= Me.curMaxTop Then
                    Me.curMaxTop = .Top + .Height
                End If
            End With
            colCtl.Add(txt)
            AddHandler txt.TextChanged, AddressOf txt_TextChanged

            ' The button only appears for editable code properties. The text box shrinks to 195
            ' and the 35-wide button fills the rest of the 230 slot: with curLeft 100 the box
            ' spans 100 to 295 and the button 295 to 330.
            If bEcmsCode And Not bFrozen Then
                '如果是编码，添加弹出按钮
                Dim btn As New Button
                With btn
                    ' The Tag holds the property name of the text box the button belongs to.
                    .Tag = txt.Name
                    .TabIndex = TabCtl.SelectedIndex
                    .Top = Me.curTop
                    .Height = 23
                    .Width = 35
                    .Left = Me.curLeft + ControlTxtWidth - 35        '弹出按钮的宽度和间距宽度两部分
                    txt.Width = 195
                    .Visible = True
                End With
                colCtl.Add(btn)
            End If
            Me.curLeft = Me.curLeft + ControlTxtWidth
        End If

        Return colCtl
    End Function

    '创建一个下拉菜单
    Private Function CreateCbo(ByVal propId As String, ByVal propName As String, ByVal propValue As String, _
                               ByVal defaultValue As String, ByVal bFrozen As Boolean) As System.Windows.Forms.ComboBox
        '取默认字符串
        Dim strAry() As String = New String() {}
        ' The filetype options are the file ids of the global file-type list. Other properties
        ' take their options from the comma-separated default value, and an empty default leaves
        ' only the blank entry.
        If propId = "filetype" Then
            For i As Integer = 0 To UBound(g_FileType.ColFileType)
                ReDim Preserve strAry(i)
                strAry(i) = g_FileType.ColFileType(i).fileId
            Next
        Else
            If defaultValue <> "" Then
                strAry = Split(defaultValue, ",")
            End If
        End If

        '生成下拉菜单
        Dim cbo As New ComboBox
        With cbo
            .Width = ControlTxtWidth
            .Top = Me.curTop
            .Left = Me.curLeft
            .Name = propId
            ' A frozen combo box just shows the stored value as text and is disabled, with no
            ' option list.
            If bFrozen Then         '冻结
                .DropDownStyle = ComboBoxStyle.DropDown
                .Text = IIf(IsDBNull(propValue) Or propValue = "", "", propValue)
                .Enabled = False
                .BackColor = ColorTranslator.FromOle(RGB(218, 226, 237))
            Else                    '不冻结
                '添加默认值
                .Items.Add("")
                For idx As Integer = 0 To UBound(strAry)
                    .Items.Add(strAry(idx))
                Next
                .DropDownStyle = ComboBoxStyle.DropDownList
                ' FindStringExact returns -1 when the stored value is not among the options, which
                ' leaves no item selected. This is set before the handler is attached, so it does
                ' not write back.
                .SelectedIndex = .FindStringExact(IIf(IsDBNull(propValue) Or propValue = "", "", propValue))
            End If

            If .Top + .Height >= Me.curMaxTop Then
                Me.curMaxTop = .Top + .Height
            End If

            .Visible = True
        End With
        AddHandler cbo.SelectedIndexChanged, AddressOf cbo_SelectedIndexChanged
        Me.curLeft = Me.curLeft + ControlTxtWidth

        Return cbo
    End Function

    '创建一个日期时间选择框
    Private Function CreateDtp(ByVal propId As String, ByVal propValue As String, ByVal bFrozen As Boolean) As System.Windows.Forms.DateTimePicker
        Dim dtp As New DateTimePicker()
        With dtp
            .Visible = True
            .Width = ControlTxtWidth
            .Height = ControlHeight
            .Top = Me.curTop
            .Left = Me.curLeft
            ' An empty or DBNull value shows DelCommFunc.DatNow. Otherwise the stored string is
            ' converted to a date.
            .Value = IIf(IsDBNull(propValue) Or propValue = "", DelCommFunc.DatNow, propValue)
            .Name = propId
            If bFrozen Then
                .Enabled = False
            End If

            If .Top + .Height >= Me.curMaxTop Then
                Me.curMaxTop = .Top + .Height
            End If
        End With
        AddHandler dtp.ValueChanged, AddressOf dtp_ValueChanged
        Me.curLeft = Me.curLeft + ControlTxtWidth

        Return dtp
    End Function

    '创建一个复选框
    Private Function CreateChk(ByVal propId As String, ByVal propName As String, ByVal propValue As String, ByVal bFrozen As Boolean) As CheckBox
        Dim chk As New CheckBox
        With chk
            .Visible = True
            .Width = Me.controlChkWidth
            .Top = Me.curTop
            .Left = Me.curLeft
            .Text = propName
            .Name = propId
            If bFrozen Then
                .Enabled = False
            End If

            If .Top + .Height >= Me.curMaxTop Then
                Me.curMaxTop = .Top + .Height
            End If
        End With
        ' Unlike the other controls, the handler is attached before Checked is set. A nonzero
        ' stored value therefore fires chk_CheckedChanged at once and stores it back as 1.
        AddHandler chk.CheckedChanged, AddressOf chk_CheckedChanged

        ' Empty means 0; any nonzero number checks the box.
        Dim intProp As Integer = IIf(IsDBNull(propValue) Or propValue = "", 0, propValue)
        chk.Checked = IIf(intProp = 0, False, True)

        Me.curLeft = Me.curLeft + Me.controlChkWidth
        Return chk
    End Function

    '创建多值
    Private Function CreateDataGrid(ByVal curTabPage As TabPage, ByVal propId As String, ByVal propName As String, ByVal gridName As String, ByVal bFrozen As Boolean, ByVal iLength As Integer) As System.Windows.Forms.DataGridView
        Dim gridExists As Boolean      '是否已存在gridview，避免重复创建
        ' Looks for a grid already on this page whose Tag equals gridName. If one exists, the
        ' property becomes a new column. For example, a 240-wide grid plus a 300 column becomes
        ' 540, with the width capped at 1150.
        For Each ctrl As Control In curTabPage.Controls
            If TypeOf ctrl Is DataGridView Then
                If ctrl.Tag.ToString = gridName Then
                    Dim datagrid As DataGridView = ctrl
                    Dim iCol As Integer = datagrid.Columns.Add(propId, propName)
                    If iLength > 64 Then
                        datagrid.Columns(iCol).Width = dgvColWidthB
                    Else
                        datagrid.Columns(iCol).Width = dgvColWidthS
                    End If
                    datagrid.Width = datagrid.Width + datagrid.Columns(iCol).Width
                    If datagrid.Width > controlDgvMaxWidth Then
                        datagrid.Width = controlDgvMaxWidth
                    End If
                    If bFrozen Then
                        datagrid.Columns(iCol).ReadOnly = True
                    End If
                    gridExists = True
                    ' curLeft moves by the grid's whole new width, not just the added column.
                    Me.curLeft = Me.curLeft + datagrid.Width
                End If
            End If
        Next

        If Not gridExists Then
            Dim dgv As New DataGridView
            With dgv
                .Visible = True
                .Tag = gridName
                .Top = curTop
                .Left = curLeft
                .Columns.Add(propId, propName)
                If iLength > 64 Then      '文本型
                    .Columns(0).Width = dgvColWidthB
                Else                     '数值型
                    .Columns(0).Width = dgvColWidthS
                End If

                '如果数值型及文本型混在一块，则列宽用文本型的
                .Width = controlDgvWidth + .Columns(0).Width
                If .Width > controlDgvMaxWidth Then
                    .Width = controlDgvMaxWidth
                End If
                .Height = controlDgvHeight
                If bFrozen Then
                    .Columns(0).ReadOnly = True
                End If

                If .Top + .Height >= Me.curMaxTop Then
                    Me.curMaxTop = .Top + .Height
                End If
            End With
            Me.curLeft = Me.curLeft + dgv.Width
            Return dgv
        Else
            Return Nothing
        End If
    End Function

    '填充DataGridView
    Private Sub FillDataGrid(ByVal curTabPage As TabPage)
        Dim dgv As DataGridView
        For Each ctrl As Control In curTabPage.Controls
            If TypeOf ctrl Is DataGridView Then
                dgv = ctrl
                dgv.Rows.Clear()
                ' Rows come from the grid table named by the grid's Tag, for this document type
                ' and oid.
                Dim rs As BaseDataSet = DocCommFunc.GetGridData(Me.docTypeID, dgv.Tag.ToString, Me.curOBJ.Item("oid").Value.ToString)
                For i As Integer = 0 To rs.RecordCount - 1
                    dgv.Rows.Add()
                    For j As Integer = 0 To dgv.Columns.Count - 1
                        ' Each cell is filled from the dataset column whose name equals the grid
                        ' column's name, which is the property name. DBNull becomes "".
                        dgv.Rows.Item(i).Cells(j).Value = CStr(IIf(IsDBNull(rs.Tables(0).Rows(i).Item(dgv.Columns(j).Name)), "", rs.Tables(0).Rows(i).Item(dgv.Columns(j).Name)))
                    Next
                Next
            End If
        Next
    End Sub


    ''' <summary>
    ''' Only adding and deleting attachments are switched; viewing and downloading stay enabled.
    ''' </summary>
    Private Sub SetAttachFileRight(ByVal bRight As Boolean)
        Me.ToolStripMenuItemNew.Enabled = bRight
        Me.ToolStripMenuItemDel.Enabled = bRight
    End Sub

    '新增选项卡，显示附件清单
    Private Sub InitAttachFile()
        '创建附件视图
        Dim lvFile As New ListView
        With lvFile
            .Visible = True
            .GridLines = True
            .FullRowSelect = True
            .Name = "lvFile"
        End With

        ' The list fills the last tab. SaveAttachFile and the menu handlers find it there by the
        ' name "lvFile".
        Me.TabCtl.TabPages.Item(Me.TabCtl.TabCount - 1).Controls.Add(lvFile)
        lvFile.Dock = DockStyle.Fill
        AddHandler lvFile.MouseUp, AddressOf lvFile_MouseUp
        lvFile.View = System.Windows.Forms.View.Details
        lvFile.Columns.Add(ResourceComm.GetResourceInfo("C_TId"), lvFile.Width \ 3)     '文档编码   
        lvFile.Columns.Add(ResourceComm.GetResourceInfo("M_SubordinateFile"), lvFile.Width \ 2)     '附件清单  


        If Me.operate <> PDMGlobal.OpType.Create Then

            ' Each entry is a string array: element 0 is the title in the first column and element
            ' 1 is the stored name in the second. Stored names contain no backslash, and that is
            ' how other code tells them from newly picked local paths.
            Dim colAttachFile As Microsoft.VisualBasic.Collection = DocCommFunc.GetAttachFile(Me.curOBJ.Item("oid").Value.ToString, Me.curOBJ.Item("version").Value.ToString, Me.docTypeID)
            Dim i As Integer
            Dim lvfileitem As ListViewItem
            For i = 1 To colAttachFile.Count
                lvfileitem = lvFile.Items.Add(CType(colAttachFile.Item(i), String())(0))
                lvfileitem.SubItems.Add(CType(colAttachFile.Item(i), String())(1))
            Next
        End If

    End Sub

    '取消
    Private Sub ToolStripButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancel.Click
        Me.Close()
    End Sub

    '确定
    Private Sub ToolStripButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.Click
        ' strProp carries id, version, class name, class id, name, create time, a checkout caption
        ' and the current user, in that order, to the folder insert, the delegates and RelateDoc.
        If SaveOBJ() Then
            Dim strProp(7) As String
            Dim colObjectStructure As New Microsoft.VisualBasic.Collection
            strProp(0) = Me.curOBJ.Item("oid").Value.ToString
            strProp(1) = Me.curOBJ.Item("version").Value.ToString
            strProp(2) = Me.curOBJ.ClassName
            strProp(3) = Me.curOBJ.ClsId
            strProp(4) = Me.curOBJ.Item("name").Value.ToString
            strProp(5) = Me.curOBJ.Item("createtime").Value.ToString
            strProp(6) = ResourceComm.GetResourceInfo("C_checkout")
            strProp(7) = g_PdmSystem.CurUser
            colObjectStructure.Add(strProp)
            If Me.operate = PDMGlobal.OpType.Create Then
                '将新建的文件夹加入到当前目录下（从产品树中调出）
                Dim objFolder As New PDMFolder
                ' The new document is inserted into folderId using elements 0, 3 and 2 of the
                ' array.
                objFolder.InsertObj(strProp(0), PDMGlobal.OBJECT_TYPE.OBJ_PART, strProp(3), strProp(2), folderId, "", 0)
                If UilCommFunc.delegateAddObject IsNot Nothing Then
                    UilCommFunc.delegateAddObject(colObjectStructure, folderId)
                End If
                '判断是否是从关联文件模块中的新建操作
                RaiseEvent RelateDoc(colObjectStructure)
            ElseIf Me.operate = PDMGlobal.OpType.Modify Then
                If UilCommFunc.delegateModifyObject IsNot Nothing Then
                    UilCommFunc.delegateModifyObject(colObjectStructure)
                End If
            End If
        End If
    End Sub

    '保存
    Public Function SaveOBJ() As Boolean
        ' Returns True only once the main transaction has committed; every early exit returns
        ' False.
        Dim blnSave As Boolean = False
        ' In read-only mode the form just closes and reports nothing saved.
        If Me.operate = PDMGlobal.OpType.ReadOnly Then
            Me.Close()
            Exit Function      'true:已点击保存按钮，false:未保存
        End If

        ' The oid is run through CommFunc.ReplaceApp and written back, with Nothing becoming "",
        ' so the value checked below is the one saved.
        Me.curOBJ.Item("oid").Value = CommFunc.ReplaceApp(IIf(IsNothing(Me.curOBJ.Item("oid").Value), "", Me.curOBJ.Item("oid").Value).ToString)
        Dim docId As String = Trim(Me.curOBJ.Item("oid").Value.ToString)            '料号
        Dim docVer As String = Me.curOBJ.Item("version").Value.ToString             '版本
        Dim strName As String = Trim(IIf(IsNothing(Me.curOBJ.Item("name").Value), "", Me.curOBJ.Item("name").Value).ToString)            '名称

        ' Errors during validation go to errExit, which only shows a message. After the
        ' transaction starts, errors go to errhand, which also rolls back.
        On Error GoTo errExit
        If docId = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_that") & "  [" & Me.Text & "]  " & ResourceComm.GetResourceInfo("M_TNIdNSv"), MsgBoxStyle.Information)
            Exit Function
        End If
        For i As Integer = 1 To Me.curOBJ.Count
            Dim colObj As PdmDocFactory
            colObj = Me.curOBJ.Item(i)
            ' filetype and filename are exempt from the required-value check. Any other property
            ' marked not-nullable with a Nothing or empty value stops the save.
            If colObj.Name <> "filetype" _
                And colObj.Name <> "filename" Then      '该属性不是附件属性，则去掉filetyp,filename
                If colObj.IsAllowNull = False And (colObj.Value Is Nothing OrElse colObj.Value.ToString = "") Then
                    MsgBox(ResourceComm.GetResourceInfo("M_that") & " [" & Me.Text & "] " & ResourceComm.GetResourceInfo("M_IsPro") & " [" & colObj.PdmAlias & "] " & ResourceComm.GetResourceInfo("M_notallowempty"), MsgBoxStyle.Information)
                    Exit Function
                End If
            End If

            ' A single quote in any property value stops the save, including filetype and
            ' filename.
            If Not Me.curOBJ.Item(i).Value Is Nothing Then
                If InStr(1, Me.curOBJ.Item(i).Value.ToString, "'") > 0 Then
                    '单引号转换
                    MsgBox(ResourceComm.GetResourceInfo("C_property") & " [" & Me.curOBJ.Item(i).PdmAlias & "] " & ResourceComm.GetResourceInfo("M_proconquoopter"), MsgBoxStyle.Information)
                    Exit Function
                End If
            End If
        Next

        If Me.operate = PDMGlobal.OpType.Create Then                    '新建
            ' On create, an existing document with the same id stops the save before any
            ' transaction starts.
            If DocCommFunc.DocIsExisted(docId) Then
                MsgBox(ResourceComm.GetResourceInfo("M_StorageFailTIdIs") & " [" & docId & "] " & ResourceComm.GetResourceInfo("M_THaveHad"), MsgBoxStyle.Information)
                Exit Function
            End If
        End If

        On Error GoTo errhand

        '开始事务处理
        AccessDatabase.StartGlobalTransaction()
        ' If the object save fails, the transaction is rolled back and False is returned without a
        ' message.
        blnSave = UilDocCommFunc.SaveDocObject(operate, curOBJ, False, Nothing)
        If Not blnSave Then
            AccessDatabase.RollbackGlobalTransaction()
            Exit Function
        End If

        If Me.operate = PDMGlobal.OpType.Create Then                    '新建
            '自动关联文件
            '单头部件，需要添加关联 =====
            If g_Dictionary Is Nothing Then
                InitDictionary()
            End If
            If g_Dictionary.InitDictionary = True Then
                ' Two parallel collections, with oid first and then every other property's name
                ' and value in collection order, describe the new document for the association
                ' lookup.
                Dim colField As New Collection
                Dim colValue As New Collection
                colField.Add("oid")
                colValue.Add(docId)
                Dim iProp As Integer
                For iProp = 1 To Me.curOBJ.Count
                    If Trim(Me.curOBJ.Item(iProp).Name) <> "oid" Then
                        colField.Add(Me.curOBJ.Item(iProp).Name)
                        colValue.Add(Me.curOBJ.Item(iProp).Value)
                    End If
                Next

                Dim objAssociatedIdAry() As PDMGlobal.ObjAssociated
                If BrlCommFunc.GetAssociatedObj(colField, colValue, Me.curOBJ.ClsId, objAssociatedIdAry) Then
                    For iProp = 1 To UBound(objAssociatedIdAry)
                        '存在需要关联的部件
                        If Trim(objAssociatedIdAry(iProp).objAssociatedId) <> "" Then
                            ' Each associated part with a non-blank id is linked to the new
                            ' document, and each successful link is logged.
                            If DocCommFunc.PartRelatedDoc(objAssociatedIdAry(iProp).objAssociatedId, _
                                                          objAssociatedIdAry(iProp).objAssociatedVer, docId, _
                                                          docVer, Me.curOBJ.ClassName, g_PdmSystem.CurUser, strName, 1) Then
                                '添加日志
                                BrlCommFunc.SaveToLog(docId, strName, Me.curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("M_AutoRL") + objAssociatedIdAry(iProp).objAssociatedId + ResourceComm.GetResourceInfo("M_TRR"), True, "")
                            End If
                        End If
                    Next
                End If
            End If
        End If

        Dim pdmWorkSpace As New Evvovo.FenmeNo.DEL.Rule.PdmWorkSpace
        ' Create and CreateAs add a workspace entry and a creation log. Any other operation only
        ' updates the workspace name and logs a change.
        If Me.operate = PDMGlobal.OpType.CreateAs Or Me.operate = PDMGlobal.OpType.Create Then
            pdmWorkSpace.AddNew(docId, docVer, Me.curOBJ.ClassName, strName, g_PdmSystem.CurUser, "", False)
            BrlCommFunc.SaveToLog(docId, strName, Me.curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_newimgdoc"), True, "")
        Else
            pdmWorkSpace.UpdateName(docId, docVer, Me.curOBJ.ClassName, strName)
            BrlCommFunc.SaveToLog(docId, strName, Me.curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_CgT"), True, "")
        End If

        '设置 datagridview返回值
        SaveDataGrid()

        AccessDatabase.CommitGlobalTransaction()                   '提交事务处理
        SaveOBJ = True

        '保存文件附件
        SaveAttachFile()

        '检入并启动文档生成软件
        If g_FunctionConfig.HasWorkFlow Then                               '如果有工作流
            ' The workflow prompt appears only for a new document and only when workflows are
            ' configured. The check-in runs in its own second transaction.
            If Me.operate = PDMGlobal.OpType.Create And blnSave = True Then
                '弹出提示
                Dim iResult As MsgBoxResult = MsgBox(ResourceComm.GetResourceInfo("M_TSvScsFdWorkflowOr"), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If iResult = MsgBoxResult.Yes Then
                    '开始事务处理
                    AccessDatabase.StartGlobalTransaction()

                    Dim colCheckIn As New Microsoft.VisualBasic.Collection
                    Dim colInfor As New Microsoft.VisualBasic.Collection
                    colInfor.Add(docId, "id")
                    colInfor.Add(Me.curOBJ.Item("name").Value, "name")
                    colInfor.Add(docVer, "ver")
                    colInfor.Add(Me.curOBJ.ClsId, "objType")
                    colInfor.Add(Me.curOBJ.ClassName, "objTypeName")
                    colCheckIn.Add(colInfor)

                    Dim strErr As String = ""
                    ' A result of 0 from ObjCheckIn rolls back the second transaction and shows
                    ' its error text, if there is any.
                    If WorkFlowEditor.ObjCheckIn(False, colCheckIn, strErr) = 0 Then
                        AccessDatabase.RollbackGlobalTransaction()
                        '关闭事务
                        If strErr <> "" Then
                            MsgBox(strErr, MsgBoxStyle.Information)
                        End If
                    Else
                        '添加日志
                        BrlCommFunc.SaveToLog(docId, strName, Me.curOBJ.ClassName, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_AddWorkflow"), True, "")
                        AccessDatabase.CommitGlobalTransaction()          '提交事物
                    End If
                End If
            End If
        End If
        Me.Close()

        Exit Function
errhand:
        ' Further errors are ignored so that the rollback and the message always run.
        On Error Resume Next
        AccessDatabase.RollbackGlobalTransaction()
        MsgBox(ResourceComm.GetResourceInfo("M_SysESvFailRsn") & Err.Description, MsgBoxStyle.Information)
        Exit Function
errExit:
        MsgBox(ResourceComm.GetResourceInfo("M_SysESvFailRsn") & Err.Description, MsgBoxStyle.Information)
    End Function

    Private Sub SaveDataGrid()
        Dim docId As String = Me.curOBJ.Item("oid").Value.ToString           '料号
        Dim dgv As DataGridView
        Dim gridName As String
        Dim i As Integer, j As Integer
        Dim colNames As String
        Dim values As String
        For n As Integer = 0 To Me.TabCtl.TabPages.Count - 2          '去掉图档附件   
            For Each ctrl As Control In Me.TabCtl.TabPages(n).Controls
                If TypeOf ctrl Is DataGridView Then
                    dgv = CType(ctrl, DataGridView)
                    '需要先删除，再插入
                    gridName = dgv.Tag.ToString
                    ' Each grid's stored rows for this document are deleted first, and then every
                    ' visible row is inserted again.
                    DocCommFunc.DeleteGridData(Me.docTypeID, gridName, docId)
                    ' Stops at Count-2 to skip the grid's last row.
                    For i = 0 To dgv.Rows.Count - 2      '去掉datagridview数
                        values = ""
                        colNames = ""
                        For j = 0 To dgv.Columns.Count - 1
                            colNames = colNames + "," + dgv.Columns(j).Name
                            ' Builds a column list and a value list, each with a leading comma,
                            ' with single quotes doubled. Columns a,b holding x and O'k give
                            ' ",a,b" and ",'x','O''k'". EditedFormattedValue includes a cell still
                            ' being edited.
                            values = values & ",'" & Replace(CStr(dgv.Rows(i).Cells(dgv.Columns.Item(j).Name).EditedFormattedValue), "'", "''") & "'"
                        Next
                        DocCommFunc.InsertGridData(Me.docTypeID, gridName, docId, values, colNames)
                    Next
                End If
            Next
        Next
    End Sub

    '保存文件附件
    Private Sub SaveAttachFile()
        Dim docId As String = Me.curOBJ.Item("oid").Value.ToString           '料号
        Dim docVer As String = Me.curOBJ.Item("version").Value.ToString           '版本

        '删除文件附件
        Dim i As Integer
        ' Stored attachments the user removed are deleted by their title.
        If deleteAttachFile.Count > 0 Then
            For i = 1 To deleteAttachFile.Count
                DocCommFunc.DeleteBinaryFiles(deleteAttachFile.Item(i).ToString, docVer, Me.docTypeID)
            Next
        End If
        '更新文件附件
        Dim lv As ListView = CType(Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Controls("lvFile"), ListView)
        Dim strfiletitle As String
        Dim strfilepath As String
        Dim attachFile As String
        For i = 0 To lv.Items.Count - 1
            strfiletitle = lv.Items(i).Text
            strfilepath = lv.Items(i).SubItems(1).Text
            ' A backslash marks a newly picked local file. It is uploaded under the id plus its
            ' 1-based list position: for doc A1 in row index 2, i + 1 is evaluated before the
            ' concatenation, giving A1__attachfile3.
            If InStr(1, strfilepath, "\") > 0 Then    '上传新的附件
                attachFile = docId & "__attachfile" & i + 1
                DocCommFunc.UpLoadFile(strfilepath, attachFile, docVer, Me.docTypeID)
            Else
                '原来附件没有删除,需要更新文件标题
                If deleteAttachFile.Count > 0 Then
                    '更新图档附件标题
                    DocCommFunc.UpdateBinaryFiles(strfiletitle, docId & "__attachfile" & i + 1, docVer, Me.docTypeID)
                End If
            End If
        Next
    End Sub

    '下载图档
    Private Sub ToolStripButtonDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDownload.Click
        Dim docVer As String
        ' Gets the download directory and the current id and version, with Nothing becoming "",
        ' before checking the download right.
        Dim curLoadPath As String = Common.UilCommFunc.GetDownLoadDir(0, "")  '获取下载路径
        Dim docId As String = IIf(IsNothing(Me.curOBJ.Item("oid").Value), "", Me.curOBJ.Item("oid").Value).ToString
        Dim version As String = IIf(IsNothing(Me.curOBJ.Item("version").Value), "", Me.curOBJ.Item("version").Value).ToString    '不使用DocVer变量会出错
        If Not g_RightClass.IfHasObjRight(Me.docTypeID, docId, PDMGlobal.RightFlag.DOWNLOAD_RIGHT, version) Then
            MsgBox(ResourceComm.GetResourceInfo("M_CntLdTNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '下载
        If DocCommFunc.FormFileDownLoadFromDB(docId, version, Me.docTypeID, curLoadPath, docVer) Then
            '为下载图档进行数字签名检查
            Dim sigPerson() As PDMGlobal.WkfSigPsn
            ' When GetSignFile returns an empty string, the downloaded file goes through
            ' OfficeSignProcess with the signer list.
            If PostilCommFunc.GetSignFile(docId, version, Me.docTypeID, sigPerson, True, True, "", "", "") = "" Then
                '没有签名文件，则打印图档时插入图片
                Common.FileSignature.OfficeSignProcess(docVer, docId, version, Me.docTypeID, sigPerson, WorkFlowDataType.WKF_DOCUMENT)
            End If
            MsgBox(ResourceComm.GetResourceInfo("M_OutpFormFnsh"), MsgBoxStyle.Information)       '打印表单完毕
            BrlCommFunc.SaveToLog(docId, "", Me.docTypeID, g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_OutpForm"), True, "")
        End If
    End Sub

    '各种控件事件
    '文本框内容改变
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim curControl As TextBox = CType(sender, System.Windows.Forms.TextBox)
        Try
            Dim colObj As PdmDocFactory
            ' The sender's Name is the property name, which is how each handler finds its
            ' property. Any exception, such as a failed lookup or conversion, is swallowed and
            ' leaves the value unchanged.
            colObj = Me.curOBJ.Item(curControl.Name)

            If colObj.IsSingle Then
                ' For Single properties a blank box stores 0. Text that cannot be converted to
                ' Single throws and keeps the previous value.
                If Trim(curControl.Text) = "" Then  '如果文本框为空，则设为0
                    colObj.Value = 0
                Else
                    colObj.Value = CType(Trim(curControl.Text), Single)
                End If
            Else
                '类名、状态不能添加引号
                If colObj.IsPassword Then
                    colObj.Value = curControl.Text
                Else
                    colObj.Value = Trim(curControl.Text)
                End If
            End If

            '修改部件编号属性时
            If colObj.Name = Me.curOBJ.ClsIdField Then
                '部件编号
                Me.curOBJ.ObjId = colObj.Value.ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    '富文本框内容改变
    Private Sub richText_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim curControl As RichTextBox = CType(sender, System.Windows.Forms.RichTextBox)
        Try
            Dim colObj As PdmDocFactory
            ' Same rules as txt_TextChanged, applied to the rich text boxes of long properties.
            colObj = Me.curOBJ.Item(curControl.Name)

            If colObj.IsSingle Then
                If Trim(curControl.Text) = "" Then  '如果文本框为空，则设为0
                    colObj.Value = 0
                Else
                    colObj.Value = CType(Trim(curControl.Text), Single)
                End If
            Else
                '类名、状态不能添加引号
                If colObj.IsPassword Then
                    colObj.Value = curControl.Text
                Else
                    colObj.Value = Trim(curControl.Text)
                End If
            End If

            '修改部件编号属性时
            If colObj.Name = Me.curOBJ.ClsIdField Then
                '部件编号
                Me.curOBJ.ObjId = colObj.Value.ToString
            End If
        Catch ex As Exception
        End Try
    End Sub

    '下拉菜单内容改变 
    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim curControl As ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        Try
            Dim colObj As PdmDocFactory
            colObj = Me.curOBJ.Item(curControl.Name)
            ' Stores the shown text, so the blank item stores an empty string.
            colObj.Value = curControl.Text
        Catch ex As Exception
        End Try
    End Sub

    '日期型改变
    Private Sub dtp_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim curControl As DateTimePicker = CType(sender, System.Windows.Forms.DateTimePicker)
        Try
            Dim colObj As PdmDocFactory
            colObj = Me.curOBJ.Item(curControl.Name)
            ' Stores the picker's Date value, not a string.
            colObj.Value = curControl.Value
        Catch ex As Exception
        End Try
    End Sub

    '复选框改变
    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim curControl As CheckBox = CType(sender, System.Windows.Forms.CheckBox)
        Try
            Dim colObj As PdmDocFactory
            colObj = Me.curOBJ.Item(curControl.Name)
            ' Check boxes store 1 or 0, matching how CreateChk reads values.
            colObj.Value = IIf(curControl.Checked, 1, 0)
        Catch ex As Exception
        End Try
    End Sub

    '附件视图试图右键菜单显示
    Private Sub lvFile_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim lv As ListView = CType(sender, ListView)
        ' The attachment menu is attached to the list on a mouse-up, not when the list is created.
        lv.ContextMenuStrip = Me.ContextMenuStripAttachFile
    End Sub

    '添加附件试图的菜单事件
    Private Sub ToolStripMenuItemNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemNew.Click
        Me.OpenFileDlg.CheckFileExists = True
        Me.OpenFileDlg.CheckPathExists = True
        Me.OpenFileDlg.ShowReadOnly = False
        Me.OpenFileDlg.Filter = ResourceComm.GetResourceInfo("M_allfile")
        Me.OpenFileDlg.FileName = ""
        Me.OpenFileDlg.ShowDialog()
        ' A cancelled dialog leaves FileName empty, so nothing is added.
        Dim destfilepath As String = Me.OpenFileDlg.FileName
        If destfilepath = "" Then Exit Sub
        '添加附件清单
        Dim destoid As String
        ' The new row's title is the current oid, or "temp" while no oid is set.
        destoid = CType(Me.curOBJ.Item("oid").Value, String)
        If destoid Is Nothing Then
            destoid = "temp"
        End If

        Dim lv As ListView = CType(Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Controls("lvFile"), ListView)
        Dim lvitem As ListViewItem

        lvitem = lv.Items.Add(destoid)
        ' The second column keeps the full local path. Its backslash is what marks the row as new
        ' for saving, viewing, deleting and downloading.
        lvitem.SubItems.Add(destfilepath)
    End Sub

    '删除附件试图的菜单事件
    Private Sub ToolStripMenuItemDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDel.Click
        Dim lv As ListView = CType(Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Controls("lvFile"), ListView)
        If lv.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctBTDelOp"), MsgBoxStyle.Information)
            Exit Sub
        End If


        '记录删除的附件，因为是顺序比对，所以用Collection删除元素时，应该从大号到小号;用key删除，但是由于中文无法当key，所以另想他法
        Dim destfiletitle As String = lv.FocusedItem.Text

        If MsgBox(ResourceComm.GetResourceInfo("M_DelBT") + " 【" + destfiletitle + "】" + ResourceComm.GetResourceInfo("M_ma") + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim destfilepath As String = lv.FocusedItem.SubItems(1).Text
        ' InStr's position is used as a Boolean. Only stored attachments, whose name has no
        ' backslash, are recorded for deletion at save time; new local files are just dropped from
        ' the list.
        If InStr(1, destfilepath, "\") Then     '也不用判断boolean值，不能跟上一步合并，因为删除时，不能保证题目都是唯一的
        Else
            Me.deleteAttachFile.Add(destfiletitle)
        End If

        '删除附件清单
        lv.Items.Remove(lv.FocusedItem)
    End Sub

    '查看附件视图的菜单事件
    Private Sub ToolStripMenuItemView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemView.Click
        Dim lv As ListView = CType(Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Controls("lvFile"), ListView)
        If lv.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctBTVwOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '查看附件时，会重复创建两个附件选项卡，去掉重复的
        Dim destfiletitle As String = lv.FocusedItem.Text
        Dim destfilepath As String = lv.FocusedItem.SubItems(1).Text
        ' A new local file is opened directly. A stored one is first fetched with GetFileToLocal,
        ' and is viewed only if that succeeds.
        If InStr(1, destfilepath, "\") > 0 Then
            ' The extension is the text after the last dot; with no dot, InStrRev gives 0 and the
            ' whole name is used.
            Dim doctype As PDMGlobal.pdmfileType = g_FileType.GetFileType(Microsoft.VisualBasic.Right(destfilepath, Len(destfilepath) - InStrRev(destfilepath, ".")), "ext")
            PDMView.DocView(destfilepath, doctype, "", False, 0)
        ElseIf DocCommFunc.GetFileToLocal(destfiletitle, destfilepath, Me.curOBJ.Item("version").Value.ToString, False, "", "", Me.docTypeID) Then
            Dim doctype As PDMGlobal.pdmfileType = g_FileType.GetFileType(Microsoft.VisualBasic.Right(destfilepath, Len(destfilepath) - InStrRev(destfilepath, ".")), "ext")
            PDMView.DocView(destfilepath, doctype, "", True, 0)
        End If
    End Sub

    '下载附件视图的菜单事件
    Private Sub ToolStripMenuItemDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click
        Dim lv As ListView = CType(Me.TabCtl.TabPages(Me.TabCtl.TabPages.Count - 1).Controls("lvFile"), ListView)
        If lv.FocusedItem Is Nothing Then
            MsgBox(ResourceComm.GetResourceInfo("M_SlctBTLdOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '下载附件时，会重复创建两个附件选项卡，去掉重复的
        Dim destfiletitle As String = lv.FocusedItem.Text
        Dim destfilepath As String = lv.FocusedItem.SubItems(1).Text
        ' Files not yet uploaded cannot be downloaded.
        If InStr(1, destfilepath, "\") > 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_NwBTNLd"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim extension As String = Microsoft.VisualBasic.Right(destfilepath, Len(destfilepath) - InStrRev(destfilepath, "."))
        Dim fileName As String
        Dim dirPath As String
        ' The save dialog is filtered to the attachment's own extension; an empty result means
        ' cancelled.
        Dim srcFilePath As String = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_chodwpath"), destfilepath, ResourceComm.GetResourceInfo("M_file") & " (*." & extension & ")|*." & extension, SaveFileDlg, True)

        If srcFilePath = "" Then
            Exit Sub
        End If

        ' Splits the chosen path at its last backslash: "C:\out\a.doc" gives the directory
        ' "C:\out" and the name "a.doc".
        dirPath = Mid(srcFilePath, 1, InStrRev(srcFilePath, "\") - 1)
        fileName = Mid(srcFilePath, InStrRev(srcFilePath, "\") + 1)

        If DocCommFunc.DownLoadDoc(destfiletitle, destfiletitle, Me.curOBJ.Item("version").Value.ToString, Me.docTypeID, fileName, dirPath, "") Then
            MsgBox(ResourceComm.GetResourceInfo("M_SubordinateFile") + " [ " + destfiletitle + " ] " + ResourceComm.GetResourceInfo("M_downloadcom") + "。", MsgBoxStyle.Information)
        End If
    End Sub

End Class
