' A dialog lists the parts held in UneffectPartCol and checks out the ones the user selects. On
' load it sets captions, adds two columns and fills the list. If the list is empty, it hides OK.
' On OK it asks two questions: whether to create a new version and whether to send messages. Then,
' for each selected part, it tests one right bit on that part's highest version, checks out the
' part, optionally sends a message and notifies the folder delegate. UneffectPartCol must be
' assigned before the form loads.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.UIL.Common.UilCommFunc
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Partial Public Class FrmAllCheckout
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Public SuperId As String
    Public SuperVer As Integer

	Public Viewtype As Integer
	Public UneffectPartCol As Collection

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Public Sub InitCol()
		' Each column gets half of the form width, less 200 twips, converted back to pixels.
		LvPartList.Columns.Add("", GetResourceInfo("l") & GetResourceInfo("C_id"), CInt(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Width) - 200) / 2)))
		LvPartList.Columns.Add("", GetResourceInfo("l") & GetResourceInfo("C_name"), CInt(VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(Width) - 200) / 2)))
    End Sub

	Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
		Dim i As Integer

		Dim bNewVer As Boolean
		Dim bSendMessage As Boolean
		If LvPartList.SelectedItems.Count > 0 Then
			If MsgBox(GetResourceInfo("M_WheCreaNewVersion"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				bNewVer = True
			Else
				bNewVer = False
			End If
			
			If MsgBox(GetResourceInfoReplace("M_cheoupartwhesendmes"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				bSendMessage = True
			End If
		Else
			MsgBox(GetResourceInfoReplace("M_FirstSeleCheOutPart"), MsgBoxStyle.Information + MsgBoxStyle.OKOnly)
			Exit Sub
		End If

		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        For i = 0 To LvPartList.SelectedItems.Count - 1

            Dim partId As String
            partId = LvPartList.SelectedItems(i).Name



            Dim lVer As Integer

            Dim lRight As Integer
            lVer = GetPartMaxVer(partId)

            Dim partName As String
            partName = LvPartList.SelectedItems(i).SubItems(1).Text


            Dim nNewver As String
            If bNewVer Then
                ' A new-version checkout requires bit 4 of the right value, while a same-version
                ' checkout requires bit 1024. Masking leaves either that bit or zero, so the test
                ' below only checks for a positive result.
                lRight = g_RightClass.GetObjARight("partmaster", partId, CStr(lVer)) And 4
                ' If the highest version is 3, the folder is told "4". Otherwise it is told "3".
                nNewver = CStr(lVer + 1)


            Else
                lRight = g_RightClass.GetObjARight("partmaster", partId, CStr(lVer)) And 1024
                nNewver = CStr(lVer)
            End If
            ' Parts without the required right are skipped without notice, and the completion
            ' message still appears.
            If lRight > 0 Then
                CheckoutPart(partId, "", partName, lVer, bNewVer)
                If bSendMessage Then
                    ' The message uses the item's first-column text rather than its Name, which
                    ' holds the part id.
                    SendPartBorrowMessage(LvPartList.SelectedItems(i).Text)
                End If
                If Not (delegateUpdateStatusInFolder Is Nothing) Then
                    delegateUpdateStatusInFolder.Invoke(partId, "", GetResourceInfo("C_checkout"), _
                                                    g_PdmSystem.CurUser, nNewver, "", Format(Now(), "yyyy-MM-dd HH:mm:ss"))
                End If

            End If

        Next i


		MsgBox(GetResourceInfo("M_checkoutcom"), MsgBoxStyle.Information)
		Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub

	Private Sub frmAllCheckout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		InitText()
		InitCol()
		InitLv()
		' With nothing to check out, only Cancel remains usable.
		If LvPartList.Items.Count = 0 Then
			MsgBox(GetResourceInfoReplace("C_CurrPart") & " [" & SuperId & "] " & GetResourceInfo("M_NoEffectSubPart"), MsgBoxStyle.Information)
			cmdOk.Visible = False
		Else
			cmdOk.Visible = True
		End If
	End Sub

	Private Sub InitText()
		cmdCancel.Text = GetResourceInfo("C_cancel")
		cmdOk.Text = GetResourceInfo("C_confirm")
		Me.Text = GetResourceInfoReplace("T_BulkDetecPart")
	End Sub
	Private Sub InitLv()
		Dim objListItem As System.Windows.Forms.ListViewItem
		Dim Col As Collection
		' Each element is a Collection indexed from 1. Item 1 becomes the item Name, item 2 the
		' first column, and item 3 the second column, which is read back as the part name.
		For Each Col In UneffectPartCol
			objListItem = LvPartList.Items.Add(Col.Item(2).ToString())
			objListItem.Name = Col.Item(1).ToString()
			objListItem.SubItems.Add(Col.Item(3).ToString())
		Next
	End Sub
End Class
