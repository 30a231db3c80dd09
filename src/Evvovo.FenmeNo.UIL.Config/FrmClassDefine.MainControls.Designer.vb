Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.UserControl

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Friend WithEvents SaveFileDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButtonConfig As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonNewDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TsmiNewDocType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsmiFormPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiFormAttrGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmiOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuAttributeEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemAttrOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemAttrAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemAttrDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStripPartClass As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemNewPartClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemDelPartClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvModel As System.Windows.Forms.TreeView
    Public WithEvents TabControl As System.Windows.Forms.TabControl
    Public WithEvents TabPageClass As System.Windows.Forms.TabPage
    Friend WithEvents GBStorage As System.Windows.Forms.GroupBox
    Friend WithEvents CboFtp As System.Windows.Forms.ComboBox
    Friend WithEvents RBFtp As System.Windows.Forms.RadioButton
    Friend WithEvents RBDatabase As System.Windows.Forms.RadioButton
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents frmDoc As System.Windows.Forms.GroupBox
    Friend WithEvents CboCounter As CmbBoxListView
    Friend WithEvents CboCreateSoft As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents chkTemplete As System.Windows.Forms.CheckBox
    Public WithEvents chkSW As System.Windows.Forms.CheckBox
    Public WithEvents chkProcess As System.Windows.Forms.CheckBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents txtId As System.Windows.Forms.TextBox
    Public WithEvents cboDocType As System.Windows.Forms.ComboBox
    Public WithEvents lbRemark As System.Windows.Forms.Label
    Public WithEvents lbName As System.Windows.Forms.Label
    Public WithEvents lbId As System.Windows.Forms.Label
    Public WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents TabPageAssociate As System.Windows.Forms.TabPage
    Public WithEvents tvLObj As System.Windows.Forms.TreeView
    Public WithEvents tvRObj As System.Windows.Forms.TreeView
    Public WithEvents cmdAssApply As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents txtLClass As System.Windows.Forms.TextBox
    Public WithEvents txtRclass As System.Windows.Forms.TextBox
End Class
