' Lists each version of part Id with its name and creation time, and puts the part id in the
' window title.
Imports Evvovo.FenmeNo.BRL.Part
''' <summary>零件的版本列表（零件查询列表的“版本”菜单）</summary>
Public Class FrmVersionshow
    ''' <summary>零件编号</summary>
    Public Id As String
    ''' <summary>目录中的对象标识与类型（文件夹管理打开时给出）</summary>
    Public ObjectId As String
    Public ClassId As String
    ''' <summary>显示设置为"2"时只列出不高于此版本的版本（文件夹管理打开时给出）</summary>
    Public ShowHighVer As Integer

    Private Sub FrmVersionshow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = ResourceComm.GetResourceInfo("C_rev") & " - " & Id
        For Each ver As Object In PartCommFunc.GetPartVerCollection(Id)
            ' Versions above ShowHighVer are hidden only when the folder show setting is "2" and
            ' ShowHighVer is positive. For example, ShowHighVer 3 hides versions 4 and 5.
            If FolderObjectShowSetting = "2" And ShowHighVer > 0 And CInt(ver) > ShowHighVer Then Continue For
            Dim item As ListViewItem = lvVersion.Items.Add(CStr(ver))
            item.SubItems.Add(PartCommFunc.GetPartName(Id, CInt(ver)))
            item.SubItems.Add(PartCommFunc.GetPartCreateTime(Id, CInt(ver)))
        Next
    End Sub
End Class
