' Creates an order for a part version chosen by the caller, who sets productId, partId, partVer
' and statusId before showing the form. OK passes these, together with the entered order id, time
' and content and an empty string array, to BrlOrder.CreateOrder.
Imports Evvovo.FenmeNo.BRL.Order

''' <summary>由产品结构节点新建订单（prdphoto）</summary>
Public Class FrmOrderCreate
    ''' <summary>1 = 由产品结构新建</summary>
    Public operateModel As Integer
    Public orderId As String
    Public productId As String
    Public partId As String
    Public partVer As Integer
    Public statusId As String
    Public orderTime As Date

    Private Sub FrmOrderCreate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPart.Text = partId & " / " & partVer
        dtpOrderTime.Value = Now
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        orderId = Trim(txtOrderId.Text)
        ' A blank order id makes OK do nothing, with no prompt.
        If orderId = "" Then Exit Sub
        orderTime = dtpOrderTime.Value
        Dim msg As String = BrlOrder.CreateOrder(orderId, productId, partId, partVer, statusId, orderTime, txtContent.Text, New String() {})
        ' A non-empty result is error text. It is shown, and the form stays open.
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Information)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
