Partial Class FrmProjectManager
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonQuery As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeViewProject As System.Windows.Forms.TreeView
    Friend WithEvents ListViewProject As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ContextMenuStripChangeStatus As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemTreeNodeStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemResume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemFinish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemSubmit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRollBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripLv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAddObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDeleteObject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStripTask As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemGunter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTreeNodeView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemTaskPercent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControlProject As System.Windows.Forms.TabControl
    Friend WithEvents TabPageProjectTree As System.Windows.Forms.TabPage
    Friend WithEvents TabPageQuery As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ComboBoxObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridViewAttr As System.Windows.Forms.DataGridView
End Class
