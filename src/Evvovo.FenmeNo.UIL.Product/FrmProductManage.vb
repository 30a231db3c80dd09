' Lists every product with its id and one more field, and lets the user pick one. OK or activating
' a row stores the id in strPrdID, clears bCancel and closes the form with OK.
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 物料选择: bQuery时列出全部物料, 确定后strPrdID为所选物料ID, 取消或未选时bCancel为True.
''' </summary>
Public Class FrmProductManage
    Public bQuery As Boolean
    Public bCancel As Boolean = True
    Public strPrdID As String = ""

    Private Sub FrmProductManage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("M_product")
        colId.Text = ResourceComm.GetResourceInfo("M_ProductId")
        cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        FillProducts()
    End Sub

    Public Sub FillProducts()
        Dim arrPrd(,) As String = Nothing
        lvProduct.Items.Clear()
        If (New PDMProduct).GetPrdId(arrPrd) Then
            ' GetPrdId fills a 2-D array whose row 1 holds ids and row 2 the second column, one
            ' product per second index starting at 1. For example, UBound 3 adds three items. If
            ' GetPrdId returns False the list stays empty.
            For i As Integer = 1 To UBound(arrPrd, 2)
                lvProduct.Items.Add(arrPrd(1, i)).SubItems.Add(arrPrd(2, i))
            Next
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click, lvProduct.ItemActivate
        ' With no selection the click does nothing and bCancel keeps its value.
        If lvProduct.SelectedItems.Count = 0 Then Exit Sub
        strPrdID = lvProduct.SelectedItems(0).Text
        bCancel = False
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
