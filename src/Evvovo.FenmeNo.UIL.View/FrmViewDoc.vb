' Shows documents in a viewer control, either one file with an optional drawing attachment or a
' 1-based collection of attached documents paged with next and previous buttons. Load picks the
' mode: with collection items it downloads each item on demand into a per-form temp folder through
' ViewCurrentFile, otherwise it passes the caller's fields straight to SetSRC. SetSRC configures
' the control and records the shown file in fileName. On close, when IsKillSource is set, that
' file, its folder and the temp folder are deleted.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Browser.PDMBrowser
Imports System.IO
Imports System.Threading

Friend Class FrmViewDoc
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    Public fileName As String
    Public drwFileName As String
    Public browserType As Integer
    ''' <summary>
    ''' Each item is a string array; ViewCurrentFile reads elements 0, 3 and 4 as document, version
    ''' and variant IDs.
    ''' </summary>
    Public ViewFilesCol As New Collection

    Dim tempDir As String
    ''' <summary>
    ''' 1-based position in ViewFilesCol, kept in the range 1 to fileCount by the paging handlers.
    ''' </summary>
    Dim viewIndex As Integer
    Dim fileCount As Integer
    Dim m_BackColor As Long
    Dim m_IsKillSource As Boolean

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Public Property IsKillSource() As Boolean
        Get
            IsKillSource = m_IsKillSource
        End Get
        Set(ByVal value As Boolean)
            m_IsKillSource = value
        End Set
    End Property

    ''' <summary>
    ''' Every exception is swallowed, so a failed deletion never blocks closing the form.
    ''' </summary>
    Private Sub FrmViewDoc_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' fileName holds the last file passed to SetSRC, so only the last viewed file and its
            ' folder are removed. An empty name with no temp folder leaves nothing to remove.
            If fileName = "" AndAlso tempDir = "" Then
                Exit Sub
            End If

            If m_IsKillSource = True Then
                If File.Exists(fileName) Then
                    File.Delete(fileName)
                    ' Pumps messages and yields briefly after deleting the file, before its folder
                    ' is removed.
                    Application.DoEvents()
                    Thread.Sleep(1)
                    Try
                        ' Directory.Delete is non-recursive and throws if the folder still holds
                        ' files; that throw is caught here so the temp folder below is still
                        ' removed.
                        Directory.Delete(fileName.Substring(0, fileName.LastIndexOf("\")))
                    Catch exDir As Exception
                    End Try
                End If

                If tempDir <> "" Then
                    My.Computer.FileSystem.DeleteDirectory(tempDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FrmViewDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The registry lookup's default is the current m_BackColor, which is 0 on first load; the
        ' value is treated as an OLE color.
        m_BackColor = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\", "BackColor", CStr(m_BackColor))

        'Set the background color
        CtrlView.BkColor = ColorTranslator.FromOle(CInt(m_BackColor))

        ' Read only at load, so items added to the collection afterwards are not paged through.
        fileCount = ViewFilesCol.Count
        If fileCount > 0 Then
            ' A new GUID names the folder for each form. An existing folder is
            ' reused.
            tempDir = Define.g_PdmSystem.TempFolder + "\tempfile" + Guid.NewGuid().ToString("N")

            If Not My.Computer.FileSystem.DirectoryExists(tempDir) Then
                My.Computer.FileSystem.CreateDirectory(tempDir)
            End If

            viewIndex = 1
            ' The first item is downloaded and shown before the counter label is set.
            Call ViewCurrentFile(viewIndex)
            labelCount.Text = "共有" + fileCount.ToString + "个附属文件 当前显示第" + viewIndex.ToString + "个"
        Else
            ToolStrip2.Visible = False
            ' With no collection, the paging toolbar is hidden and one browser type serves both
            ' the main file and the attachment.
            SetSRC(fileName, drwFileName, browserType, browserType)
        End If

        Me.Text = ResourceComm.GetResourceInfoReplace("C_viewtu")
        ToolStrip_NextPage.Image = ResourceComm.GetResourceImage("ICO_NextPage")
        ToolStrip_PrePage.Image = ResourceComm.GetResourceImage("ICO_PrePage")

    End Sub

    ''' <summary>
    ''' Returns no value; callers ignore the result.
    ''' </summary>
    Private Function SetSRC(ByVal strLocalFileName As String, Optional ByVal drwFile As String = "", Optional ByVal browserSel As Integer = 0, Optional ByVal browserSelAtt As Integer = 0) As Boolean

        CtrlView.BrowserFileName = strLocalFileName
        fileName = strLocalFileName
        CtrlView.IsAttFile = False

        ' A drawing file turns on the attachment pane; it is flagged as an attachment only when
        ' the system is not in 3D view mode.
        If drwFile <> "" Then
            '2DBrowser类型
            CtrlView.AttBrowserTypeSelect = browserSelAtt

            CtrlView.BrowserAttFileName = drwFile

            CtrlView.ShowAttFile = True
            CtrlView.ShowAuxToolbar = True
            CtrlView.ShowToolBar = True

            If Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_PdmSystem.PdmViewIs3D = False Then
                CtrlView.IsAttFile = True
            End If
            CtrlView.CleanFile = False
        Else
            CtrlView.CleanFile = False
        End If

        CtrlView.ShowAuxToolbar = True
        CtrlView.ShowToolBar = True

        CtrlView.BrowserTypeSelect = browserSel
        CtrlView.FontPath = UilCommFunc.GetMDSFontPath

        CtrlView.ShowFile()

    End Function

    Private Sub ViewCurrentFile(ByVal viewIndex As Integer)
        Dim browserType As Integer
        Dim extName As String
        Dim strDocID As String
        Dim strVerID As String
        Dim strVarID As String
        Dim strLocalFileName As String
        Dim fileType As PDMGlobal.pdmfileType

        Dim arrFileStru() As String

        arrFileStru = ViewFilesCol(viewIndex)
        strDocID = arrFileStru(0)
        strVerID = arrFileStru(3)
        strVarID = arrFileStru(4)

        strLocalFileName = ""
        ' An empty name after the call means the download failed; the message is shown and the
        ' viewer keeps the previous file.
        DocCommFunc.DownLoadDoc(strDocID, "", strVerID, strVarID, strLocalFileName, tempDir, "")

        If strLocalFileName = "" Then
            MsgBox(ResourceComm.GetResourceInfo("M_ImgDocDWFail"), MsgBoxStyle.Information)
            Exit Sub
        End If

        '取得文件后缀名
        extName = strLocalFileName.Substring(strLocalFileName.LastIndexOf(".") + 1)
        fileType = Define.g_FileType.GetFileType(extName, "ext")
        ' File types without a viewer setting fall back to browser type 0; otherwise the setting
        ' must parse as an integer.
        If fileType.viewOcx = "" Then
            browserType = 0
        Else
            browserType = CInt(fileType.viewOcx)
        End If

        Call SetSRC(strLocalFileName, "", browserType, 0)
    End Sub

    Private Sub ToolStrip_NextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_NextPage.Click

        ' Wraps around: with 3 files, moving next from 3 returns to 1.
        If viewIndex >= fileCount Then
            viewIndex = 1
        Else
            viewIndex = viewIndex + 1
        End If

        labelCount.Text = "共有" + fileCount.ToString + "个附属文件 当前显示第" + viewIndex.ToString + "个"

        Call ViewCurrentFile(viewIndex)

    End Sub

    Private Sub ToolStrip_PrePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip_PrePage.Click

        ' Wraps backwards: with 3 files, moving back from 1 goes to 3.
        If viewIndex <= 1 Then
            viewIndex = fileCount
        Else
            viewIndex = viewIndex - 1
        End If

        labelCount.Text = "共有" + fileCount.ToString + "个附属文件 当前显示第" + viewIndex.ToString + "个"

        Call ViewCurrentFile(viewIndex)

    End Sub

End Class
