<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderTree
    Inherits DevExpress.XtraEditors.PopupContainerEdit

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fProperties = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
        Me.tvFolder = New System.Windows.Forms.TreeView
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fProperties
        '
        Me.fProperties.Name = "fProperties"
        '
        'tvFolder
        '
        Me.tvFolder.LineColor = System.Drawing.Color.Empty
        Me.tvFolder.Location = New System.Drawing.Point(0, 0)
        Me.tvFolder.Name = "docTreeView"
        Me.tvFolder.Indent = 24
        Me.tvFolder.Size = New System.Drawing.Size(121, 97)
        Me.tvFolder.TabIndex = 0
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvFolder As System.Windows.Forms.TreeView
    Friend WithEvents fProperties As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
End Class
