' Lists the documents linked to a part version and opens the chosen one. On load, captions come
' from resources, then Init builds three columns and adds one row per document fetched for PartId
' and PartVer, so both must be set before the form is shown. Confirming opens the focused row's
' document and closes the form.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Document.UilDocCommFunc
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Friend Class FrmPartDocs
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

	''' <summary>
	''' Read only by Init, which runs during Load.
	''' </summary>
	Public PartId As String
    Public PartVer As String
	Sub Init()
        UIL.Common.UilCommFunc.InitListView(ListView1, False, False)

		With ListView1

            ' Each column takes a third of the list width, the revision column 100 less; a
            ' 600-wide list gives 200, 100 and 200.
            .Columns.Add("docid", ResourceComm.GetResourceInfo("C_id"), CInt(.Width / 3))
            .Columns.Add("docversion", ResourceComm.GetResourceInfo("C_rev"), CInt(.Width / 3 - 100))
            .Columns.Add("doctypename", ResourceComm.GetResourceInfo("C_type"), CInt(.Width / 3))
		End With

		'初始化已有的关联文档
        Dim objDocs As Collection = BRL.Part.PartCommFunc.GetPartWorkspaceDoc(PartId, Me.PartVer)
		Dim item As ListViewItem
		Dim objDoc As Collection
		' Each entry holds id at index 1, type name at 2 and revision at 3; revision fills the
		' second column, so OKButton_Click reads it as SubItems(1).
		For Each objDoc In objDocs
            item = ListView1.Items.Add(objDoc(1).ToString())
            item.SubItems.Add(objDoc(3).ToString())
            item.SubItems.Add(objDoc(2).ToString())
		Next
	End Sub

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        Dim docName As String
        Dim docVersion As Integer
        Dim docType As String
        Dim item As ListViewItem
        Dim opType As Integer = 2

        item = ListView1.FocusedItem
        ' With no focused row, the form stays open.
        If item Is Nothing Then Exit Sub

        docName = item.Text
        docVersion = CInt(item.SubItems(1).Text)
        docType = item.SubItems(2).Text

        Cursor = Cursors.WaitCursor

        ' opType is 2, so the bit test passes and the document opens in Modify mode.
        If (opType And 2) = 2 Then
            OpenDoc(g_DocType.GetTypeId(docType), docType, docName, docVersion, PDMGlobal.OpType.Modify, Me)
        Else
            OpenDoc(g_DocType.GetTypeId(docType), docType, docName, docVersion, PDMGlobal.OpType.Browse, Me)
        End If

        Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub FrmPartDocs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitText()
        Init()
    End Sub

    Private Sub InitText()
        '添加
        Me.cmdAddNew.Text = ResourceComm.GetResourceInfo("C_add") & "(&A)"

        '取消
        Me.CancelButton_Renamed.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"

        '确认
        Me.OKButton.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"

        '零件已有关联文档:
        Me.Text = ResourceComm.GetResourceInfoReplace("T_CurrPartRelDocumnet") & "："
    End Sub
End Class
