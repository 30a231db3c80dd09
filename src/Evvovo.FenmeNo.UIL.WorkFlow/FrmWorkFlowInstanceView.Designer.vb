<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkFlowInstanceView
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkFlowInstanceView))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblInsCreateTime = New System.Windows.Forms.Label
        Me.lblInsCreator = New System.Windows.Forms.Label
        Me.lblInsStatus = New System.Windows.Forms.Label
        Me.lblInsName = New System.Windows.Forms.Label
        Me.lblInsId = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.TreeViewObj = New System.Windows.Forms.TreeView
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.CustomListViewStepInfo = New Evvovo.FenmeNo.BRL.UserControl.CustomListView
        Me.imgDesktop = New System.Windows.Forms.ImageList(Me.components)
        Me.ButtonDownLoadPostilFile = New System.Windows.Forms.Button
        Me.ButtonPostilFile = New System.Windows.Forms.Button
        Me.ButtonViewPostil = New System.Windows.Forms.Button
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(763, 445)
        Me.SplitContainer1.SplitterDistance = 75
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblInsCreateTime)
        Me.GroupBox1.Controls.Add(Me.lblInsCreator)
        Me.GroupBox1.Controls.Add(Me.lblInsStatus)
        Me.GroupBox1.Controls.Add(Me.lblInsName)
        Me.GroupBox1.Controls.Add(Me.lblInsId)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(763, 75)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "工作流实例信息"
        '
        'lblInsCreateTime
        '
        Me.lblInsCreateTime.AutoSize = True
        Me.lblInsCreateTime.Location = New System.Drawing.Point(559, 47)
        Me.lblInsCreateTime.Name = "lblInsCreateTime"
        Me.lblInsCreateTime.Size = New System.Drawing.Size(0, 12)
        Me.lblInsCreateTime.TabIndex = 17
        '
        'lblInsCreator
        '
        Me.lblInsCreator.AutoSize = True
        Me.lblInsCreator.Location = New System.Drawing.Point(333, 47)
        Me.lblInsCreator.Name = "lblInsCreator"
        Me.lblInsCreator.Size = New System.Drawing.Size(0, 12)
        Me.lblInsCreator.TabIndex = 16
        '
        'lblInsStatus
        '
        Me.lblInsStatus.AutoSize = True
        Me.lblInsStatus.Location = New System.Drawing.Point(110, 47)
        Me.lblInsStatus.Name = "lblInsStatus"
        Me.lblInsStatus.Size = New System.Drawing.Size(0, 12)
        Me.lblInsStatus.TabIndex = 15
        '
        'lblInsName
        '
        Me.lblInsName.AutoSize = True
        Me.lblInsName.Location = New System.Drawing.Point(333, 25)
        Me.lblInsName.Name = "lblInsName"
        Me.lblInsName.Size = New System.Drawing.Size(0, 12)
        Me.lblInsName.TabIndex = 13
        '
        'lblInsId
        '
        Me.lblInsId.AutoSize = True
        Me.lblInsId.Location = New System.Drawing.Point(110, 25)
        Me.lblInsId.Name = "lblInsId"
        Me.lblInsId.Size = New System.Drawing.Size(0, 12)
        Me.lblInsId.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(39, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "实例状态："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(488, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 12)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "创建时间："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(250, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "实例创建人："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(262, 25)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "实例名称："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "实例代号："
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TreeViewObj)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(763, 366)
        Me.SplitContainer2.SplitterDistance = 219
        Me.SplitContainer2.TabIndex = 0
        '
        'TreeViewObj
        '
        Me.TreeViewObj.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewObj.ImageIndex = 0
        Me.TreeViewObj.ImageList = Me.imgIcons
        Me.TreeViewObj.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewObj.Name = "TreeViewObj"
        Me.TreeViewObj.SelectedImageIndex = 0
        Me.TreeViewObj.Size = New System.Drawing.Size(219, 366)
        Me.TreeViewObj.TabIndex = 0
        '
        'imgIcons
        '
        Me.imgIcons.ImageStream = CType(resources.GetObject("imgIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgIcons.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgIcons.Images.SetKeyName(0, "ico_Workflow")
        Me.imgIcons.Images.SetKeyName(1, "")
        Me.imgIcons.Images.SetKeyName(2, "")
        Me.imgIcons.Images.SetKeyName(3, "")
        Me.imgIcons.Images.SetKeyName(4, "")
        Me.imgIcons.Images.SetKeyName(5, "")
        Me.imgIcons.Images.SetKeyName(6, "")
        Me.imgIcons.Images.SetKeyName(7, "")
        Me.imgIcons.Images.SetKeyName(8, "")
        Me.imgIcons.Images.SetKeyName(9, "ico_Step")
        Me.imgIcons.Images.SetKeyName(10, "")
        Me.imgIcons.Images.SetKeyName(11, "doc")
        Me.imgIcons.Images.SetKeyName(12, "part")
        Me.imgIcons.Images.SetKeyName(13, "sysdoc")
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.CustomListViewStepInfo)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.ButtonDownLoadPostilFile)
        Me.SplitContainer3.Panel2.Controls.Add(Me.ButtonPostilFile)
        Me.SplitContainer3.Panel2.Controls.Add(Me.ButtonViewPostil)
        Me.SplitContainer3.Size = New System.Drawing.Size(540, 366)
        Me.SplitContainer3.SplitterDistance = 328
        Me.SplitContainer3.TabIndex = 1
        '
        'CustomListViewStepInfo
        '
        Me.CustomListViewStepInfo.AllowColumnReorder = True
        Me.CustomListViewStepInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CustomListViewStepInfo.FullRowSelect = True
        Me.CustomListViewStepInfo.GridLines = True
        Me.CustomListViewStepInfo.Location = New System.Drawing.Point(0, 0)
        Me.CustomListViewStepInfo.MultiSelect = False
        Me.CustomListViewStepInfo.Name = "CustomListViewStepInfo"
        Me.CustomListViewStepInfo.Size = New System.Drawing.Size(540, 328)
        Me.CustomListViewStepInfo.SmallImageList = Me.imgDesktop
        Me.CustomListViewStepInfo.Sorted = True
        Me.CustomListViewStepInfo.TabIndex = 1
        Me.CustomListViewStepInfo.UseCompatibleStateImageBehavior = False
        Me.CustomListViewStepInfo.View = System.Windows.Forms.View.Details
        Me.CustomListViewStepInfo.VirtualFillListSize = 0
        '
        'imgDesktop
        '
        Me.imgDesktop.ImageStream = CType(resources.GetObject("imgDesktop.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDesktop.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.imgDesktop.Images.SetKeyName(0, "sigovern")
        Me.imgDesktop.Images.SetKeyName(1, "mailmarked")
        Me.imgDesktop.Images.SetKeyName(2, "assigntask")
        Me.imgDesktop.Images.SetKeyName(3, "signature")
        Me.imgDesktop.Images.SetKeyName(4, "worknorelationwkf")
        Me.imgDesktop.Images.SetKeyName(5, "workRelationWkf")
        Me.imgDesktop.Images.SetKeyName(6, "ready")
        Me.imgDesktop.Images.SetKeyName(7, "suspended")
        Me.imgDesktop.Images.SetKeyName(8, "success")
        Me.imgDesktop.Images.SetKeyName(9, "postil")
        Me.imgDesktop.Images.SetKeyName(10, "workrelationwkf")
        Me.imgDesktop.Images.SetKeyName(11, "mayedit")
        Me.imgDesktop.Images.SetKeyName(12, "pause")
        Me.imgDesktop.Images.SetKeyName(13, "wkffutrue")
        Me.imgDesktop.Images.SetKeyName(14, "wkfReady")
        Me.imgDesktop.Images.SetKeyName(15, "wkfPause")
        Me.imgDesktop.Images.SetKeyName(16, "sigstate")
        Me.imgDesktop.Images.SetKeyName(17, "relDoc")
        Me.imgDesktop.Images.SetKeyName(18, "relPart")
        Me.imgDesktop.Images.SetKeyName(19, "sigOver")
        Me.imgDesktop.Images.SetKeyName(20, "Cancle")
        Me.imgDesktop.Images.SetKeyName(21, "CurPrt")
        Me.imgDesktop.Images.SetKeyName(22, "CurDrw")
        Me.imgDesktop.Images.SetKeyName(23, "task")
        Me.imgDesktop.Images.SetKeyName(24, "input")
        Me.imgDesktop.Images.SetKeyName(25, "mail")
        Me.imgDesktop.Images.SetKeyName(26, "readmail")
        Me.imgDesktop.Images.SetKeyName(27, "sigready")
        Me.imgDesktop.Images.SetKeyName(28, "doc")
        Me.imgDesktop.Images.SetKeyName(29, "part")
        '
        'ButtonDownLoadPostilFile
        '
        Me.ButtonDownLoadPostilFile.AutoSize = True
        Me.ButtonDownLoadPostilFile.Enabled = False
        Me.ButtonDownLoadPostilFile.Location = New System.Drawing.Point(447, 8)
        Me.ButtonDownLoadPostilFile.Name = "ButtonDownLoadPostilFile"
        Me.ButtonDownLoadPostilFile.Size = New System.Drawing.Size(87, 23)
        Me.ButtonDownLoadPostilFile.TabIndex = 2
        Me.ButtonDownLoadPostilFile.Text = "下载批注文件"
        Me.ButtonDownLoadPostilFile.UseVisualStyleBackColor = True
        '
        'ButtonPostilFile
        '
        Me.ButtonPostilFile.AutoSize = True
        Me.ButtonPostilFile.Enabled = False
        Me.ButtonPostilFile.Location = New System.Drawing.Point(354, 8)
        Me.ButtonPostilFile.Name = "ButtonPostilFile"
        Me.ButtonPostilFile.Size = New System.Drawing.Size(87, 23)
        Me.ButtonPostilFile.TabIndex = 1
        Me.ButtonPostilFile.Text = "浏览批注文件"
        Me.ButtonPostilFile.UseVisualStyleBackColor = True
        '
        'ButtonViewPostil
        '
        Me.ButtonViewPostil.AutoSize = True
        Me.ButtonViewPostil.Location = New System.Drawing.Point(259, 8)
        Me.ButtonViewPostil.Name = "ButtonViewPostil"
        Me.ButtonViewPostil.Size = New System.Drawing.Size(87, 23)
        Me.ButtonViewPostil.TabIndex = 0
        Me.ButtonViewPostil.Text = "批注浏览"
        Me.ButtonViewPostil.UseVisualStyleBackColor = True
        '
        'FrmWorkFlowInstanceView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 445)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmWorkFlowInstanceView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "工作流实例浏览"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblInsCreateTime As System.Windows.Forms.Label
    Friend WithEvents lblInsCreator As System.Windows.Forms.Label
    Friend WithEvents lblInsStatus As System.Windows.Forms.Label
    Friend WithEvents lblInsName As System.Windows.Forms.Label
    Friend WithEvents lblInsId As System.Windows.Forms.Label
    Friend WithEvents TreeViewObj As System.Windows.Forms.TreeView
    Public WithEvents imgIcons As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents CustomListViewStepInfo As Evvovo.FenmeNo.BRL.UserControl.CustomListView
    Friend WithEvents ButtonPostilFile As System.Windows.Forms.Button
    Friend WithEvents ButtonViewPostil As System.Windows.Forms.Button
    Friend WithEvents ButtonDownLoadPostilFile As System.Windows.Forms.Button
    Public WithEvents imgDesktop As System.Windows.Forms.ImageList
End Class
