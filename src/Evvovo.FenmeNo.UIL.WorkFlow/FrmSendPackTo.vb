''' <summary>
''' 选择把步骤转给的人员：列出除 currentPsn 外的所有人员，确定后 SendPsn 为所选人员编号。
''' </summary>
Public Class FrmSendPackTo

    Public currentPsn As String
    Public SendPsn As String = ""

    Private Sub FrmSendPackTo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim psn(,) As String = g_Person.ColPerson
        ' Column 0 is never read; row 0 is the id and row 1 the name, shown as "id( name )".
        For i As Integer = 1 To UBound(psn, 2)
            If psn(0, i) <> "" And psn(0, i) <> currentPsn Then
                cmbPsn.Items.Add(psn(0, i) & "( " & psn(1, i) & " )")
            End If
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If cmbPsn.SelectedIndex < 0 Then Exit Sub
        ' Keeps the text before the first "(", so "P01( x )" gives "P01".
        SendPsn = Mid(cmbPsn.Text, 1, InStr(1, cmbPsn.Text, "(") - 1)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
