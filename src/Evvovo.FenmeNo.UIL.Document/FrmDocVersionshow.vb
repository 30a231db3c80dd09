' Lists every version of one document and lets the user either pick two versions to compare or
' open and download a single version. The caller sets the public fields before showing the form.
' On load, InitText sets captions, InitLv builds one column per class property, and the rows are
' then filled by column name. This order matters because row filling reads each column's Name as
' its field key. In compare mode the OK handler writes the two chosen versions back to version1
' and version2 for the caller. Otherwise, a context menu or a double-click opens or downloads the
' focused version.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Function
Public Class FrmDocVersionshow
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "公共变量定义"
    ''' <summary>
    ''' Record key passed to the version query, the status lookup, the open call and the download
    ''' call; docId is only shown in captions, messages, print data and the log.
    ''' </summary>
    Public Id As String
    Public docId As String
    Public clsId As String
    Public clsName As String
    ''' <summary>
    ''' Selects the mode: True allows multi-select and requires two picks on OK; False keeps single
    ''' select and enables the row context menu.
    ''' </summary>
    Public bCompare As Boolean

    ''' <summary>
    ''' Output fields, filled from the "version" column of the two selected rows only when the
    ''' compare check passes.
    ''' </summary>
    Public version1 As String
    Public version2 As String
    ''' <summary>
    ''' Highest version shown when Define.FolderObjectShowSetting is "2"; any other setting shows
    ''' all versions.
    ''' </summary>
    Public ShowHighVer As Integer
    Public IsPartAttachment As Boolean
