' Creates, edits or shows one part category with its name, id and remark characteristics, priority
' and default flag. OnLoad proposes the next free priority, then fills the fields from the global
' category table when PartTypeName matches a row. The OK handler checks the input and changes the
' priority first if it was edited. It then creates or updates the category and writes a log entry.
' oldOrder links the two steps, letting the handler tell whether the priority changed. Callers set
' Operate and PartTypeName before showing the form.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine

''' <summary>
''' 零件分类编辑：新增、修改、查看一个零件分类，保存走 g_PartTypeProcess.Create / Update
''' </summary>
Public Class FrmPartTypeEdit
    Inherits Form

    Public Operate As PDMGlobal.OpType
    Public PartTypeName As String

    Friend txtName As New TextBox
    Friend txtIdCharacter As New TextBox
    Friend txtRemarkCharacter As New TextBox
    Friend txtOrder As New TextBox
    Friend chkDefault As New CheckBox
    Friend WithEvents cmdOK As New Button
    Friend cmdCancel As New Button
    ''' <summary>
    ''' Priority as loaded. The OK handler compares it with the text box to decide whether
    ''' ChangeOrder must run.
    ''' </summary>
    Private oldOrder As String

    Public Sub New()
        Text = "零件分类"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Drawing.Size(330, 200)
        Dim captions() As String = {"分类名称", "代号特征", "备注特征", "优先级"}
        Dim boxes() As Control = {txtName, txtIdCharacter, txtRemarkCharacter, txtOrder}
        For i As Integer = 0 To captions.Length - 1
            Controls.Add(New Label With {.Text = captions(i), .Location = New Drawing.Point(12, 15 + i * 30), .AutoSize = True})
            boxes(i).SetBounds(100, 12 + i * 30, 210, 21)
            Controls.Add(boxes(i))
        Next
        chkDefault.Text = "默认分类"
        ' Placed where a fifth row would be, at 12 + 4 * 30 = 132.
        chkDefault.SetBounds(100, 132, 150, 21)
        cmdOK.Text = "确定"
        cmdOK.SetBounds(140, 165, 80, 25)
        cmdCancel.Text = "取消"
        cmdCancel.SetBounds(230, 165, 80, 25)
        cmdCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {chkDefault, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        ' A new category defaults to one above the highest existing priority, so a maximum of 5
        ' gives 6.
        oldOrder = CStr(Define.g_PartTypeProcess.MaxOrder + 1)
        txtOrder.Text = oldOrder
        ' Each column of this table is one category. Row 1 holds the name, row 2 the id
        ' characteristic, row 3 the priority, row 4 the remark characteristic and row 5 the
        ' default flag.
        Dim colPartType(,) As String = Define.g_PartTypeProcess.ColPartType
        For i As Integer = 0 To UBound(colPartType, 2)
            If PartTypeName <> "" AndAlso colPartType(1, i) = PartTypeName Then
                txtName.Text = PartTypeName
                txtIdCharacter.Text = colPartType(2, i)
                oldOrder = colPartType(3, i)
                txtOrder.Text = oldOrder
                txtRemarkCharacter.Text = colPartType(4, i)
                ' Only the text "1" counts as the default category.
                chkDefault.Checked = (colPartType(5, i) = "1")
                Exit For
            End If
        Next
        txtName.ReadOnly = (Operate <> PDMGlobal.OpType.isAdd)
        If Operate = PDMGlobal.OpType.isView Then
            ' Labels and the OK button are disabled too, leaving only cancel usable.
            For Each ctl As Control In Controls
                If Not ctl Is cmdCancel Then ctl.Enabled = False
            Next
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim name As String = Trim(txtName.Text)
        Dim errMsg As String = ""
        If name = "" Or Not IsNumeric(txtOrder.Text) Then
            MsgBox("分类名称不能为空，优先级须为数字", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Empty characteristics skip Verify. The first non-empty one that fails stops the save.
        For Each character As String In New String() {Trim(txtIdCharacter.Text), Trim(txtRemarkCharacter.Text)}
            If character <> "" Then errMsg = Define.g_PartTypeProcess.Verify(character)
            If errMsg <> "" Then
                MsgBox(errMsg, MsgBoxStyle.Information)
                Exit Sub
            End If
        Next
        ' Runs only for an existing category whose priority text differs from the loaded value. If
        ' it returns an error, neither Create nor Update runs.
        If txtOrder.Text <> oldOrder And Operate <> PDMGlobal.OpType.isAdd Then errMsg = Define.g_PartTypeProcess.ChangeOrder(oldOrder, txtOrder.Text)
        If errMsg = "" Then
            If Operate = PDMGlobal.OpType.isAdd Then
                errMsg = Define.g_PartTypeProcess.Create(name, Trim(txtIdCharacter.Text), Trim(txtRemarkCharacter.Text), CInt(txtOrder.Text), IIf(chkDefault.Checked, 1, 0), "")
                ' System attributes are created only after the category itself was created.
                If errMsg = "" Then ConfigCommFunc.CreatePartClassSystemAttribute(name)
            Else
                ' Update takes the priority as its last argument, unlike Create.
                errMsg = Define.g_PartTypeProcess.Update(name, Trim(txtIdCharacter.Text), Trim(txtRemarkCharacter.Text), IIf(chkDefault.Checked, 1, 0), CInt(txtOrder.Text))
            End If
        End If
        If errMsg <> "" Then
            MsgBox(errMsg, MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Logging happens only after a successful save, and the action text depends on Operate.
        Call BrlCommFunc.SaveToLog(name, "", "零件设置", Define.g_PdmSystem.CurUser, IIf(Operate = PDMGlobal.OpType.isAdd, "增加零件分类", "修改零件分类"), True, "")
        DialogResult = DialogResult.OK
    End Sub
End Class
