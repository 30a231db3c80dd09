' Sets a localized title and paints the Gunter chart for ProjectId when the form loads.
Imports Evvovo.FenmeNo.Common.Resource

Public Class FrmViewGunter


    ''' <summary>
    ''' Must be set before the form loads, because Load passes it to GunterPaint.
    ''' </summary>
    Public ProjectId As String

    Private Sub FrmViewGunter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = GetResourceInfo("T_ProjectGunter")

        With GtProject
            .Visible = False
            .GunterPaint(ProjectId)
            .Visible = True
        End With

    End Sub


End Class
