' Lets the user pick which part properties to show and which to sort by, starting from the names
' already in AttrSet and AttrSortSet. Load puts each property's alias into both checked lists and
' keeps its name in propNames at the same index. OK turns the checked indices back into names and
' clears bCancel. Both buttons only hide the form, so the caller can still read the fields.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>产品结构显示设置：选择显示的属性和排序属性（属性名集合）</summary>
Public Class FrmPsmSet
    ''' <summary>显示的属性名</summary>
    Public AttrSet As Collection
    ''' <summary>排序的属性名</summary>
    Public AttrSortSet As Collection
    ''' <summary>取消时为 True，设置不变</summary>
    Public bCancel As Boolean = True
    Private propNames As New List(Of String)

    Private Sub FrmPsmSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each prop As ClassProperty In Define.g_GetPartProp
            ' A name already seen is skipped in both lists at once, which keeps propNames and the
            ' list items index-aligned.
            If propNames.Contains(prop.Name) Then Continue For
            propNames.Add(prop.Name)
            chkAttr.Items.Add(prop.PdmAlias, IsIn(AttrSet, prop.Name))
            chkSort.Items.Add(prop.PdmAlias, IsIn(AttrSortSet, prop.Name))
        Next
    End Sub

    ''' <summary>
    ''' A collection of Nothing counts as not containing the name. Items are compared as strings.
    ''' </summary>
    Private Shared Function IsIn(ByVal col As Collection, ByVal name As String) As Boolean
        If col Is Nothing Then Return False
        For Each item As Object In col
            If CStr(item) = name Then Return True
        Next
        Return False
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        AttrSet = New Collection
        AttrSortSet = New Collection
        For Each i As Integer In chkAttr.CheckedIndices
            AttrSet.Add(propNames(i))
        Next
        For Each i As Integer In chkSort.CheckedIndices
            AttrSortSet.Add(propNames(i))
        Next
        bCancel = False
        Me.Hide()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub
End Class
