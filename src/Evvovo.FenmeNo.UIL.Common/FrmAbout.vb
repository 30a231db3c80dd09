' Shows the About dialog with localized captions, the application title, the product name and a
' four-part version. When a current PDM system object exists, it also shows that object's server,
' database, user and company. The System Info button reads the MSINFO path from the local-machine
' registry and starts that program, or shows a message when no path is found.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Microsoft.Win32

Public Class FrmAbout
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Private Sub frmAbout_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' InitText runs first, so the security icon and the product name set below replace the
        ' image and description that it assigns.
        InitText()
        If Define.g_FunctionConfig.HasSecurity Then
            Me.picIcon.Image = ResourceComm.GetResourceImage("IMA_TiFPAbout")
        End If

        Me.lblTitle.Text = My.Application.Info.Title
        Me.lblDescription.Text = My.Application.Info.ProductName
        Me.lblVersion.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
        If Not Define.g_PdmSystem Is Nothing Then
            Me.Label1.Text = vbCrLf + "  " + ResourceComm.GetResourceInfo("M_curdataserver") + "：" + Define.g_PdmSystem.DbServer + vbCrLf + "  " + ResourceComm.GetResourceInfo("M_curuseddb") + "：" + Define.g_PdmSystem.DbName + vbCrLf + vbCrLf + "  " + ResourceComm.GetResourceInfo("M_curruser") + "：" + Define.g_PdmSystem.CurUser + vbCrLf + "  " + ResourceComm.GetResourceInfo("M_empowered") + "：" + Define.g_PdmSystem.CompanyName
        Else
            ' Clears the label when no system object is available.
            Me.Label1.Text = ""
        End If
    End Sub

    Private Sub InitText()
        Me.cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        Me.cmdSysInfo.Text = ResourceComm.GetResourceInfo("C_sysinfor")
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_evvovo")
        Me.lblDescription.Text = ResourceComm.GetResourceInfo("C_pdm")
        Me.lblDisclaimer.Text = ResourceComm.GetResourceInfo("C_arrp")
        Me.Text = ResourceComm.GetResourceInfo("T_about")
        Me.picIcon.Image = ResourceComm.GetResourceImage("IMA_About")

    End Sub

    Private Sub cmdSysInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSysInfo.Click
        Call Me.StartSysInfo()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub


#Region "通过注册表，得到启动系统信息程序MSINFO的路径"
    Const gREGKEYSYSINFO As String = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Const gREGVALSYSINFO As String = "PATH"

    Private Sub StartSysInfo()
        Dim SysInfoPath As String

        '通过注册表，得到启动系统信息程序MSINFO的路径
        SysInfoPath = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & gREGKEYSYSINFO, gREGVALSYSINFO, SysInfoPath)
        ' Nothing leads to the localized message instead of an attempt to start a process.
        If Not SysInfoPath Is Nothing Then
            System.Diagnostics.Process.Start(SysInfoPath)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_unabletoobinfor"), MsgBoxStyle.Information)
        End If

    End Sub

#End Region
End Class
