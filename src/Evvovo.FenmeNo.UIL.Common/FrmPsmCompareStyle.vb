''' <summary>
''' Collects two comparison options: whether to sum (Check1) and a layer count taken from cmbLayer.
''' Load sets the captions, checks the box and puts 10 as the default layer. OK copies both values
''' into public fields for the caller and returns OK.
''' </summary>
Public Class FrmPsmCompareStyle
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public IsSum As Boolean
    Public LayerNum As Integer

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        IsSum = Me.Check1.Checked
        ' CInt turns "10" into 10 but throws on text that is empty or not numeric.
        LayerNum = CInt(Me.cmbLayer.Text)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmPsmCompareStyle_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitText()
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cmbLayer.Text = CStr(10)

    End Sub

    Private Sub InitText()
        ' The "(&C)" and "(&O)" suffixes give the buttons Alt+C and Alt+O access keys.
        Me.cmdCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Me.cmdOk.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        Me.Check1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfoReplace("C_saandnumpartofmer")
        Me.Label1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_numberoflayer") + ":"
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("T_comparemeth")

    End Sub
End Class
