' Edits one class property in a dialog: the caller sets the public fields before showing it,
' OnLoad fills the controls from ClassAttr or from defaults and locks fields by Operate,
' IsBaseAttr and IsLastOnlyAttr, and OK sends the values to ConfigCommFunc.CreateAttr or
' UpdateAttr. The dialog closes with OK only when that call returns an empty string.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>
''' 类属性编辑：新增、修改、查看一个类属性(classprops)，保存走 ConfigCommFunc.CreateAttr / UpdateAttr
''' </summary>
Public Class FrmClassAttributeEdit
    Inherits Form

    ''' <summary>
    ''' Operate picks create or update on OK and which fields stay editable; isView disables
    ''' everything except Cancel.
    ''' </summary>
    Public Operate As PDMGlobal.OpType
    Public ClassAttr As ClassProperty
    Public ClassId As String
    Public ClassType As String
    Public IsBaseAttr As Boolean
    ''' <summary>
    ''' When set, the unique checkbox is disabled.
    ''' </summary>
    Public IsLastOnlyAttr As Boolean
    ''' <summary>
    ''' Passed unchanged to CreateAttr or UpdateAttr.
    ''' </summary>
    Public DisplayIndex As Integer

    Friend txtId As New TextBox
    Friend txtName As New TextBox
    Friend cboType As New ComboBox
    Friend txtLength As New TextBox
    Friend txtDefault As New TextBox
    Friend cboControl As New ComboBox
    Friend chkNull As New CheckBox
    Friend chkOnly As New CheckBox
    ''' <summary>
    ''' Only OK needs an event handler; Cancel closes through its DialogResult.
    ''' </summary>
    Friend WithEvents cmdOK As New Button
    Friend cmdCancel As New Button

    '控件类型与 classprops.attr 的对应(见 ConfigCommFunc.GetAttributeControl)
    Private ReadOnly controlAttrs() As Integer = {256, 128, 8192}

    Public Sub New()
        Text = "属性"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Drawing.Size(330, 290)
        ' Captions and boxes are paired by index, and row i sits at y = 12 + i * 30, so the sixth
        ' row (control) is at 162 and the checkboxes go below it at 192.
        Dim captions() As String = {"属性标识", "属性名称", "数据类型", "长度", "默认值", "控件"}
        Dim boxes() As Control = {txtId, txtName, cboType, txtLength, txtDefault, cboControl}
        For i As Integer = 0 To captions.Length - 1
            Controls.Add(New Label With {.Text = captions(i), .Location = New Drawing.Point(12, 15 + i * 30), .AutoSize = True})
            boxes(i).SetBounds(100, 12 + i * 30, 210, 21)
            Controls.Add(boxes(i))
        Next
        cboType.DropDownStyle = ComboBoxStyle.DropDownList
        cboType.Items.AddRange(New Object() {"varchar", "int", "float", "datetime", "bool"})
        cboControl.DropDownStyle = ComboBoxStyle.DropDownList
        ' Items are added in controlAttrs order, so combo index i stands for controlAttrs(i) in
        ' OnLoad and cmdOK_Click.
        For Each attr As Integer In controlAttrs
            cboControl.Items.Add(ConfigCommFunc.GetAttributeControl(attr))
        Next
        chkNull.Text = "允许为空"
        chkNull.SetBounds(100, 192, 100, 21)
        chkOnly.Text = "唯一"
        chkOnly.SetBounds(210, 192, 100, 21)
        cmdOK.Text = "确定"
        cmdOK.SetBounds(140, 245, 80, 25)
        cmdCancel.Text = "取消"
        cmdCancel.SetBounds(230, 245, 80, 25)
        cmdCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {chkNull, chkOnly, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' New property defaults: first data type (varchar), length 50, first control, nullable.
        If ClassAttr Is Nothing Then
            cboType.SelectedIndex = 0
            txtLength.Text = "50"
            cboControl.SelectedIndex = 0
            chkNull.Checked = True
        Else
            txtId.Text = ClassAttr.Name
            txtName.Text = ClassAttr.PdmAlias
            cboType.SelectedIndex = Math.Max(cboType.Items.IndexOf(LCase(ClassAttr.DataType)), 0)
            txtLength.Text = CStr(ClassAttr.Length)
            txtDefault.Text = ClassAttr.DefaultValue
            cboControl.SelectedIndex = Math.Max(Array.IndexOf(controlAttrs, ClassAttr.Attrib), 0)
            chkNull.Checked = (ClassAttr.PdmNull <> 0)
            chkOnly.Checked = (ClassAttr.IsOnly <> 0)
        End If
        '标识、类型、长度建表后不再改；基本属性只改名称；查看时全部只读
        txtId.ReadOnly = (Operate <> PDMGlobal.OpType.isAdd)
        cboType.Enabled = (Operate = PDMGlobal.OpType.isAdd)
        txtLength.ReadOnly = (Operate <> PDMGlobal.OpType.isAdd)
        txtDefault.ReadOnly = IsBaseAttr
        cboControl.Enabled = Not IsBaseAttr
        chkNull.Enabled = Not IsBaseAttr
        chkOnly.Enabled = Not IsBaseAttr AndAlso Not IsLastOnlyAttr
        ' This runs after the per-field locking above, so in view mode even OK is disabled.
        If Operate = PDMGlobal.OpType.isView Then
            For Each ctl As Control In Controls
                If Not ctl Is cmdCancel Then ctl.Enabled = False
            Next
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim propId As String = Trim(txtId.Text)
        Dim propName As String = Trim(txtName.Text)
        ' A blank id or name, or a length that is not numeric, keeps the dialog open.
        If propId = "" Or propName = "" Or Not IsNumeric(txtLength.Text) Then
            MsgBox("属性标识、名称不能为空，长度须为数字", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Math.Max maps "nothing selected" (-1) to the first control value, 256.
        Dim propAttr As Integer = controlAttrs(Math.Max(cboControl.SelectedIndex, 0))
        ' A base attribute keeps its stored Attrib, since its control combo is disabled.
        If Not ClassAttr Is Nothing AndAlso IsBaseAttr Then propAttr = ClassAttr.Attrib
        Dim result As String
        If Operate = PDMGlobal.OpType.isAdd Then
            result = ConfigCommFunc.CreateAttr(ClassType, ClassId, propId, propName, propAttr, cboType.Text, CInt(txtLength.Text), Trim(txtDefault.Text), IIf(chkNull.Checked, 1, 0), DisplayIndex, IIf(chkOnly.Checked, 1, 0))
        Else
            result = ConfigCommFunc.UpdateAttr(ClassType, ClassId, propId, propName, propAttr, cboType.Text, CInt(txtLength.Text), Trim(txtDefault.Text), IIf(chkNull.Checked, 1, 0), DisplayIndex, IIf(chkOnly.Checked, 1, 0))
        End If
        ' A non-empty result is shown as a message and the dialog stays open for correction.
        If result <> "" Then
            MsgBox(result, MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Setting DialogResult closes the modal dialog and reports success to the caller.
        DialogResult = DialogResult.OK
    End Sub
End Class
