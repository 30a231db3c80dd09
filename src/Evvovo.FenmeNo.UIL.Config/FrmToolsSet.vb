' Configures the integration mode and moves one integration configuration file to and from the
' document store, always addressed through DocCommFunc with the arguments "erp", "5432" and "". On
' load, the stored "StartIntegration" option sets the check box and radio buttons, and the path
' box shows the "C_have" text when the stored file exists. Apply writes a mode from "0" to "3"
' both to the "system"/"system" user option and to Define.IntegrateType. Download and Apply of
' modes "1" or "2" both call GetDrwFile first and refuse to go on when it returns an empty string.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Rule

Public Class FrmToolsSet

    ''' <summary>
    ''' Whatever the chooser returns, including an empty string, replaces the path box text, so it
    ''' also clears the "C_have" placeholder set at load.
    ''' </summary>
    Private Sub ButtonOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpenFile.Click
        '首先选择文件
        TextBoxFilePath.Text = UilCommFunc.OpenFile(ResourceComm.GetResourceInfo("M_chooerpintefile"), ResourceComm.GetResourceInfo("M_erpintefileall"), "")
    End Sub
    Private Sub ButtonUpFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpFile.Click
        Dim strFile As String
        strFile = Trim(Me.TextBoxFilePath.Text)
        ' The placeholder written at load is not a real path, so an unchanged path box is treated
        ' the same as an empty one.
        If strFile = "" Or strFile = Trim(ResourceComm.GetResourceInfo("C_have")) Then
            MsgBox(ResourceComm.GetResourceInfo("M_firchointefile"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If DocCommFunc.UpLoadFile(strFile, "erp", "5432", "") = True Then
            MsgBox(ResourceComm.GetResourceInfo("M_uploadsucc"), MsgBoxStyle.Information)
        Else
            ' Err.Description is appended so the message carries whatever error text the failed
            ' upload left in the VB error object.
            MsgBox(ResourceComm.GetResourceInfo("M_uploadfail") + Err.Description, MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub ButtonDownFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDownFile.Click
        Dim strFile, strLocalFile, strLocalPath As String
        ' Download only goes ahead when GetDrwFile returns a non-empty string for the stored file.
        If DocCommFunc.GetDrwFile("erp", "5432", "") = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_notexisterpinter"), MsgBoxStyle.Information)
            Exit Sub
        End If
        strLocalFile = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("M_downloadtxt"), "PDMIntegrationConfig.ini", ResourceComm.GetResourceInfo("M_erpintefiled"), SaveFileDialogIntegration, True)

        ' An empty result means the save dialog gave no file, so nothing is downloaded.
        If Trim(strLocalFile) = "" Then
            Exit Sub
        End If
        ' Splits at the last backslash or slash, e.g. "C:\cfg\PDMIntegrationConfig.ini" gives "C:\cfg" and
        ' "PDMIntegrationConfig.ini".
        strLocalPath = Mid(strLocalFile, 1, InStrRev(Replace(strLocalFile, "/", "\"), "\") - 1)
        strFile = Mid(strLocalFile, InStrRev(Replace(strLocalFile, "/", "\"), "\") + 1)
        ' The store is asked for the file under the chosen local file name, and that name and the
        ' folder come from the save dialog result.
        If DocCommFunc.DownLoadDoc("erp", strFile, "5432", "", "", strLocalPath, "") = False Then '必须走文件上传下载
            MsgBox(ResourceComm.GetResourceInfo("M_dwfailresea") + Err.Description, MsgBoxStyle.Information)
        Else
            MsgBox(ResourceComm.GetResourceInfo("M_downloadsucc"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ButtonApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonApply.Click
        Dim userOption As UserOption
        Dim strValue As String
        If CheckBoxStart.Checked = True Then
            If RadioButtonK3.Checked = True Then 'K3集成
                strValue = "1"
            ElseIf RadioButtonU8.Checked = True Then 'U8集成
                strValue = "2"
            ElseIf RadioButtonTable.Checked = True Then 'PDM接口表集成
                strValue = "3"
            End If
            ' Only the first two modes need the uploaded file; mode "3" can be applied without it.
            If (strValue = "1" Or strValue = "2") And DocCommFunc.GetDrwFile("erp", "5432", "") = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_nouploaderpfile"), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Both branches write the same option key, so reading it back at load restores the
            ' last applied mode.
            userOption = New UserOption("system", "system")
            userOption.SetSingleValue("StartIntegration", strValue)
            ' Define.IntegrateType is updated along with the stored option, so the new mode takes
            ' effect without reloading it.
            Define.IntegrateType = strValue
        Else
            userOption = New UserOption("system", "system")
            userOption.SetSingleValue("StartIntegration", "0")
            Define.IntegrateType = "0"
        End If
        MsgBox(ResourceComm.GetResourceInfo("M_applisucc"), MsgBoxStyle.Information)
    End Sub

    Private Sub FrmToolsSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初始化界面
        Dim strOption As String
        strOption = BrlCommFunc.GetUserOption("system", "system", "StartIntegration")
        ' Any value other than "0" checks the box; a value outside "1" to "3" then leaves every
        ' radio button unchanged.
        If strOption <> "0" Then
            CheckBoxStart.Checked = True
            Select Case strOption
                Case "1"
                    RadioButtonK3.Checked = True
                Case "2"
                    RadioButtonU8.Checked = True
                Case "3"
                    RadioButtonTable.Checked = True
            End Select
        End If

        If DocCommFunc.GetDrwFile("erp", "5432", "") <> "" Then
            TextBoxFilePath.Text = ResourceComm.GetResourceInfo("C_have")
        End If
        ' Captions are set last, after the control states are restored.
        InitText()
    End Sub

    Private Sub InitText()
        GroupBox1.Text = ResourceComm.GetResourceInfo("C_erpintegra")
        ' The "(&A)" suffix makes Alt+A the access key; the same pattern gives O, U and D to the
        ' file buttons.
        ButtonApply.Text = ResourceComm.GetResourceInfo("C_application") + "(&A)"
        CheckBoxStart.Text = ResourceComm.GetResourceInfo("C_straterpinteg")
        RadioButtonTable.Text = ResourceComm.GetResourceInfo("C_ERPTable")
        LabelIntegrateTypeSelect.Text = ResourceComm.GetResourceInfo("C_ERPTypeSelect")
        ButtonOpenFile.Text = ResourceComm.GetResourceInfo("C_choofile") + "(&O)"
        ButtonUpFile.Text = ResourceComm.GetResourceInfo("C_upload") + "(&U)"
        ButtonDownFile.Text = ResourceComm.GetResourceInfo("C_download") + "(&D)"
        Label1.Text = ResourceComm.GetResourceInfo("C_IntegratedFilePath") + ":"
        Me.Text = ResourceComm.GetResourceInfo("T_IntegratedSet")
    End Sub
End Class