#End Region


    ''' <summary>
    ''' Setting DialogResult to None before exiting keeps the dialog open after a wrong pick. With
    ''' one or three rows selected, the message appears and nothing is written back.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        If bCompare Then
            If Me.lvDoc.SelectedItems.Count <> 2 Then
                MsgBox(ResourceComm.GetResourceInfo("M_MustSlctTwoVsCmpr"), MsgBoxStyle.Information)
                Me.DialogResult = Windows.Forms.DialogResult.None
                Exit Sub
            Else
                version1 = Me.lvDoc.SelectedItems(0).SubItems(Me.lvDoc.Columns.Item("version").Index).Text
                version2 = Me.lvDoc.SelectedItems(1).SubItems(Me.lvDoc.Columns.Item("version").Index).Text

            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Captions must be set before InitLv runs, and InitLv must run before the rows are filled,
    ''' because each row looks up its fields by column name.
    ''' </summary>
    Private Sub frmVersionshow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()
        If bCompare Then
            Me.Text = ResourceComm.GetResourceInfo("M_PSlctTwoNdCmprVs")
        Else
            Me.Text = " " & ResourceComm.GetResourceInfo("M_TVsShow") & "--" & docId
            Me.lvDoc.MultiSelect = False
        End If
        InitLv()
        Dim oDataSet As BaseDataSet
        oDataSet = DocCommFunc.GetDocAllVer(Id, clsId)
        ' When there are no versions, the list keeps its columns but gets no rows.
        If oDataSet.RecordCount = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_CnHaveTRecord"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Dim i As Integer
        Dim aItem As ListViewItem
        Dim j, iVersion As Integer
        ' The dataset works as a cursor, so MoveNext must run on every pass. Skipped rows
        ' therefore jump to the label instead of using Continue. Example: with ShowHighVer = 3,
        ' setting "2" and stored versions 1 to 5, only versions 1 to 3 are added.
        For i = 0 To oDataSet.RecordCount - 1
            iVersion = CInt(oDataSet.CurrentDataRow()("version"))
            If Define.FolderObjectShowSetting = "2" And iVersion > ShowHighVer Then
                GoTo MoveNext
            End If
            aItem = Me.lvDoc.Items.Add(oDataSet.CurrentDataRow()(Me.lvDoc.Columns(0).Name).ToString().Trim())
            For j = 1 To Me.lvDoc.Columns.Count - 1
                If Me.lvDoc.Columns(j).Name = "status" Then
                    ' A stored status of "1" shows the checked-out text. Any other value,
                    ' including empty, shows the effective text.
                    aItem.SubItems.Add(IIf(oDataSet.CurrentDataRow()(Me.lvDoc.Columns(j).Name).ToString() = "1", ResourceComm.GetResourceInfo("C_checkout"), ResourceComm.GetResourceInfo("M_effect")).ToString())
                Else
                    aItem.SubItems.Add(oDataSet.CurrentDataRow()(Me.lvDoc.Columns(j).Name).ToString().Trim())
                End If
            Next
MoveNext:
            oDataSet.MoveNext()
        Next i
    End Sub
    Private Sub InitText()
        With Me
            cmdExit.Text = ResourceComm.GetResourceInfo("C_Fix") & "(&O)"
            ToolStripMenuItemOpenDoc.Text = ResourceComm.GetResourceInfo("C_open")
            ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_download")
            ' This caption is only a default, because the Load handler replaces Me.Text right
            ' after this call.
            .Text = ResourceComm.GetResourceInfo("M_TVsShow")
        End With
    End Sub
    '初始化
    Private Sub InitLv()
        Dim ClassProps As DEL.ClassProp.ClassProps

        ' Each column's key is the property code and its header is the display name. Row filling
        ' and the lookups by "version" and "name" depend on these keys.
        ClassProps = BRL.Common.ClassDesign.ClassAllProps(clsId)

        Do Until ClassProps.EOF
            If ClassProps.Prop <> "oid" Then
                Me.lvDoc.Columns.Add(ClassProps.Prop, ClassProps.Name, 80)
            End If
            ClassProps.MoveNext()
        Loop

    End Sub

    ''' <summary>
    ''' The menu is attached only when the click lands on a row, so a right-click on empty space
    ''' shows nothing. Compare mode never attaches it.
    ''' </summary>
    Private Sub lvDoc_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvDoc.MouseDown
        If bCompare Then Exit Sub
        Dim CurrentItem As ListViewItem
        CurrentItem = Me.lvDoc.GetItemAt(e.X, e.Y)
        If CurrentItem Is Nothing Then
            Me.lvDoc.ContextMenuStrip = Nothing
        Else
            Me.lvDoc.ContextMenuStrip = Me.ContextMenuStripDoc
        End If
    End Sub

    ''' <summary>
    ''' Handles both the menu item and a double-click. GetDocStatus returns two fields joined by
    ''' "%%%%", a checkout flag and a user. Edit mode is used only when the flag is "1" and that
    ''' user is the current user.
    ''' </summary>
    Private Sub ToolStripMenuItemOpenDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemOpenDoc.Click, lvDoc.DoubleClick
        Dim status As String
        Dim Version As Integer
        If Me.lvDoc.FocusedItem Is Nothing Then Exit Sub
        Version = CInt(Me.lvDoc.FocusedItem.SubItems(Me.lvDoc.Columns.Item("version").Index).Text)
        status = PdmDocMaster.GetDocStatus(Id, Version)
        Me.Cursor = Cursors.WaitCursor
        If Split(status, "%%%%")(0) = "1" Then
            If Split(status, "%%%%")(1) = Define.g_PdmSystem.CurUser Then
                UilDocCommFunc.OpenDoc(clsId, clsName, Id, Version, PDMGlobal.OpType.child_edoc, Me)
            Else
                '由于是历史文档，所以只能为浏览查看，而不能为编辑
                UilDocCommFunc.OpenDoc(clsId, clsName, Id, Version, PDMGlobal.OpType.browse, Me)
            End If
        Else
            UilDocCommFunc.OpenDoc(clsId, clsName, Id, Version, PDMGlobal.OpType.browse, Me)
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    Private Sub ToolStripMenuItemDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click
        Dim version As Integer
        Dim pdmFileName As String
        Dim DocFileName As String
        Dim strPath As String
        Dim PrintCon As Boolean
        Dim docName As String

        version = CInt(Me.lvDoc.FocusedItem.SubItems(Me.lvDoc.Columns.Item("version").Index).Text)
        docName = Me.lvDoc.FocusedItem.SubItems(Me.lvDoc.Columns.Item("name").Index).Text
        ' The right check is made per version, so the version number is passed as text.
        If Not Define.g_RightClass.IfHasObjRight(clsId, Id, RigsterEum.DOWNLOAD, version.ToString()) Then
            MsgBox(ResourceComm.GetResourceInfo("M_NLdTQxNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not UilCommFunc.DocAllowDownload() Then
            MsgBox("下载失败,请检查安全进程是否启动。", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' PrintCon stays False without workflow, so the plain download path runs.
        If Define.g_FunctionConfig.HasWorkFlow Then
            If MsgBox(ResourceComm.GetResourceInfo("M_wheopsigninfor"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                PrintCon = True
            Else
                PrintCon = False
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        If PrintCon Then
            ' Only rows 1 to 5 of column 1 are filled. Row 0 and column 0 stay Nothing.
            Dim Strs(5, 1) As String
            Strs(1, 1) = Id
            Strs(2, 1) = version.ToString()
            Strs(3, 1) = clsId
            Strs(4, 1) = docId
            Strs(5, 1) = docName
            Call FileSignature.PrintDocSign(Strs, 3)
        Else

            strPath = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_obtaindwpath"), True)

            ' An empty path means the folder dialog was cancelled, so the wait cursor is reset
            ' before leaving.
            If strPath = "" Then
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End If
            '下载
            Dim strDownFile As String
            ' This is a bit-flag test. The DataInDb path is taken whenever that bit is set in the
            ' type attributes, whatever the other bits are.
            If (Define.g_DocType.GetTypeAttr(clsId) And DocTypeAttr.DataInDb) = DocTypeAttr.DataInDb Then
                If DocCommFunc.FormFileDownLoadFromDB(Id, CStr(version), clsId, strPath, "") Then
                    BRL.Common.BrlCommFunc.SaveToLog(docId, docName, clsName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True)
                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " 【 " & docId & " 】 " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
                End If
            Else
                ' In both branches the log entry and success message appear only when the download
                ' returns True. A False result ends silently.
                If DocCommFunc.DownLoadDoc(Id, docName, CStr(version), clsId, strDownFile, strPath) Then
                    BRL.Common.BrlCommFunc.SaveToLog(docId, docName, clsName, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_downloadFile"), True)
                    MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " 【 " & docId & " 】 " & ResourceComm.GetResourceInfo("M_downloadsucc") & "。", MsgBoxStyle.Information)
                End If
            End If
        End If
        ' The cursor is reset only here and on cancel. Exits before the wait cursor is set never
        ' change it.
        Me.Cursor = Cursors.Default
    End Sub


End Class
