' Lists the system documents related to one object version. FillLv fills the list with one row per
' string array and returns whether any rows were found.
Imports Evvovo.FenmeNo.BRL.Document

''' <summary>
''' 对象关联的系统文档（发放、更改单等）列表。
''' </summary>
Public Class FrmDocRelatedSystem
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' 填充对象关联的系统文档，没有关联时返回False
    ''' </summary>
    Public Function FillLv(ByVal objID As String, ByVal intVer As Integer, ByVal clsId As String, ByVal clsName As String) As Boolean
        Dim colDocs As Collection = DocCommFunc.GetRelatedSystemDoc(objID, intVer, clsId, clsName)
        ' Cleared first so a repeat call replaces rows instead of appending.
        lvSystem.Items.Clear()
        For Each strDoc As String() In colDocs
            lvSystem.Items.Add(New ListViewItem(strDoc))
        Next
        Me.Text = clsName & " " & objID & " 关联的系统"
        ' A False result lets the caller skip showing an empty form.
        Return colDocs.Count > 0
    End Function
End Class
