''' <summary>
''' Editor laid over a grid cell for a "resource" property: a text box (Controls(2)) with a button
''' that lists the values that Data (the property's value source, "{table.field} where ...")
''' selects.
''' </summary>
Public Class CustomResourceControl
    Inherits System.Windows.Forms.UserControl

    Private WithEvents btnList As New Button
    Private WithEvents lstValue As New ListBox
    Private WithEvents txtValue As New TextBox

    ''' <summary>
    ''' The value source of the property being edited.
    ''' </summary>
    Public Property Data() As String

    Public Sub New()
        btnList.Text = "..."
        btnList.Width = 20
        btnList.Dock = DockStyle.Right
        lstValue.Visible = False
        txtValue.Dock = DockStyle.Top
        Me.Height = txtValue.Height
        Me.Controls.Add(btnList)
        Me.Controls.Add(lstValue)
        Me.Controls.Add(txtValue)
    End Sub

    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return txtValue.Text
        End Get
        Set(ByVal value As String)
            txtValue.Text = value
        End Set
    End Property

    Private Sub btnList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnList.Click
        If lstValue.Visible Then
            HideList()
            Return
        End If
        ' ClassProperty (DEL.ClassProp) reads the values; it is reached late-bound because that
        ' part builds on this one's screens.
        Dim values As String() = Nothing
        Dim prop As Object = Activator.CreateInstance(Type.GetType("Evvovo.FenmeNo.DEL.ClassProp.ClassProperty, EvvovoFenmeNoDELClassProp", True))
        prop.GetDefaultValueFromObj(values, Data)
        lstValue.Items.Clear()
        If values IsNot Nothing Then
            For i As Integer = 1 To values.Length - 1
                lstValue.Items.Add(values(i))
            Next
        End If
        lstValue.SetBounds(0, txtValue.Height, Me.Width, lstValue.ItemHeight * 8)
        Me.Height = txtValue.Height + lstValue.Height
        lstValue.Visible = True
        lstValue.BringToFront()
    End Sub

    Private Sub lstValue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstValue.Click
        If lstValue.SelectedItem IsNot Nothing Then txtValue.Text = lstValue.SelectedItem.ToString
        HideList()
    End Sub

    Private Sub HideList()
        lstValue.Visible = False
        Me.Height = txtValue.Height
    End Sub

End Class
