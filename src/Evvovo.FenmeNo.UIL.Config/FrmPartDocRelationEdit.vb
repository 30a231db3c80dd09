' Edits one rule that pairs a part-revision property with a document property, optionally with a
' relation and a digit count. The constructor lays out the controls. OnLoad fills both property
' lists and preloads any existing rule for PartProp and DocProp. The OK handler checks the input
' and passes the values to the global dictionary as an add or an update. Callers set Operate,
' PartProp and DocProp before showing the form, because OnLoad reads them.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>
''' 零件与图文档关系规则编辑：新增、修改、查看一条 pdm127004 规则，保存走 g_Dictionary.Add/UpdatePdmDictionaryRule
''' </summary>
Public Class FrmPartDocRelationEdit
    Inherits Form

    Public Operate As PDMGlobal.OpType
    ''' <summary>
    ''' Holds a property name, not display text. When it is empty, no existing rule is preloaded.
    ''' </summary>
    Public PartProp As String
    Public DocProp As String

    Friend cboPartProp As New ComboBox
    Friend cboRelation As New ComboBox
    Friend txtDigit As New TextBox
    Friend cboDocProp As New ComboBox
    Friend WithEvents cmdOK As New Button
    Friend cmdCancel As New Button
    '与组合框各项同序的属性名
    Private partNames As New List(Of String)
    Private docNames As New List(Of String)

    Public Sub New()
        Text = "零件与图文档关系"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Drawing.Size(330, 170)
        ' Rows are 30 pixels apart and each label sits 3 pixels below its box, so row 3 puts its
        ' label at y 105 and its box at y 102.
        Dim captions() As String = {"零件属性", "关系", "位数", "图文档属性"}
        Dim boxes() As Control = {cboPartProp, cboRelation, txtDigit, cboDocProp}
        For i As Integer = 0 To captions.Length - 1
            Controls.Add(New Label With {.Text = captions(i), .Location = New Drawing.Point(12, 15 + i * 30), .AutoSize = True})
            boxes(i).SetBounds(100, 12 + i * 30, 210, 21)
            Controls.Add(boxes(i))
        Next
        cboPartProp.DropDownStyle = ComboBoxStyle.DropDownList
        cboDocProp.DropDownStyle = ComboBoxStyle.DropDownList
        cboRelation.DropDownStyle = ComboBoxStyle.DropDownList
        ' The blank first item means no relation. While it is selected, the digit field is not
        ' required to be numeric.
        cboRelation.Items.AddRange(New Object() {"", ResourceComm.GetResourceInfo("M_Before"), ResourceComm.GetResourceInfo("M_Back")})
        cmdOK.Text = "确定"
        cmdOK.SetBounds(140, 135, 80, 25)
        cmdCancel.Text = "取消"
        cmdCancel.SetBounds(230, 135, 80, 25)
        cmdCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim partProps As New ColProperties
        partProps.ClsId = "PartRevision"
        partProps.ClassprosInitialize()
        For Each prop As ClassProperty In partProps
            ' The id property is left out of both the list and the combo, so a combo index maps
            ' straight to a property name.
            If Trim(LCase(prop.Name)) <> "id" Then
                partNames.Add(prop.Name)
                cboPartProp.Items.Add(prop.PdmAlias & "(" & prop.Name & ")")
            End If
        Next
        For Each prop As ClassProperty In BRL.Document.DocCommFunc.GetAllProperty()
            docNames.Add(prop.Name)
            cboDocProp.Items.Add(prop.PdmAlias & "(" & prop.Name & ")")
        Next
        ' A name absent from the list gives -1, which leaves the box with no selection, and the OK
        ' handler then rejects the input.
        cboPartProp.SelectedIndex = partNames.IndexOf(PartProp)
        cboDocProp.SelectedIndex = docNames.IndexOf(DocProp)
        cboRelation.SelectedIndex = 0
        For Each rule As PDMGlobal.PdmDictionary In BRL.GlobalDefine.Define.g_Dictionary.PdmDict
            If rule.partName = PartProp And rule.docName = DocProp And PartProp <> "" Then
                ' When several rules match, the last one wins. An operator text that is not among
                ' the items gives -1, which Math.Max turns into the blank item.
                cboRelation.SelectedIndex = Math.Max(cboRelation.Items.IndexOf(rule.objOprate), 0)
                txtDigit.Text = rule.objDigit
            End If
        Next
        '规则以零件属性与图文档属性为键，修改时键不变
        cboPartProp.Enabled = (Operate = PDMGlobal.OpType.add)
        cboDocProp.Enabled = (Operate = PDMGlobal.OpType.add)
        If Operate = PDMGlobal.OpType.loking Then
            cboRelation.Enabled = False
            txtDigit.ReadOnly = True
            cmdOK.Enabled = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' Relation blank means the digit text is not checked. Any other relation requires numeric
        ' digits.
        If cboPartProp.SelectedIndex < 0 Or cboDocProp.SelectedIndex < 0 Or (cboRelation.Text <> "" And Not IsNumeric(txtDigit.Text)) Then
            MsgBox("请选择零件属性与图文档属性，位数须为数字", MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim result As String
        If Operate = PDMGlobal.OpType.add Then
            result = BRL.GlobalDefine.Define.g_Dictionary.AddPdmDictionaryRule(partNames(cboPartProp.SelectedIndex), docNames(cboDocProp.SelectedIndex), cboRelation.Text, Trim(txtDigit.Text))
        Else
            ' Update sends the original PartProp and DocProp rather than the combo selections.
            result = BRL.GlobalDefine.Define.g_Dictionary.UpdatePdmDictionaryRule(PartProp, DocProp, cboRelation.Text, Trim(txtDigit.Text))
        End If
        ' A non-empty result is an error message. The dialog stays open so the user can correct
        ' the input.
        If result <> "" Then
            MsgBox(result, MsgBoxStyle.Information)
            Exit Sub
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
