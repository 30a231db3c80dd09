''' <summary>
''' 导出Excel前选择要导出的属性，默认全选。
''' </summary>
Public Class FrmSelAttr
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>可选的属性名称</summary>
    Public attrCol As Collection
    ''' <summary>选中的属性名称，按列表顺序</summary>
    Public attrSel As New Collection
    Public IsOk As Boolean

    ''' <summary>
    ''' attrCol must be set before loading. Every attribute is listed checked, in attrCol's order.
    ''' </summary>
    Private Sub FrmSelAttr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each attrName As String In attrCol
            ClbAttr.Items.Add(attrName, True)
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        For Each attrName As String In ClbAttr.CheckedItems
            ' CheckedItems follows list order, so attrSel keeps the order of attrCol.
            attrSel.Add(attrName)
        Next
        ' IsOk is True only when something was checked. Cancel leaves IsOk False and attrSel
        ' empty.
        IsOk = attrSel.Count > 0
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
