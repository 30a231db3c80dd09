<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDocAttrEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDocAttrEdit))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbInput = New System.Windows.Forms.TextBox
        Me.cmdEcms = New System.Windows.Forms.Button
        Me.CboFileType = New System.Windows.Forms.ComboBox
        Me.msfgAttr = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CboDocType = New Evvovo.FenmeNo.UIL.Document.CustomPopupDocTypeControl
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.msfgAttr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CboDocType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbInput)
        Me.GroupBox1.Controls.Add(Me.cmdEcms)
        Me.GroupBox1.Controls.Add(Me.CboFileType)
        Me.GroupBox1.Controls.Add(Me.msfgAttr)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 31)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(302, 265)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = ""
        '
        'tbInput
        '
        Me.tbInput.Location = New System.Drawing.Point(98, 114)
        Me.tbInput.Name = "tbInput"
        Me.tbInput.Size = New System.Drawing.Size(166, 21)
        Me.tbInput.TabIndex = 62
        Me.tbInput.Visible = False
        '
        'cmdEcms
        '
        Me.cmdEcms.Location = New System.Drawing.Point(228, 38)
        Me.cmdEcms.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdEcms.Name = "cmdEcms"
        Me.cmdEcms.Size = New System.Drawing.Size(38, 19)
        Me.cmdEcms.TabIndex = 61
        Me.cmdEcms.Text = "..."
        Me.cmdEcms.UseVisualStyleBackColor = True
        Me.cmdEcms.Visible = False
        '
        'CboFileType
        '
        Me.CboFileType.FormattingEnabled = True
        Me.CboFileType.Location = New System.Drawing.Point(98, 72)
        Me.CboFileType.Margin = New System.Windows.Forms.Padding(2)
        Me.CboFileType.Name = "CboFileType"
        Me.CboFileType.Size = New System.Drawing.Size(166, 20)
        Me.CboFileType.TabIndex = 60
        Me.CboFileType.Visible = False
        '
        'msfgAttr
        '
        Me.msfgAttr.Location = New System.Drawing.Point(5, 20)
        Me.msfgAttr.Name = "msfgAttr"
        Me.msfgAttr.OcxState = CType(resources.GetObject("msfgAttr.OcxState"), System.Windows.Forms.AxHost.State)
        Me.msfgAttr.Size = New System.Drawing.Size(291, 239)
        Me.msfgAttr.TabIndex = 59
        '
        'CboDocType
        '
        Me.CboDocType.FolderId = 0
        Me.CboDocType.Location = New System.Drawing.Point(122, 4)
        Me.CboDocType.Name = "CboDocType"
        Me.CboDocType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CboDocType.Size = New System.Drawing.Size(188, 21)
        Me.CboDocType.TabIndex = 58
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 12)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = ""
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(238, 301)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.TabIndex = 60
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(151, 301)
        Me.cmdOk.Margin = New System.Windows.Forms.Padding(2)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(73, 25)
        Me.cmdOk.TabIndex = 59
        Me.cmdOk.Text = ""
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'FrmDocAttrEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(317, 333)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CboDocType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDocAttrEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = ""
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.msfgAttr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CboDocType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents CboDocType As Evvovo.FenmeNo.UIL.Document.CustomPopupDocTypeControl
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents msfgAttr As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents tbInput As System.Windows.Forms.TextBox
    Friend WithEvents cmdEcms As System.Windows.Forms.Button
    Friend WithEvents CboFileType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
