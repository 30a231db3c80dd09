Partial Class FrmWorkFlowInstance
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents txtOverTimeHour As System.Windows.Forms.TextBox
    Public WithEvents CmdChangeStepOverTimeMsgInceptor As System.Windows.Forms.Button
    Public WithEvents CmdChangeStepFinishMsgInceptor As System.Windows.Forms.Button
    Public WithEvents txtOverTimeDay As System.Windows.Forms.TextBox
    Public WithEvents txtStepDesp As System.Windows.Forms.TextBox
    Public WithEvents txtStepName As System.Windows.Forms.TextBox
    Public WithEvents TxtStepOverTimeMsgInceptor As System.Windows.Forms.TextBox
    Public WithEvents TxtStepFinishMsgInceptor As System.Windows.Forms.TextBox
    Public WithEvents TabPageStepInstance As System.Windows.Forms.TabPage
    Public WithEvents tabCtl As System.Windows.Forms.TabControl
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
End Class
