' Shows the structure rows of one order and, in change mode, saves edited quantities. Load reads
' the rows through BrlOrderPSM.GetOrderAllPSM and fills five grid columns: parent id, parent
' version, child id, child version and quantity. Save is enabled only when operate equals
' CHANGE_MODEL.
Imports Evvovo.FenmeNo.BRL.Order
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>订单窗口的打开方式</summary>
Public Module OrderDefine
    ''' <summary>修改订单结构</summary>
    Public Const CHANGE_MODEL As Integer = 1
End Module

''' <summary>订单结构清单（prdphotopsm）：查看并修改各子部件的数量</summary>
Public Class FrmOrderEdit
    ''' <summary>
    ''' The caller sets operate, orderId and orderTime before showing the form.
    ''' </summary>
    Public operate As Integer
    Public orderId As String
    Public productId As String
    Public partId As String
    Public partVer As Integer
    Public statusId As String
    Public orderTime As Date

    Private Sub FrmOrderEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "订单 " & orderId & " (" & Format(orderTime, "yyyy-MM-dd") & ")"
        Dim ds As BaseDataSet = BrlOrderPSM.GetOrderAllPSM(orderId, 1)
        dgvPsm.Rows.Clear()
        ' The dataset is walked like a cursor, one CurrentDataRow at a time until EOF.
        While Not ds.EOF
            dgvPsm.Rows.Add(ds.CurrentDataRow("superid"), ds.CurrentDataRow("superver"), ds.CurrentDataRow("subid"), ds.CurrentDataRow("subver"), ds.CurrentDataRow("subnum"))
            ds.MoveNext()
        End While
        cmdSave.Enabled = (operate = CHANGE_MODEL)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        For Each row As DataGridViewRow In dgvPsm.Rows
            If row.IsNewRow Then Continue For
            ' Column 3, the child version, is not passed. Each row is saved with the parent id,
            ' parent version, child id and quantity. A non-numeric quantity cell makes CDbl throw.
            BrlOrderPSM.UpdateOrderPSM(orderId, CStr(row.Cells(0).Value), CInt(row.Cells(1).Value), CStr(row.Cells(2).Value), CDbl(row.Cells(4).Value), 1)
        Next
    End Sub
End Class
