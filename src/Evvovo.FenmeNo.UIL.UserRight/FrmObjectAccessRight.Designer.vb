<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmObjectAccessRight
#Region "Windows 窗体设计器生成的代码"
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
    Public WithEvents FraObj As System.Windows.Forms.GroupBox
    Public WithEvents cmdSecurity As System.Windows.Forms.Button
    Public WithEvents cobLevel As System.Windows.Forms.ComboBox
    Public WithEvents CboObj As System.Windows.Forms.ComboBox
    Public WithEvents lblobjid As System.Windows.Forms.Label
    Public WithEvents lblobjname As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblcreator As System.Windows.Forms.Label
    Public WithEvents lblcreatetime As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents lvActors As System.Windows.Forms.ListView
    Public WithEvents _lvActors_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents _lvActors_ColumnHeader_2 As System.Windows.Forms.ColumnHeader
    Public WithEvents frame3 As System.Windows.Forms.GroupBox
    Public WithEvents chkDate As System.Windows.Forms.CheckBox
    Public WithEvents lvRight As System.Windows.Forms.ListView
    Public WithEvents optRetractAll As System.Windows.Forms.RadioButton
    Public WithEvents optGrantAll As System.Windows.Forms.RadioButton
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdCancelRight As System.Windows.Forms.Button
    Public WithEvents cmdApply As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents FraSelActor As System.Windows.Forms.GroupBox
    Public WithEvents cmdPerson As System.Windows.Forms.Button
    Public WithEvents txtPerson As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FraObj = New System.Windows.Forms.GroupBox
        Me.cmdSecurity = New System.Windows.Forms.Button
        Me.cobLevel = New System.Windows.Forms.ComboBox
        Me.CboObj = New System.Windows.Forms.ComboBox
        Me.lblobjid = New System.Windows.Forms.Label
        Me.lblobjname = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblcreator = New System.Windows.Forms.Label
        Me.lblcreatetime = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.lvActors = New System.Windows.Forms.ListView
        Me._lvActors_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
        Me._lvActors_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
        Me.frame3 = New System.Windows.Forms.GroupBox
        Me.DTRight = New System.Windows.Forms.DateTimePicker
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.lvRight = New System.Windows.Forms.ListView
        Me.optRetractAll = New System.Windows.Forms.RadioButton
        Me.optGrantAll = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancelRight = New System.Windows.Forms.Button
        Me.cmdApply = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.FraSelActor = New System.Windows.Forms.GroupBox
        Me.cmdPerson = New System.Windows.Forms.Button
        Me.txtPerson = New System.Windows.Forms.TextBox
        Me.FraObj.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.frame3.SuspendLayout()
        Me.FraSelActor.SuspendLayout()
        Me.SuspendLayout()
        '
        'FraObj
        '
        Me.FraObj.BackColor = System.Drawing.SystemColors.Control
        Me.FraObj.Controls.Add(Me.cmdSecurity)
        Me.FraObj.Controls.Add(Me.cobLevel)
        Me.FraObj.Controls.Add(Me.CboObj)
        Me.FraObj.Controls.Add(Me.lblobjid)
        Me.FraObj.Controls.Add(Me.lblobjname)
        Me.FraObj.Controls.Add(Me.Label2)
        Me.FraObj.Controls.Add(Me.lblcreator)
        Me.FraObj.Controls.Add(Me.lblcreatetime)
        Me.FraObj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraObj.Location = New System.Drawing.Point(5, 3)
        Me.FraObj.Name = "FraObj"
        Me.FraObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraObj.Size = New System.Drawing.Size(353, 177)
        Me.FraObj.TabIndex = 9
        Me.FraObj.TabStop = False
        Me.FraObj.Text = ""
        '
        'cmdSecurity
        '
        Me.cmdSecurity.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSecurity.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSecurity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSecurity.Location = New System.Drawing.Point(179, 141)
        Me.cmdSecurity.Name = "cmdSecurity"
        Me.cmdSecurity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSecurity.Size = New System.Drawing.Size(105, 22)
        Me.cmdSecurity.TabIndex = 16
        Me.cmdSecurity.Text = ""
        Me.cmdSecurity.UseVisualStyleBackColor = False
        '
        'cobLevel
        '
        Me.cobLevel.BackColor = System.Drawing.SystemColors.Window
        Me.cobLevel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cobLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobLevel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cobLevel.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cobLevel.Location = New System.Drawing.Point(88, 141)
        Me.cobLevel.Name = "cobLevel"
        Me.cobLevel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cobLevel.Size = New System.Drawing.Size(72, 20)
        Me.cobLevel.TabIndex = 10
        '
        'CboObj
        '
        Me.CboObj.BackColor = System.Drawing.SystemColors.Window
        Me.CboObj.Cursor = System.Windows.Forms.Cursors.Default
        Me.CboObj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboObj.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CboObj.Location = New System.Drawing.Point(88, 24)
        Me.CboObj.Name = "CboObj"
        Me.CboObj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CboObj.Size = New System.Drawing.Size(196, 20)
        Me.CboObj.TabIndex = 9
        '
        'lblobjid
        '
        Me.lblobjid.AutoSize = True
        Me.lblobjid.BackColor = System.Drawing.SystemColors.Control
        Me.lblobjid.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblobjid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblobjid.Location = New System.Drawing.Point(16, 27)
        Me.lblobjid.Name = "lblobjid"
        Me.lblobjid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblobjid.Size = New System.Drawing.Size(65, 12)
        Me.lblobjid.TabIndex = 15
        Me.lblobjid.Text = ""
        '
        'lblobjname
        '
        Me.lblobjname.AutoSize = True
        Me.lblobjname.BackColor = System.Drawing.SystemColors.Control
        Me.lblobjname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblobjname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblobjname.Location = New System.Drawing.Point(16, 57)
        Me.lblobjname.Name = "lblobjname"
        Me.lblobjname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblobjname.Size = New System.Drawing.Size(65, 12)
        Me.lblobjname.TabIndex = 14
        Me.lblobjname.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = ""
        '
        'lblcreator
        '
        Me.lblcreator.AutoSize = True
        Me.lblcreator.BackColor = System.Drawing.SystemColors.Control
        Me.lblcreator.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblcreator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcreator.Location = New System.Drawing.Point(28, 86)
        Me.lblcreator.Name = "lblcreator"
        Me.lblcreator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblcreator.Size = New System.Drawing.Size(53, 12)
        Me.lblcreator.TabIndex = 12
        Me.lblcreator.Text = ""
        '
        'lblcreatetime
        '
        Me.lblcreatetime.AutoSize = True
        Me.lblcreatetime.BackColor = System.Drawing.SystemColors.Control
        Me.lblcreatetime.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblcreatetime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcreatetime.Location = New System.Drawing.Point(16, 115)
        Me.lblcreatetime.Name = "lblcreatetime"
        Me.lblcreatetime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblcreatetime.Size = New System.Drawing.Size(65, 12)
        Me.lblcreatetime.TabIndex = 11
        Me.lblcreatetime.Text = ""
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.lvActors)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(5, 186)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(353, 250)
        Me.Frame4.TabIndex = 10
        Me.Frame4.TabStop = False
        Me.Frame4.Text = ""
        '
        'lvActors
        '
        Me.lvActors.BackColor = System.Drawing.SystemColors.Window
        Me.lvActors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lvActors_ColumnHeader_1, Me._lvActors_ColumnHeader_2})
        Me.lvActors.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvActors.FullRowSelect = True
        Me.lvActors.HideSelection = False
        Me.lvActors.Location = New System.Drawing.Point(7, 20)
        Me.lvActors.Name = "lvActors"
        Me.lvActors.Size = New System.Drawing.Size(340, 224)
        Me.lvActors.TabIndex = 0
        Me.lvActors.UseCompatibleStateImageBehavior = False
        Me.lvActors.View = System.Windows.Forms.View.Details
        '
        '_lvActors_ColumnHeader_1
        '
        Me._lvActors_ColumnHeader_1.Text = ""
        Me._lvActors_ColumnHeader_1.Width = 165
        '
        '_lvActors_ColumnHeader_2
        '
        Me._lvActors_ColumnHeader_2.Text = ""
        Me._lvActors_ColumnHeader_2.Width = 170
        '
        'frame3
        '
        Me.frame3.BackColor = System.Drawing.SystemColors.Control
        Me.frame3.Controls.Add(Me.DTRight)
        Me.frame3.Controls.Add(Me.chkDate)
        Me.frame3.Controls.Add(Me.lvRight)
        Me.frame3.Controls.Add(Me.optRetractAll)
        Me.frame3.Controls.Add(Me.optGrantAll)
        Me.frame3.Controls.Add(Me.Label1)
        Me.frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frame3.Location = New System.Drawing.Point(364, 65)
        Me.frame3.Name = "frame3"
        Me.frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frame3.Size = New System.Drawing.Size(305, 371)
        Me.frame3.TabIndex = 11
        Me.frame3.TabStop = False
        Me.frame3.Text = ""
        '
        'DTRight
        '
        Me.DTRight.Location = New System.Drawing.Point(174, 344)
        Me.DTRight.Name = "DTRight"
        Me.DTRight.Size = New System.Drawing.Size(124, 21)
        Me.DTRight.TabIndex = 25
        Me.DTRight.Visible = False
        '
        'chkDate
        '
        Me.chkDate.AutoSize = True
        Me.chkDate.BackColor = System.Drawing.SystemColors.Control
        Me.chkDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDate.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDate.Location = New System.Drawing.Point(8, 348)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDate.Size = New System.Drawing.Size(72, 16)
        Me.chkDate.TabIndex = 22
        Me.chkDate.Text = ""
        Me.chkDate.UseVisualStyleBackColor = False
        '
        'lvRight
        '
        Me.lvRight.BackColor = System.Drawing.SystemColors.Window
        Me.lvRight.CheckBoxes = True
        Me.lvRight.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvRight.Location = New System.Drawing.Point(7, 40)
        Me.lvRight.Name = "lvRight"
        Me.lvRight.Size = New System.Drawing.Size(292, 299)
        Me.lvRight.TabIndex = 6
        Me.lvRight.UseCompatibleStateImageBehavior = False
        Me.lvRight.View = System.Windows.Forms.View.List
        '
        'optRetractAll
        '
        Me.optRetractAll.AutoSize = True
        Me.optRetractAll.BackColor = System.Drawing.SystemColors.Control
        Me.optRetractAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optRetractAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optRetractAll.Location = New System.Drawing.Point(136, 16)
        Me.optRetractAll.Name = "optRetractAll"
        Me.optRetractAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optRetractAll.Size = New System.Drawing.Size(89, 16)
        Me.optRetractAll.TabIndex = 2
        Me.optRetractAll.TabStop = True
        Me.optRetractAll.Text = ""
        Me.optRetractAll.UseVisualStyleBackColor = False
        '
        'optGrantAll
        '
        Me.optGrantAll.AutoSize = True
        Me.optGrantAll.BackColor = System.Drawing.SystemColors.Control
        Me.optGrantAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.optGrantAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optGrantAll.Location = New System.Drawing.Point(8, 16)
        Me.optGrantAll.Name = "optGrantAll"
        Me.optGrantAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optGrantAll.Size = New System.Drawing.Size(89, 16)
        Me.optGrantAll.TabIndex = 1
        Me.optGrantAll.TabStop = True
        Me.optGrantAll.Text = ""
        Me.optGrantAll.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(88, 349)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = ""
        Me.Label1.Visible = False
        '
        'cmdCancelRight
        '
        Me.cmdCancelRight.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelRight.Location = New System.Drawing.Point(434, 449)
        Me.cmdCancelRight.Name = "cmdCancelRight"
        Me.cmdCancelRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelRight.Size = New System.Drawing.Size(68, 25)
        Me.cmdCancelRight.TabIndex = 28
        Me.cmdCancelRight.Text = ""
        Me.cmdCancelRight.UseVisualStyleBackColor = False
        '
        'cmdApply
        '
        Me.cmdApply.BackColor = System.Drawing.SystemColors.Control
        Me.cmdApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdApply.Location = New System.Drawing.Point(518, 449)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdApply.Size = New System.Drawing.Size(68, 25)
        Me.cmdApply.TabIndex = 27
        Me.cmdApply.Text = ""
        Me.cmdApply.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(602, 449)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(68, 25)
        Me.cmdCancel.TabIndex = 26
        Me.cmdCancel.Text = ""
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'FraSelActor
        '
        Me.FraSelActor.BackColor = System.Drawing.SystemColors.Control
        Me.FraSelActor.Controls.Add(Me.cmdPerson)
        Me.FraSelActor.Controls.Add(Me.txtPerson)
        Me.FraSelActor.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraSelActor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSelActor.Location = New System.Drawing.Point(364, 4)
        Me.FraSelActor.Name = "FraSelActor"
        Me.FraSelActor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraSelActor.Size = New System.Drawing.Size(306, 55)
        Me.FraSelActor.TabIndex = 29
        Me.FraSelActor.TabStop = False
        Me.FraSelActor.Text = ""
        '
        'cmdPerson
        '
        Me.cmdPerson.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPerson.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPerson.Location = New System.Drawing.Point(267, 18)
        Me.cmdPerson.Name = "cmdPerson"
        Me.cmdPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPerson.Size = New System.Drawing.Size(33, 20)
        Me.cmdPerson.TabIndex = 11
        Me.cmdPerson.Text = "..."
        Me.cmdPerson.UseVisualStyleBackColor = False
        '
        'txtPerson
        '
        Me.txtPerson.AcceptsReturn = True
        Me.txtPerson.BackColor = System.Drawing.SystemColors.Window
        Me.txtPerson.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPerson.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPerson.Location = New System.Drawing.Point(7, 19)
        Me.txtPerson.MaxLength = 0
        Me.txtPerson.Name = "txtPerson"
        Me.txtPerson.ReadOnly = True
        Me.txtPerson.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPerson.Size = New System.Drawing.Size(251, 21)
        Me.txtPerson.TabIndex = 10
        '
        'FrmObjectAccessRight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(674, 486)
        Me.Controls.Add(Me.FraSelActor)
        Me.Controls.Add(Me.cmdCancelRight)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.frame3)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.FraObj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmObjectAccessRight"
        Me.Text = ""
        Me.FraObj.ResumeLayout(False)
        Me.FraObj.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.frame3.ResumeLayout(False)
        Me.frame3.PerformLayout()
        Me.FraSelActor.ResumeLayout(False)
        Me.FraSelActor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DTRight As System.Windows.Forms.DateTimePicker
#End Region 
End Class
