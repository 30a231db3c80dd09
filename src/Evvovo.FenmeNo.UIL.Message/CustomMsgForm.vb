' Assigns the form's window icon, looked up by resource key, when the form loads.
Imports Evvovo.FenmeNo.Common.Resource
Public Class CustomMsgForm


    Private Sub CustomMsgForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = ResourceComm.GetResourceICO("ICO_MESSAGE")
    End Sub
End Class
