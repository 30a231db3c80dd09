' Shows the documents posted to the notice board in a list view and lets the user view, add to the
' personal folder, delete, or copy the id of the focused entry. On load the columns are built
' first, because the fill step and the item lookups find data fields and cells through the column
' keys set there. Each toolbar handler does nothing when no item is focused. Otherwise it reads
' the entry's id, version and type through GetItemInformation before calling the shared document
' functions.
Option Strict Off
Option Explicit On 
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Public Class FrmDocBroadcast
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
	
	''' <summary>
	''' Order matters: FillLv reads record fields through the column names that InitLv creates.
	''' </summary>
	Private Sub FrmDocBroadcast_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'标签赋值
		Call InitText()
		'初始化事件
		Call InitLv()
		'填充事件LvBroadcast
		Call FillLv()
	End Sub
	
	'初始化标签
	Private Sub InitText()
		' Captions, tooltips and toolbar icons are fetched by key from the shared resource lookup
		' rather than fixed in the designer.
		menuItemCopyPartId.Text = ResourceComm.GetResourceInfoReplace("C_CopyPartId") '复制零件代号
		ToolStripButtonView.ToolTipText = ResourceComm.GetResourceInfo("C_ViewT") '浏览文档
		ToolStripButtonFavorite.ToolTipText = ResourceComm.GetResourceInfo("C_AddTPF") '将图档添加到个人收藏夹
		ToolStripButtonDelete.ToolTipText = ResourceComm.GetResourceInfo("C_DelBoardT")  '从公告牌中删除图档
		ToolStripButtonExit.ToolTipText = ResourceComm.GetResourceInfo("C_exit") '退出
		Me.Text = ResourceComm.GetResourceInfo("C_Board")
		ToolStripButtonView.Image = ResourceComm.GetResourceImage("ICO_ViewTemplate")
           ToolStripButtonFavorite.Image = ResourceComm.GetResourceImage("ICO_IndentFolder")
           ToolStripButtonDelete.Image = ResourceComm.GetResourceImage("ICO_Delete")
           ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
	End Sub
	
	'初始化事件LvBroadcast的数据
	Private Sub InitLv()
		' The first argument of each Columns.Add is the column key. FillLv uses it as the data
		' field name, and GetItemInformation and the delete handler look cells up by it, so
		' renaming a key affects all three.
		With LvBroadcast
			.Items.Clear()
               .Columns.Add("oid", ResourceComm.GetResourceInfo("C_objdaihao"), 100)
               .Columns.Add("version", ResourceComm.GetResourceInfo("M_ObjVersion"), 100)
               .Columns.Add("typename", ResourceComm.GetResourceInfo("C_oidStyle"), 100)
               .Columns.Add("name", ResourceComm.GetResourceInfo("C_oidName"), 100)
               .Columns.Add("broaddate", ResourceComm.GetResourceInfo("M_NoticeDate"), 100)
               .Columns.Add("broader", ResourceComm.GetResourceInfo("M_NoticePeople"), 100)
		End With
	End Sub
	
	
	'填充LvBroadcast
	Private Sub FillLv()
		LvBroadcast.Items.Clear()
		Dim dsDoc As Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
		dsDoc = DocCommFunc.GetBroadcastDoc()
		
		Dim i As Integer
		Dim temItem As ListViewItem
		' One row is added per record: CurrentDataRow reads the record under the cursor and
		' MoveNext advances it, so a RecordCount of 0 leaves the list empty.
		For i = 0 To dsDoc.RecordCount - 1
			temItem = LvBroadcast.Items.Add(dsDoc.CurrentDataRow(LvBroadcast.Columns(0).Name).ToString)
               ' Each cell's Tag keeps the localized caption of its column.
               temItem.SubItems(0).Tag = ResourceComm.GetResourceInfo("C_objdaihao") '图档代号
               temItem.SubItems.Add(dsDoc.CurrentDataRow(LvBroadcast.Columns(1).Name).ToString) : temItem.SubItems(1).Tag = ResourceComm.GetResourceInfo("M_ObjVersion") '图档版本
               temItem.SubItems.Add(dsDoc.CurrentDataRow(LvBroadcast.Columns(2).Name).ToString) : temItem.SubItems(2).Tag = ResourceComm.GetResourceInfo("C_oidStyle") '图档类型
               ' The name is not read from the record but looked up by document id, using the text
               ' just placed in the first cell.
               temItem.SubItems.Add(DocCommFunc.GetDocName(temItem.Text)) : temItem.SubItems(3).Tag = ResourceComm.GetResourceInfo("C_oidName") '图档名称
               temItem.SubItems.Add(dsDoc.CurrentDataRow(LvBroadcast.Columns(4).Name).ToString) : temItem.SubItems(4).Tag = ResourceComm.GetResourceInfo("M_NoticeDate") '公告牌日期
               temItem.SubItems.Add(dsDoc.CurrentDataRow(LvBroadcast.Columns(5).Name).ToString) : temItem.SubItems(5).Tag = ResourceComm.GetResourceInfo("M_NoticePeople") '公告发布
			dsDoc.MoveNext()
		Next 
	End Sub
	
	Private Sub ToolStripButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonView.Click
		If LvBroadcast.FocusedItem Is Nothing Then
			Exit Sub
		End If
		
		Dim docId As String
		Dim docVer As String
		Dim docTypeId As String
		Dim docTypeName As String
		GetItemInformation(LvBroadcast.FocusedItem, docId, docVer, docTypeId, docTypeName)
		
		' CInt converts the version text, so a version cell that is not numeric raises an error
		' here.
		Call UilDocCommFunc.OpenDoc(docTypeName, docTypeId, docId, CInt(docVer), PDMGlobal.OpType.View, Me)
	End Sub
	
	Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
		Me.Close()
	End Sub
	
	Private Sub ToolStripButtonFavorite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonFavorite.Click
		If LvBroadcast.FocusedItem Is Nothing Then
			Exit Sub
		End If
		
		Dim docId As String
		Dim docVer As String
		Dim docTypeId As String
		Dim docTypeName As String
		GetItemInformation(LvBroadcast.FocusedItem, docId, docVer, docTypeId, docTypeName)
		
           ' The document is added only when the PutIntoMyFolder right check for this document and
           ' version passes; otherwise a message is shown and nothing changes.
           If GlobalDefine.Define.g_RightClass.IfHasObjRight(docTypeName, docId, Evvovo.FenmeNo.DEL.ClassProp.RightAttr.PutIntoMyFolder, docVer) = True Then
               DocCommFunc.AddToMyfolder(docId, docVer, docTypeId)
           Else
               MsgBox(ResourceComm.GetResourceInfo("M_CollectionTCmp"), MsgBoxStyle.Information)
           End If
	End Sub
	
	Private Sub ToolStripButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonDelete.Click
		If LvBroadcast.FocusedItem Is Nothing Then
			Exit Sub
		End If
		
		Dim docId As String
		Dim docVer As String
		
		'获取公告发布人员
           Dim strBroader As String = LvBroadcast.FocusedItem.SubItems(LvBroadcast.Columns("broader").Index).Text
           '系统管理员和公告发布人员都有权限删除
           If LCase(GlobalDefine.Define.g_PdmSystem.CurUser) <> LCase(strBroader) And LCase(GlobalDefine.Define.g_PdmSystem.CurUser) <> "sa" Then
               ' This is reached when the current user is neither the publisher nor sa. The
               ' comparison ignores case, so user ADMIN matches publisher admin.
               MsgBox(ResourceComm.GetResourceInfo("M_NAdmNDel"), MsgBoxStyle.Information)
               Exit Sub
           End If

           '是否删除
           If MsgBox(ResourceComm.GetResourceInfo("M_SureT") & " [" & LvBroadcast.FocusedItem.Text & "] " & ResourceComm.GetResourceInfo("M_IsDelBoard"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No Then
               ' Answering No leaves the entry untouched.
               Exit Sub
           End If

		Dim typeId As String
		Dim typeName As String
		GetItemInformation(LvBroadcast.FocusedItem, docId, docVer, typeName, typeId)
		
		' The row is removed from the list only when the deletion reports success, so a failed
		' delete leaves the entry visible.
		If DocCommFunc.DeleteBroadcast(docId, docVer, typeName) = True Then
			LvBroadcast.Items.Remove(LvBroadcast.FocusedItem)
		End If
	End Sub
	
	''' <summary>
	''' Reads the id, version and type name by column key and resolves the type id from the type
	''' name.
	''' </summary>
	'复制对象代号
	Private Sub menuItemCopyPartId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemCopyPartId.Click
		If LvBroadcast.FocusedItem Is Nothing Then Exit Sub
		' Copies the document id shown in the first cell.
		My.Computer.Clipboard.SetText(LvBroadcast.FocusedItem.Text)
	End Sub

	''' <summary>
	''' Cells are found by column key, not position, so reordering the columns in InitLv would not
	''' change what is read. The type id is resolved from the type name through the global document
	''' type table.
	''' </summary>
	Private Sub GetItemInformation(ByVal item As ListViewItem, ByRef docId As String, ByRef docVer As String, ByRef typeName As String, ByRef typeId As String)
		docId = item.Text
		docVer = item.SubItems(LvBroadcast.Columns("version").Index).Text
		typeName = item.SubItems(LvBroadcast.Columns("typename").Index).Text
           typeId = GlobalDefine.Define.g_DocType.GetTypeId(typeName)
	End Sub
End Class
