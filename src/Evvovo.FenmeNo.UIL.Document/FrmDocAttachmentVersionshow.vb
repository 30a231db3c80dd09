' Lists the stored versions of one attachment in a list view whose columns come from the
' attachment class's properties. In view mode the user can open or download a version; in compare
' mode the user picks two versions for the caller to read back. The caller fills the public fields
' before showing the form. Load builds the columns with InitLv and then fills the rows from
' DocCommFunc.GetDocAllVer. Every action finds the "version" column by name, so the class
' properties must include one named version.
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.View


Public Class FrmDocAttachmentVersionshow

    Public partId As String     '零件ID
    Public partVer As String    '零件版本
    Public Id As String         '零件或附件内码
    Public FileName As String   '附件名称
    Public docId As String      '附件文整号
    Public clsId As String      '附件图档类别
    Public clsName As String   '附件类型
    Public bCompare As Boolean  '是否比较
    Public version1 As String
    Public version2 As String
    ''' <summary>
    ''' Upper version limit, applied only when Define.FolderObjectShowSetting is "2".
    ''' </summary>
    Public ShowHighVer As Integer

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        If bCompare = True Then                   '控制是否中指定的版本有二个
            If lvDoc.SelectedItems.Count <> 2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_MustSlctTwoVsCmpr"), MsgBoxStyle.Information)
                ' With None, a modal dialog whose button carries a DialogResult stays open, and
                ' the early exit also skips Close, so the user can correct the selection.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            Else
                ' SelectedItems is ordered by list position, so version1 comes from the upper row
                ' and version2 from the lower row, whatever the click order.
                version1 = lvDoc.SelectedItems.Item(0).SubItems(lvDoc.Columns("version").Index).Text
                version2 = lvDoc.SelectedItems.Item(1).SubItems(lvDoc.Columns("version").Index).Text
            End If
        End If
        Me.Close()
    End Sub

    Private Sub frmVersionshow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim item As ListViewItem
        Dim j As Integer
        Dim objRs As BaseDataSet
        Dim ver As Integer
        InitText()
        If bCompare = True Then
            Me.Text = ResourceComm.GetResourceInfo("M_PSlctTwoNdCmprVs")
        Else
            Me.Text = " 附件版本展示--" & Me.FileName
            ' View mode works on one version at a time, so only one row may be selected.
            Me.lvDoc.MultiSelect = False
        End If

        ' Columns must exist before the loop because each column's Name is used as the field name
        ' read from every row.
        InitLv()
        objRs = DocCommFunc.GetDocAllVer(Id, clsId)

        ' With no records the list keeps only its headers.
        If objRs.RecordCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_CnHaveTRecord"), MsgBoxStyle.Information)
            Exit Sub
        End If

        For i = 0 To objRs.RecordCount - 1
            ver = objRs.CurrentDataRow.Item("version")
            ' For example, with ShowHighVer 3, versions 4 and 5 are skipped. The jump still
            ' reaches MoveNext, so the record cursor advances.
            If Define.FolderObjectShowSetting = "2" And ver > ShowHighVer Then
                GoTo LblMoveToNext
            End If
            item = lvDoc.Items.Add(objRs.CurrentDataRow.Item(lvDoc.Columns(0).Name).ToString.Trim)
            For j = 1 To lvDoc.Columns.Count - 1
                If lvDoc.Columns(j).Name = "status" Then
                    ' A status of "1" shows the checkout text, and any other value shows the
                    ' effect text.
                    item.SubItems.Add(IIf(objRs.CurrentDataRow.Item(lvDoc.Columns(j).Name).ToString = "1", ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString)
                Else
                    item.SubItems.Add(objRs.CurrentDataRow.Item(lvDoc.Columns(j).Name).ToString.Trim)
                End If
            Next
LblMoveToNext:
            objRs.MoveNext()
        Next
    End Sub

    Private Sub InitText()
        cmdExit.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
        ToolStripMenuItemViewDoc.Text = ResourceComm.GetResourceInfo("C_view")
        ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_download")
        Me.Text = ResourceComm.GetResourceInfo("M_TVsShow")
    End Sub

    Private Sub InitLv()
        Dim objData As ClassProp.ClassProps
        ' Clearing first keeps a repeated call from adding duplicate columns.
        lvDoc.Columns.Clear()
        objData = BRL.Common.ClassDesign.ClassAllProps(clsId)
        lvDoc.Columns.Add("filename", "文件名", 80)
        Do While Not objData.EOF
            ' These properties get no column. filename is excluded because it is already the first
            ' column, which becomes each item's main text.
            If objData.Prop <> "oid" And objData.Prop <> "name" And _
               objData.Prop <> "securitylevel" And objData.Prop <> "EvvovoObjectId" And _
                objData.Prop <> "filename" Then
                lvDoc.Columns.Add(objData.Prop, objData.Name, 80)
            End If
            objData.MoveNext()
        Loop
    End Sub

    Private Sub lvDoc_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvDoc.MouseDown
        Dim itm As ListViewItem
        ' Compare mode offers no view or download menu.
        If bCompare = True Then Exit Sub
        itm = Me.lvDoc.GetItemAt(e.X, e.Y)
        If itm Is Nothing Then
            ' The menu is attached only while the click lands on an item, so a right-click on
            ' empty space shows nothing.
            Me.lvDoc.ContextMenuStrip = Nothing
            Exit Sub
        End If
        Me.lvDoc.ContextMenuStrip = Me.ContextMenuStripDoc
    End Sub

    Private Sub ToolStripMenuItemViewDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvDoc.DoubleClick, ToolStripMenuItemViewDoc.Click
        Dim strVer As String

        ' Uses the focused item, which can differ from the selected one.
        strVer = lvDoc.FocusedItem.SubItems(lvDoc.Columns("version").Index).Text

        Cursor = Cursors.WaitCursor
        PDMView.DocViewWithPDMBrowser(clsId, Id, strVer, True, "", "")
        Cursor = Cursors.Arrow
    End Sub

    Private Sub ToolStripMenuItemDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click
        Dim strPath As String
        Dim version As Integer = lvDoc.FocusedItem.SubItems(lvDoc.Columns("version").Index).Text
        Dim strFileName As String
        Dim bHasSignature As Boolean
        Dim strDownFile As String
        ' 判断零件对象权限
        If Not Define.g_RightClass.IfHasObjRight("PartMaster", Me.partId, RightType.DownLoadFiles, Me.partVer) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NLdTQxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Without workflow, bHasSignature stays False and the download goes straight to a folder.
        If Define.g_FunctionConfig.HasWorkFlow = True Then
            If MsgBox(ResourceComm.GetResourceInfo("M_wheopsigninfor"), MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
                bHasSignature = True
            Else
                bHasSignature = False
            End If
        End If

        Cursor = Cursors.WaitCursor
        strFileName = lvDoc.FocusedItem.Text
        If bHasSignature = True Then
            ' Rows 1 to 5 of column 1 carry the id, version, class, document number and file name.
            ' Row 0 and column 0 are left empty.
            Dim strAry(5, 1) As String
            strAry(1, 1) = Me.Id
            strAry(2, 1) = version.ToString
            strAry(3, 1) = Me.clsId
            strAry(4, 1) = Me.docId
            strAry(5, 1) = strFileName
            Common.FileSignature.PrintDocSign(strAry, 3)
        Else
            strPath = Common.UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_obtaindwpath"), True)
            ' An empty path means the user cancelled, so the cursor is restored before leaving.
            If strPath = "" Then
                Cursor = Cursors.Arrow
                Exit Sub
            End If
            ' The DataInDb bit of the type attributes selects a database download; otherwise the
            ' file-store download is used.
            If (Define.g_DocType.GetTypeAttr(Me.clsId) And DocTypeAttr.DataInDb) = DocTypeAttr.DataInDb Then
                ' Logging and the success message happen only when the download returns True.
                If DocCommFunc.FormFileDownLoadFromDB(Me.Id, version, Me.clsId, strPath, "") = True Then
                    BrlCommFunc.SaveToLog(Me.docId, strFileName, clsName, _
                                          Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " 【 " & strFileName & " 】 " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
                End If
            Else
                If DocCommFunc.DownLoadDoc(Me.Id, strFileName, version, clsId, strDownFile, strPath, "") Then
                    BrlCommFunc.SaveToLog(Me.docId, strFileName, clsName, _
                                          Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True, "")
                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " 【 " & strFileName & " 】 " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
                End If
            End If
        End If
        Cursor = Cursors.Arrow
    End Sub
End Class
