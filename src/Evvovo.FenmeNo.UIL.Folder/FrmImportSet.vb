' A settings dialog for an import. The caller sets ImportType (0, 1 or 2) and IsDragDrop before
' the form loads, because Load reads both to fill the class list and to show or hide option
' controls. On OK, the chosen class and every option are copied into the public fields, and
' DialogResult is set to OK. The caller then reads those fields.
Imports Evvovo.FenmeNo.BRL.GlobalDefine

''' <summary>
''' 导入设置：导入类别、文件或目录、编号方式，采集导入的生成选项及归并设置，Excel导入是否更新。
''' ImportType 0 本地文件，1 采集，2 Excel，与 FrmImport 一致。
''' </summary>
Public Class FrmImportSet
    Public ImportType As Integer
    Public FolderId As Integer
    Public IsDragDrop As Boolean

    Public IsSelectFile As Boolean
    Public ClsId As String
    Public ClsName As String
    Public ClsType As String
    Public IDCreateMode As String
    Public IsCreateFolder As Boolean
    Public IsUpdate As Boolean
    Public IsCreatePart As Boolean
    Public IsCreateDoc As Boolean
    Public IsCreatePartStr As Boolean
    Public IsCreatePartToDoc As Boolean
    Public IsTitleReplaceBom As Boolean
    Public GBSet As Integer
    Public GBId As String
    Public GBSeperator As String
    Public GBUniteItem() As String

    Private Sub FrmImportSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '类别：文档类型（叶节点）；Excel 导入另有零件、零件结构、人员
        For Each t As String() In Define.g_DocType.GetLeafDocType()
            ' Each class item is an array of id, display name and kind, and document types have
            ' the kind "doc". CboClass_Format shows index 1, and BtnOK_Click copies all three
            ' fields.
            CboClass.Items.Add(New String() {t(0), t(1), "doc"})
        Next
        If ImportType = 2 Then
            CboClass.Items.Add(New String() {"partrevision", "零件", "partrevision"})
            CboClass.Items.Add(New String() {"parttopart", "零件结构", "parttopart"})
            CboClass.Items.Add(New String() {"psn", "人员", "psn"})
        End If
        ' CboIDMode and CboGBSet are set to index 0 unconditionally, so each must already hold at
        ' least one item or this line throws.
        If CboClass.Items.Count > 0 Then CboClass.SelectedIndex = 0
        CboIDMode.SelectedIndex = 0
        CboGBSet.SelectedIndex = 0

        ' The file-or-folder choice is hidden for Excel import and for drag-drop. A drag-drop
        ' import still counts as a file selection in BtnOK_Click.
        GrpSource.Visible = (ImportType <> 2) And Not IsDragDrop
        CboIDMode.Visible = (ImportType = 0)
        LblIDMode.Visible = CboIDMode.Visible
        ChkCreateFolder.Visible = (ImportType = 0)
        GrpCatch.Visible = (ImportType = 1)
        ChkUpdate.Visible = (ImportType = 2)
    End Sub

    Private Sub CboClass_Format(ByVal sender As Object, ByVal e As ListControlConvertEventArgs) Handles CboClass.Format
        e.Value = CType(e.ListItem, String())(1)
    End Sub

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        ' With no class selected, OK does nothing and the dialog stays open.
        If CboClass.SelectedItem Is Nothing Then Exit Sub
        Dim cls() As String = CType(CboClass.SelectedItem, String())
        ClsId = cls(0)
        ClsName = cls(1)
        ClsType = cls(2)
        IsSelectFile = RdoFile.Checked Or IsDragDrop
        ' Only the text before the first space is kept, so an entry such as "1 abc" gives "1".
        IDCreateMode = Split(CboIDMode.Text, " ")(0)
        IsCreateFolder = ChkCreateFolder.Checked
        IsUpdate = ChkUpdate.Checked
        IsCreatePart = ChkCreatePart.Checked
        IsCreateDoc = ChkCreateDoc.Checked
        IsCreatePartStr = ChkCreatePartStr.Checked
        IsCreatePartToDoc = ChkCreatePartToDoc.Checked
        IsTitleReplaceBom = ChkTitleReplaceBom.Checked
        GBSet = CboGBSet.SelectedIndex
        GBId = TxtGBId.Text
        GBSeperator = TxtGBSeperator.Text
        ' Empty text gives a one-element array holding an empty string, not an empty array.
        GBUniteItem = Split(TxtGBUniteItem.Text, ",")
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
