<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomProductTreeView
    Inherits System.Windows.Forms.TreeView

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomProductTreeView))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "parts")
        Me.ImageList1.Images.SetKeyName(2, "refresh")
        Me.ImageList1.Images.SetKeyName(3, "edit")
        Me.ImageList1.Images.SetKeyName(4, "del")
        Me.ImageList1.Images.SetKeyName(5, "opt")
        Me.ImageList1.Images.SetKeyName(6, "part")
        Me.ImageList1.Images.SetKeyName(7, "tools")
        Me.ImageList1.Images.SetKeyName(8, "doc")
        Me.ImageList1.Images.SetKeyName(9, "product")
        Me.ImageList1.Images.SetKeyName(10, "folder")
        Me.ImageList1.Images.SetKeyName(11, "docpart2")
        Me.ImageList1.Images.SetKeyName(12, "SPart")
        Me.ImageList1.Images.SetKeyName(13, "SDPart")
        Me.ImageList1.Images.SetKeyName(14, "exit")
        Me.ImageList1.Images.SetKeyName(15, "")
        Me.ImageList1.Images.SetKeyName(16, "")
        Me.ImageList1.Images.SetKeyName(17, "relatedoc")
        Me.ImageList1.Images.SetKeyName(18, "")
        Me.ImageList1.Images.SetKeyName(19, "")
        Me.ImageList1.Images.SetKeyName(20, "")
        Me.ImageList1.Images.SetKeyName(21, "")
        Me.ImageList1.Images.SetKeyName(22, "")
        Me.ImageList1.Images.SetKeyName(23, "")
        Me.ImageList1.Images.SetKeyName(24, "")
        Me.ImageList1.Images.SetKeyName(25, "")
        Me.ImageList1.Images.SetKeyName(26, "")
        Me.ImageList1.Images.SetKeyName(27, "")
        Me.ImageList1.Images.SetKeyName(28, "")
        Me.ImageList1.Images.SetKeyName(29, "")
        Me.ImageList1.Images.SetKeyName(30, "partcfg")
        Me.ImageList1.Images.SetKeyName(31, "partoutcfg")
        Me.ImageList1.Images.SetKeyName(32, "drwincfg")
        Me.ImageList1.Images.SetKeyName(33, "drwoutcfg")
        Me.ImageList1.Images.SetKeyName(34, "funcfg")
        Me.ImageList1.Images.SetKeyName(35, "grpcfg")
        Me.ImageList1.Images.SetKeyName(36, "")
        Me.ImageList1.Images.SetKeyName(37, "prdphoto")
        Me.ImageList1.Images.SetKeyName(38, "docpart")
        Me.ImageList1.Images.SetKeyName(39, "dabaodan")
        Me.ImageList1.Images.SetKeyName(40, "syspart")
        Me.ImageList1.Images.SetKeyName(imageIndexDoc, "docnew")
        Me.ImageList1.Images.SetKeyName(imageIndexPartWithDocCheck, "partwithdoccheck")
        Me.ImageList1.Images.SetKeyName(imageIndexPartNoDoc, "partnodoc")
        Me.ImageList1.Images.SetKeyName(imageIndexPartNoDocCheck, "partnodoccheck")
        Me.ImageList1.Images.SetKeyName(imageIndexPartWithDoc, "partwithdoc")
        Me.ImageList1.Images.SetKeyName(imageIndexDocCheck, "doccheck")
        Me.ImageIndex = 0
        Me.ImageList = Me.ImageList1
        Me.SelectedImageIndex = 0
        Me.ResumeLayout(False)

    End Sub

End Class
