Partial Class FrmTaskProgress

End Class

''' <summary>
''' Shows an animated progress window on a worker thread until EndProgress is called.
''' </summary>
Public Class TaskProgress
    ' 请求创建类的辅助线程
    Private worker As New System.ComponentModel.BackgroundWorker
    Public title As String

    Public Sub New()

        ' 设置可取消属性，如果您想
        ' 调用 CancelAsync 来取消它，必须将此属性设置为 True。
        worker.WorkerSupportsCancellation = True
        AddHandler worker.DoWork, AddressOf Worker_DoWork

    End Sub

    ''' <summary>
    ''' 启动模拟过程。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BeginProgress()

        ' 开始模拟过程
        worker.RunWorkerAsync()

    End Sub ' BeginProgress

    ''' <summary>
    ''' 闭合进度条窗体。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EndProgress()

        ' 通知辅助线程停止，并卸载窗体
        worker.CancelAsync()

    End Sub ' EndProgress

    ''' <summary>
    ''' 使用辅助线程执行耗时的操作。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Worker_DoWork(ByVal sender As System.Object, _
        ByVal e As System.ComponentModel.DoWorkEventArgs)

        ' 此过程将一直运行到取消该
        ' 模拟为止。

        Dim f As New FrmTaskProgress
        ' The title is read once here, so it must be set before BeginProgress.
        f.Label1.Text = title
        f.Show()
        ' Forces an immediate paint because this thread runs no message loop while polling.
        f.Refresh()

        ' 检查是否轮询了模拟的
        ' 取消，例如通过请求线程退出。
        While Not worker.CancellationPending

            ' Resetting at 100 keeps Value within the bar's range; it cycles 10, 20 … 100 every
            ' 100 ms.
            If f.ProgressIndicator.Value = 100 Then f.ProgressIndicator.Value = 0
            f.ProgressIndicator.Value += 10
            System.Threading.Thread.Sleep(100)
        End While
        ' The window was created on this thread, so it is hidden and disposed here.
        f.Hide()
        f.Dispose()

    End Sub


End Class
