' Dialog that shows and changes one class's security level. The caller fills clsId, clsName and
' securityLevel before showing it. Load copies the level into the text box and scrollbar, and
' scrolling keeps the text box in step. OK confirms the change, saves it through
' ClassSecurityLevel.UpdateSecurityLevel, and on success updates securityLevel.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp

Friend Class FrmSetSecurityLevel
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public clsId As String
    Public clsName As String
    ''' <summary>
    ''' After a successful save this holds the new level, so the caller can read it back.
    ''' </summary>
    Public securityLevel As Integer

    Private Sub FrmSetSecurityLevel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitText()

        ' This replaces the label text set by InitText, so InitText must run first.
        Label1.Text = clsName & ResourceComm.GetResourceInfo("M_of") & ResourceComm.GetResourceInfo("M_seculevel") & "："
        txtSecurity.Text = securityLevel.ToString()
        VScrollBar1.Value = securityLevel
    End Sub

    Private Sub InitText()
        cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Me.Label1.Text = ResourceComm.GetResourceInfoReplace("C_partSecurLevel")
        Me.Text = ResourceComm.GetResourceInfo("C_setSecurLevel")
    End Sub

    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        txtSecurity.Text = VScrollBar1.Value.ToString()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' An unchanged value closes the dialog as Cancel without asking or saving.
        If securityLevel = CInt(txtSecurity.Text) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
        If MsgBox(ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("C_oidStyle") & " 【" & clsName & "】 " & ResourceComm.GetResourceInfo("M_seclevelchange"), MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
            Dim newSecurityLevel As Integer = CInt(txtSecurity.Text)
            Dim classSecuLevel As ClassSecurityLevel = New ClassSecurityLevel
            ' securityLevel is updated only when the update reports True. On failure it keeps the
            ' old level.
            If classSecuLevel.UpdateSecurityLevel(clsId, newSecurityLevel) = True Then
                securityLevel = newSecurityLevel
                MsgBox(ResourceComm.GetResourceInfo("M_seculevel") & ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_sucess") & "。", MsgBoxStyle.Information)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_seculevel") & ResourceComm.GetResourceInfo("C_update") & ResourceComm.GetResourceInfo("M_fail") & "。", MsgBoxStyle.Information)
            End If
        Else
            ' Answering No also closes the dialog as Cancel, and nothing is saved.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If
    End Sub
End Class
