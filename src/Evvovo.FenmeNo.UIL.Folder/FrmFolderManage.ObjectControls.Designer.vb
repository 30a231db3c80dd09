Partial Class FrmFolderManage
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Friend WithEvents ToolStripMenuItemObjCheckout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemCopyPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSep9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemFolderExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripObj As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemObjView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BackgroundWorkerSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents ButtonStopSearch As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItemImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemImportFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemImportCatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStripMenuItemObjImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjImportFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjImportCatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjImportExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tvFolder As System.Windows.Forms.TreeView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cmdStop As System.Windows.Forms.Button
    Friend WithEvents CboInput As System.Windows.Forms.ComboBox
    Friend WithEvents CustomPopupDocTypeControl1 As Evvovo.FenmeNo.UIL.Document.CustomPopupDocTypeControl
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents DataGridViewAttr As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripMenuItemDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemSetRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemSetType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdActor As System.Windows.Forms.Button
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ToolStripMenuItemOpenFolder2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemObjRelate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tvlSearchResult As DevExpress.XtraTreeList.TreeList
    Friend WithEvents btnFulSearch As System.Windows.Forms.Button
    Friend WithEvents tvlFolder As DevExpress.XtraTreeList.TreeList
End Class
