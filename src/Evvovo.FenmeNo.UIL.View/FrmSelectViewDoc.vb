' Asks whether to preview the main or the subordinate document. The OK handler records the choice
' in selectViewDoc for the caller to read after the dialog closes, and Load replaces all captions
' with resource strings.
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmSelectViewDoc
    ' 预览文档

    Public selectViewDoc As String
    ''' <summary>
    ''' selectViewDoc is only assigned here, so closing by any other means leaves its previous
    ''' value.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Me.RadioButtonFirstDoc.Checked = True Then
            Me.selectViewDoc = "First"
        Else
            Me.selectViewDoc = "Second"
        End If
    End Sub
    Private Sub FrmSelectViewDoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.OK_Button.Text = ResourceComm.GetResourceInfo("C_confirm")
        Me.Cancel_Button.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.RadioButtonFirstDoc.Text = ResourceComm.GetResourceInfoReplace("C_mainTudang")
        Me.GroupBox1.Text = ResourceComm.GetResourceInfoReplace("C_viewtucho")
        Me.RadioButtonSecondDoc.Text = ResourceComm.GetResourceInfoReplace("C_SubordinateDoc")
        Me.Text = ResourceComm.GetResourceInfoReplace("C_viewtucho")
    End Sub
End Class
