' A dialog for choosing which object types a workflow applies to. On load it localizes its text,
' initializes SelectObjectType, then checks the tree nodes named in FitObjectTypeString; OK copies
' the checked document and part types into SelectDocType and SelectPartType for the caller.
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.DEL.Document

Public Class FrmWorkFlowApplyObjectSelect

    ''' <summary>
    ''' 流程适用对象类型
    ''' </summary>
    Public FitObjectTypeString As String
    Public SelectDocType As Collection
    Public SelectPartType As Collection

    Private Sub FrmWorkFlowApplyObjectSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InitText()

        Me.SelectObjectType.InitControl(False)
        Me.InitCheckedType()
    End Sub

    Private Sub InitText()
        Me.cmdCancel.Text = GetResourceInfo("C_cancel") + "(&C)"
        Me.cmdOK.Text = GetResourceInfo("C_confirm") + "(&O)"

        Me.Text = GetResourceInfo("T_appliobjsele")
    End Sub

    Private Sub InitCheckedType()
        Dim objectTypeChecked As Collection = New Collection()
        ' FitObjectTypeString must be set before the form loads; "A,B," splits into A, B and an
        ' empty entry, and the UBound - 1 bound stops before that last entry.
        Dim strObjectType() As String = Split(FitObjectTypeString, ",")
        Dim i As Int32
        For i = 0 To UBound(strObjectType) - 1
            objectTypeChecked.Add(strObjectType(i))
        Next
        SelectObjectType.InitTreeNodeChecked(objectTypeChecked)

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' These two collections are filled only here, so they stay unset if the user cancels.
        SelectDocType = SelectObjectType.GetCheckedDocType()

        SelectPartType = SelectObjectType.GetCheckedPartType()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
            Me.Close()

    End Sub

End Class
