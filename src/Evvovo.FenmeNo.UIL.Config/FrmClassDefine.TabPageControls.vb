' Declares the form's controls for the association, template and catch tab pages as public
' WithEvents fields, letting any method of the partial class attach to their events with a Handles
' clause. The form's Load handler is also attached here but does nothing yet.
Imports System.Data.SQLClient
Imports Evvovo.FenmeNo.Common

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' WithEvents fields are wired to handlers only while they hold a control, so any Handles
    ''' clause stays silent until this field is assigned.
    ''' </summary>
    Public WithEvents cmdLClass As System.Windows.Forms.Button
    Public WithEvents cmdRClass As System.Windows.Forms.Button
    Public WithEvents txtAssId As System.Windows.Forms.TextBox
    Public WithEvents txtAssName As System.Windows.Forms.TextBox
    Public WithEvents lbRclass As System.Windows.Forms.Label
    Public WithEvents lbLClass As System.Windows.Forms.Label
    Public WithEvents lbAssId As System.Windows.Forms.Label
    Public WithEvents lbAssName As System.Windows.Forms.Label
    Public WithEvents cmdAssAttrApply As System.Windows.Forms.Button
    ''' <summary>
    ''' Template tab page with its apply, move-down, delete and add buttons and the group box they
    ''' sit beside.
    ''' </summary>
    Public WithEvents TabPageTemplate As System.Windows.Forms.TabPage
    Public WithEvents cmdTemApply As System.Windows.Forms.Button
    Public WithEvents cmdTemDown As System.Windows.Forms.Button
    Public WithEvents cmdTemDel As System.Windows.Forms.Button
    Public WithEvents cmdTemAdd As System.Windows.Forms.Button
    Public WithEvents GBTemplete As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Catch tab page with its group box, labels, default check box and command buttons.
    ''' </summary>
    Public WithEvents TabPageCatch As System.Windows.Forms.TabPage
    Public WithEvents frmCatch As System.Windows.Forms.GroupBox
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents lbMX As System.Windows.Forms.Label
    Public WithEvents lbBT As System.Windows.Forms.Label
    Public WithEvents chkDefault As System.Windows.Forms.CheckBox
    Public WithEvents cmdCatchSel As System.Windows.Forms.Button
    Public WithEvents cmdCatchDown As System.Windows.Forms.Button
    Public WithEvents cmdCatchDel As System.Windows.Forms.Button
    Public WithEvents cmdCatchApply As System.Windows.Forms.Button

    ''' <summary>
    ''' Runs once when the form first loads, through the base form's Load event; the body is empty,
    ''' so loading adds no setup.
    ''' </summary>
    Private Sub FrmClassDefine_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
