' Shows captioned choice buttons and returns the picked option as localized text through Result.
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' 功能描述:配置台帐导出选择(已使用/未使用/全部)，Result为M_yes、M_no、C_all，取消为空
''' </summary>
Public Class FrmMsg
    ''' <summary>
    ''' Stays empty unless one of the three choice buttons is clicked, so an empty Result means no
    ''' choice was made.
    ''' </summary>
    Private m_Result As String = ""

    Public ReadOnly Property Result() As String
        Get
            Return m_Result
        End Get
    End Property

    Private Sub FrmMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("C_ConfigAccount")
        CmdUsed.Text = ResourceComm.GetResourceInfo("M_HadUsed")
        CmdUnused.Text = ResourceComm.GetResourceInfo("M_HadNotUsed")
        CmdAll.Text = ResourceComm.GetResourceInfo("C_all")
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
    End Sub

    ''' <summary>
    ''' Result receives the resource text, not its key. Any sender other than CmdUsed or CmdUnused
    ''' falls through to the all choice.
    ''' </summary>
    Private Sub Cmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUsed.Click, CmdUnused.Click, CmdAll.Click
        If sender Is CmdUsed Then
            m_Result = ResourceComm.GetResourceInfo("M_yes")
        ElseIf sender Is CmdUnused Then
            m_Result = ResourceComm.GetResourceInfo("M_no")
        Else
            m_Result = ResourceComm.GetResourceInfo("C_all")
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
