' Shows the file types in a caller-supplied collection as rows of a list view and lets the user
' pick one. On confirm, it copies either the viewer path or the creating-software path from that
' row into a public field, depending on SelectType, and closes with OK. Callers must set
' FileTypeCol and SelectType before showing the form, because Load reads them. The column order
' built in InitLv must match the subitem indexes read in Button1_Click.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Declare
Public Class FrmSelectPlugView
    Inherits CustomForm

    ''' <summary>
    ''' Enumerated on Load with each element taken as a PDMGlobal.pdmfileType.
    ''' </summary>
    Public FileTypeCol As Collection
    Public ViewSoftDir As String
    Public CreateSoftDir As String
    ''' <summary>
    ''' 1 requires a non-empty viewer path and 2 takes the creating-software path. Any other value
    ''' closes with OK and sets neither path field.
    ''' </summary>
    Public SelectType As Integer
    Private Sub FrmSelectPlugView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call InitLv()

        Call FillFileType()

    End Sub
    Private Sub InitLv()

        Me.lvInfo.Items.Clear()
        Me.lvInfo.Columns.Clear()
        Me.lvInfo.Columns.Add(ResourceComm.GetResourceInfo("M_filetype") + ResourceComm.GetResourceInfo("C_logo"), 80, HorizontalAlignment.Left)
        Me.lvInfo.Columns.Add(ResourceComm.GetResourceInfo("C_filetypesuffix"), 80, HorizontalAlignment.Left)
        Me.lvInfo.Columns.Add(ResourceComm.GetResourceInfo("C_produSoft"), 80, HorizontalAlignment.Left)
        Me.lvInfo.Columns.Add("产生软件路径", 80, HorizontalAlignment.Left)
        Me.lvInfo.Columns.Add("第三方浏览器", 80, HorizontalAlignment.Left)
        Me.lvInfo.Columns.Add("第三方浏览器路径", 200, HorizontalAlignment.Left)
        Me.Text = "文件类型选择"
    End Sub
    ' 功能     填入文件类型到列表
    ' 输入参数 TypeCol集合
    Private Sub FillFileType()
        Dim lvItem As ListViewItem
        Dim pdmfileType As PDMGlobal.pdmfileType

        ' Subitem indexes follow the column order: 0 is fileId and 3 is createSoftDir, which is
        ' read for SelectType 2. Index 5 is viewSoftDir, which is read for SelectType 1.
        For Each pdmfileType In FileTypeCol
            lvItem = Me.lvInfo.Items.Add(pdmfileType.fileId)
            lvItem.SubItems.Add(pdmfileType.fileExt)
            lvItem.SubItems.Add(pdmfileType.createSoft)
            lvItem.SubItems.Add(pdmfileType.createSoftDir)
            lvItem.SubItems.Add(pdmfileType.viewSoft)
            lvItem.SubItems.Add(pdmfileType.viewSoftDir)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim itemSelect As ListViewItem
        itemSelect = Me.lvInfo.FocusedItem

        If itemSelect Is Nothing Then
            MsgBox("请选择一种文件类型。", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
            Return
        End If


        If SelectType = 1 Then
            Me.ViewSoftDir = itemSelect.SubItems(5).Text

            ' An empty viewer path leaves DialogResult unset, so the form stays open for another
            ' choice.
            If Me.ViewSoftDir = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_NoSetViewSoftPath"), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)

                Exit Sub
            End If
        ElseIf SelectType = 2 Then
            ' Unlike the viewer path, an empty creating-software path is accepted.
            Me.CreateSoftDir = itemSelect.SubItems(3).Text
        End If


        Me.DialogResult = DialogResult.OK
    End Sub


End Class
