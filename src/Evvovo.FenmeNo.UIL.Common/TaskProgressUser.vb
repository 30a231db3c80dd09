''' <summary>
''' 显示进度条，
''' </summary>
''' <remarks>在提交操作显示进度条；各个操作之间，通过计时器的方式显示进度；最后关闭进度条</remarks>
Public Class TaskProgressUser
    ' 请求创建类的辅助线程
    Private worker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' The form is created only in BeginProgress, so DoProgress and EndProgress must not be called
    ''' before it.
    ''' </summary>
    Private progressForm As FrmTaskProgress
    Public title As String
    Public MaxValue As Integer

    Public Sub New()
        worker.WorkerSupportsCancellation = True
    End Sub

    Public Sub BeginProgress()
        worker.RunWorkerAsync()

        '设置各个属性
        progressForm = New FrmTaskProgress
        progressForm.Label1.Text = title
        ' MaxValue is read here, so it must be set before BeginProgress.
        progressForm.ProgressIndicator.Maximum = MaxValue
        progressForm.ProgressIndicator.Value = 0

        '显示进度条的style改为块状
        progressForm.ProgressIndicator.Style = ProgressBarStyle.Blocks
        progressForm.Show()
        progressForm.Refresh()
    End Sub

    Public Sub DoProgress(ByVal NowValue As Integer)
        ' Each call adds exactly one step, whatever NowValue is; with MaxValue 5, calls with 0 to
        ' 4 fill the bar.
        If NowValue < MaxValue Then
            progressForm.ProgressIndicator.Increment(1)
        End If
    End Sub

    Public Sub EndProgress()
        progressForm.Hide()
        progressForm.Dispose()

        ' 通知辅助线程停止，并卸载窗体
        worker.CancelAsync()
    End Sub
End Class
