' Compares two files in an embedded viewer. Callers must set strFile1 and strFile2 before the form
' loads, because Load passes them to the control.
Imports Evvovo.FenmeNo.Common.Resource
Friend Class FrmDocCompare
	Inherits System.Windows.Forms.Form
	Public strFile1 As String
	Public strFile2 As String
	
	Private Sub frmDocCompare_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call InitText()
		AvCompareX1.File1 = strFile1
		AvCompareX1.File2 = strFile2
	End Sub
	
	'初始化标签
	Private Sub InitText()
        Me.Text = ResourceComm.GetResourceInfo("M_TVersionCompare") '版本对比
	End Sub
	
	Private Sub frmDocCompare_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Any sizing or zoom error is ignored, and the viewer refits after each resize.
		On Error Resume Next
		AvCompareX1.Height = Me.Height - 25
		AvCompareX1.Width = Me.Width - 10
		AvCompareX1.ZoomFit()
	End Sub
End Class
