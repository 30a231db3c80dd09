Partial Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public WithEvents mnupoppartuser As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartstatus As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartedit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcfgcol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartwkf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents aa As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnupoppartnew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartadd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcfg As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcfgManual As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartstruc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartserial As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents bb As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnupoppartdel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartpaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartreplace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcheckin As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartcheckout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupoppartUndo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents rr As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCopyPart As ToolStripMenuItem
    Public WithEvents mnuCopyPartID As ToolStripMenuItem
    Public WithEvents splitcopycfg As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCopyCfgCondition As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPasteCfgCondition As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents splitTechProc As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEditTechRoute As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditTechRouteBatch As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents mnupopdocuser As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocstatus As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocedit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocwkf As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cc As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnupopdocnew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocadd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocview As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocdown As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocdel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdoccheckin As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdoccheckout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopdocUndo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupopmanualbomviewdoc As ToolStripMenuItem
    Public WithEvents mnupopprdset As ToolStripMenuItem
    Public WithEvents mnuprdcfgcol As ToolStripMenuItem

    Public WithEvents mnuCopyPartProValue As ToolStripMenuItem
    Public WithEvents mnuCopyPartProValueLV As ToolStripMenuItem
    Public WithEvents mnuCopyLVCut As ToolStripMenuItem
    Public WithEvents mnuCopyLVBatch As ToolStripMenuItem
End Class
