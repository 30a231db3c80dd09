Partial Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents mnuDelLVBatch As System.Windows.Forms.ToolStripMenuItem
End Class
