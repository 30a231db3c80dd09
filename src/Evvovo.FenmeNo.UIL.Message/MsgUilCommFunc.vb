' Asks the user where to save a message attachment, then loads that attachment from the database
' into the chosen folder and reports the result in a message box. The chosen path is split at its
' last backslash into folder and file name. The message is identified by a key that joins sender,
' topic and send time.
Imports Evvovo.FenmeNo.BRL.UserControl.ZYTreeView
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.FileService

Public Class MsgUilCommFunc

    Public Shared Sub DownloadFile(ByVal msgSendor As String, ByVal msgTopic As String, ByVal msgSendTime As String, ByVal attchFileName As String, ByVal saveDialog As SaveFileDialog)
        '主控文件信息
        Dim msgBasicInfo As String
        Dim sourcePath As String
        Dim targetPath As String
        Dim targetFileName As String
        Dim retPath As String = UilCommFunc.GetFilePath(ResourceComm.GetResourceInfo("C_DownLoadAnnex"), attchFileName, ResourceComm.GetResourceInfo("M_allfile"), saveDialog, True)
        retPath = Replace(retPath, "/", "\") '下面按 Windows 路径分目录与文件名（Mono 的对话框给出 "/" 路径，MONO_IOMAP 认 "\"）

        ' A blank path skips the download and shows no message.
        If Not Trim(retPath) = "" Then
            msgBasicInfo = "msg~" & _
                                msgSendor & "~*~" & _
                                msgTopic & "~*~" & _
                                msgSendTime

            ' For "C:\docs\a.txt" the folder is "C:\docs\" (trailing backslash kept) and the name
            ' is "a.txt". With no backslash, the folder is empty and the whole path is the name.
            targetPath = Mid(retPath, 1, InStrRev(retPath, "\"))
            targetFileName = Mid(retPath, InStrRev(retPath, "\") + 1)

            If Evvovo.FenmeNo.BRL.FileService.FileLoadFromDB.File_DownLoadFromDB(msgBasicInfo, targetFileName, targetPath, "8888") Then
                MsgBox(ResourceComm.GetResourceInfo("M_AnnexDownLoadSucc"), MsgBoxStyle.Information)
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_AnnexDownLoadFail"), MsgBoxStyle.Information)
            End If
        End If
    End Sub
End Class
