Imports Evvovo.FenmeNo.BRL.Part
''' <summary>零件的版本列表（零件查询列表的“版本”菜单）</summary>
Public Class FrmVersionshow
    ''' <summary>零件编号</summary>
    Public Id As String

    Private Sub FrmVersionshow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("C_rev") & " - " & Id
        For Each ver As Object In PartCommFunc.GetPartVerCollection(Id)
            Dim item As ListViewItem = lvVersion.Items.Add(CStr(ver))
            item.SubItems.Add(PartCommFunc.GetPartName(Id, CInt(ver)))
            item.SubItems.Add(PartCommFunc.GetPartCreateTime(Id, CInt(ver)))
        Next
    End Sub
End Class
