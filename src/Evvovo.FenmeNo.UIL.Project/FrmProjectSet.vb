' Lets the user choose which class properties are shown for project nodes and task nodes, and
' which project properties are shown while a task is edited. The caller fills the three public
' collections before showing the form, and Load ticks the matching entries in three checked lists.
' OK replaces all three collections with the ticked entries, while Cancel leaves them untouched.
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>
''' 项目树视图设置：项目、任务节点显示的属性，任务编辑时显示的项目属性
''' </summary>
Public Class FrmProjectSet
    Public prjViewSet As Collection
    Public tskViewSet As Collection
    Public tskEditViewPrjSet As Collection
    ''' <summary>
    ''' Starts as True, so closing the form any way other than OK still reads as cancelled.
    ''' </summary>
    Public bCancel As Boolean = True

    Private Sub FrmProjectSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillList(ClbPrj, "prj", prjViewSet, False)
        FillList(ClbTsk, "tsk", tskViewSet, False)
        FillList(ClbTskViewPrj, "prj", tskEditViewPrjSet, True)
    End Sub

    '列出类的属性，已设置的打勾；项目名为 属性名####别名
    Private Sub FillList(ByVal lst As CheckedListBox, ByVal clsId As String, ByVal viewSet As Collection, ByVal withAlias As Boolean)
        Dim col As New ColProperties
        col.ClsId = clsId
        col.ClassprosInitialize()
        For Each t As ClassProperty In col
            Dim bSet As Boolean = False
            If viewSet IsNot Nothing Then
                For Each v As Object In viewSet
                    ' Only the part before "####" is compared, so a stored entry matches by
                    ' property name whether or not it was saved with its alias.
                    If Split(CStr(v), "####")(0) = t.Name Then bSet = True
                Next
            End If
            lst.Items.Add(t.Name & "####" & t.PdmAlias, bSet)
        Next
        ' Tag holds the alias mode that GetSet reads back.
        lst.Tag = withAlias
    End Sub

    Private Function GetSet(ByVal lst As CheckedListBox) As Collection
        Dim coll As New Collection
        For Each s As String In lst.CheckedItems
            Dim nameAndAlias() As String = Split(s, "####")
            If CBool(lst.Tag) Then
                ' In alias mode the whole "name####alias" text is stored, keyed by name, and
                ' Contains keeps a repeated name from making Add throw. Otherwise only the name is
                ' stored, without a key.
                If Not coll.Contains(nameAndAlias(0)) Then coll.Add(s, nameAndAlias(0))
            Else
                coll.Add(nameAndAlias(0))
            End If
        Next
        Return coll
    End Function

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        prjViewSet = GetSet(ClbPrj)
        tskViewSet = GetSet(ClbTsk)
        tskEditViewPrjSet = GetSet(ClbTskViewPrj)
        bCancel = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        bCancel = True
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
