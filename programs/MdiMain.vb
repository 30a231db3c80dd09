''' <summary>
''' 程序主窗口的基类(客户端与 TiConfig 共用此文件)：Mono 只在对话框关闭时才恢复被它禁用的窗口，
''' 以 Hide 结束的对话框会使主窗口及其子窗口保持禁用，空闲时把它们恢复
''' </summary>
Public Class MdiMain
    Inherits Form

    Public Sub New()
        ' Application.Idle is a static event, so this handler stays attached until Dispose removes
        ' it.
        AddHandler Application.Idle, AddressOf EnableAfterDialog
    End Sub

    Private Sub EnableAfterDialog(ByVal sender As Object, ByVal e As EventArgs)
        If Enabled Then Return
        For Each f As Form In Application.OpenForms
            ' While any modal form is still open, the window is left disabled. It is re-enabled
            ' only once no form is modal.
            If f.Modal Then Return
        Next
        Enabled = True
        For Each f As Form In MdiChildren
            f.Enabled = True
        Next
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        RemoveHandler Application.Idle, AddressOf EnableAfterDialog
        MyBase.Dispose(disposing)
    End Sub
End Class
