' Asks the user for a name: the caller sets StrInput, StrTitle and StrMsg, and on confirm the
' trimmed text is written back to StrInput.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.UserControl

Public Class FrmInputName
	Inherits CustomForm
    Public StrInput As String
    Public StrTitle As String
    Public StrMsg As String

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        If Trim(txtPrdCate.Text) = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_namenotnull"), 64)
            ' Resetting DialogResult keeps the dialog open after a blank entry, so StrInput keeps
            ' its previous value.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Exit Sub
        End If
        StrInput = Trim(txtPrdCate.Text)

    End Sub
    Private Sub FrmInputName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()
        ' Runs after InitText, so the caller's title and message replace the resource defaults.
        Me.Text = StrTitle
        Me.Frame1.Text = StrMsg
        txtPrdCate.Text = Trim(StrInput)
    End Sub
    Private Sub InitText()
        cmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Frame1.Text = ResourceComm.GetResourceInfo("C_inputprodsubname")
        Me.Text = ResourceComm.GetResourceInfo("T_updprodusub")
    End Sub


End Class
