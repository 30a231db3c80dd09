' Shows the text annotations of one workflow instance in a list view and can export that list to a
' file. The caller sets WkfInstance and ObjPostil before showing the form. On load, captions come
' from resource strings, and then InitListView reads ObjPostil forward to EOF, adding one row per
' record. Resize keeps the list and buttons aligned to the form size.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource

Imports Evvovo.FenmeNo.DEL.InterFace
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.Postil

Friend Class FrmPostilOut
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Put in front of the resource caption to build the window title when the form loads.
    ''' </summary>
    Public WkfInstance As String


    ''' <summary>
    ''' InitListView reads this forward from its current position and never rewinds it, so it must
    ''' point at the first record to show.
    ''' </summary>
    Public ObjPostil As Evvovo.FenmeNo.DEL.Postil.TextPostil
    '初始化listview控件

    Private Sub InitListView()


        Dim objListItem As System.Windows.Forms.ListViewItem
        Dim ClassName As String
        Dim ObjectId As String
        Dim ObjectRevision As String
        Dim restText As String
        Dim statename As String
        Dim Pos As Integer
        While Not ObjPostil.EOF
            ' docID starts with the trimmed step text, followed by class, "@", id, "#" and
            ' revision; WkfStepIns "W1.Review" with docID "W1.ReviewPartMaster@P100#2" gives class
            ' "PartMaster", id "P100" and revision "2".
            restText = Trim(ObjPostil.WkfStepIns)
            Pos = Len(restText)
            restText = Mid(ObjPostil.docID, Pos + 1)
            ' docID must contain "@" and then "#" for the Mid calls below to get valid lengths.
            Pos = InStr(restText, "@")
            classname = Mid(restText, 1, Pos - 1)
            restText = Mid(restText, Pos + 1)
            Pos = InStr(restText, "#")
            ObjectId = Mid(restText, 1, Pos - 1)
            ObjectRevision = Mid(restText, Pos + 1)
            ' The step name is whatever follows the trimmed WkfIns plus one separator, so WkfIns
            ' "W1" turns "W1.Review" into "Review".
            Pos = Len(Trim(ObjPostil.WkfIns))
            Statename = Mid(Trim(objPostil.WkfStepIns), Pos + 2)
            ' Only PartMaster rows show the id in the first column, but every row still uses the
            ' id for the name lookup.
            If classname = "PartMaster" Then
                objListItem = ListView1.Items.Add(ObjectId)
            Else
                objListItem = ListView1.Items.Add("")
            End If
            objListItem.SubItems.Add(ObjectRevision)
            ' The revision text must be numeric for CInt.
            objListItem.SubItems.Add(BrlCommFunc.GetNameFromId(ObjectId, CInt(ObjectRevision), ClassName))
            objListItem.SubItems.Add(BrlCommFunc.GetClassName(ClassName))
            objListItem.SubItems.Add(Statename)
            objListItem.SubItems.Add(ObjPostil.Content)
            objListItem.SubItems.Add(ObjPostil.Person)
            ' Sub-items follow the column order set in InitText.
            objListItem.SubItems.Add(CStr(ObjPostil.PosDate))

            ' Without this advance the loop would never reach EOF.
            ObjPostil.MoveNext()
        End While
        
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub diaPostilOut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '调用资源文件

        InitText()

        Me.Text = WkfInstance & ResourceComm.GetResourceInfo("M_textannota")

        '初始化listview

        InitListView()

    End Sub


    Private Sub InitText()
        '初始化
        Me.cmdCancel.text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        cmdToExcel.Text = ResourceComm.GetResourceInfo("C_outputexcel")

        ColumnHeader1.Text = ResourceComm.GetResourceInfo("C_id")
        ColumnHeader2.Text = ResourceComm.GetResourceInfo("C_rev")
        ColumnHeader3.Text = ResourceComm.GetResourceInfo("C_name")
        ColumnHeader4.Text = ResourceComm.GetResourceInfo("C_type")
        ColumnHeader5.Text = ResourceComm.GetResourceInfo("C_step")
        ColumnHeader6.Text = ResourceComm.GetResourceInfo("C_annotacont")
        ColumnHeader7.Text = ResourceComm.GetResourceInfo("C_annotaper")
        ColumnHeader8.Text = ResourceComm.GetResourceInfo("C_annotatime")

    End Sub

   

    Private Sub diaPostilOut_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim ScaleHeight As Integer
        Dim ScaleWidth As Integer
        ScaleHeight = Me.Height
        ScaleWidth = Me.Width
        ListView1.Top = 4
        ListView1.Left = 4
        ListView1.Width = ScaleWidth - 12
        ' The 65 pixels below the list leave room for the button row.
        ListView1.Height = ScaleHeight - 65
        cmdCancel.Top = ListView1.Top + ListView1.Height + 3
        ' The export button sits 110 pixels left of cancel, on the same row.
        cmdCancel.Left = ScaleWidth - 100
        cmdToExcel.Top = cmdCancel.Top
        cmdToExcel.Left = cmdCancel.Left - 110

    End Sub

    Private Sub cmdToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToExcel.Click
        Dim pathStr As String
        Me.Cursor = Cursors.WaitCursor
        pathStr = GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_seleoutputpath") & "：", True)
        ' An empty path, as when the folder dialog is cancelled, skips the export, and the cursor
        ' is still restored.
        If pathStr <> "" Then
            InputToExcel(pathStr & "\" & ResourceComm.GetResourceInfo("M_flowtextannoinfor"), ListView1, True)
        End If
        Me.Cursor = Cursors.Default
    End Sub
End Class
