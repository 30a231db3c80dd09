' Dialog that copies a stored document under a new file name. On load it splits the source name
' into an editable base and a fixed suffix. On OK it reattaches that suffix, fetches the source
' file locally, copies it beside itself under the new name and uploads the copy with RootId. The
' caller must set the public fields before the form loads. Outside two-dimension mode OK also
' copies the source's drawing and calls SWCopyDoc with the new name and source identifiers;
' otherwise it writes a log entry.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports AxInterop.MSFlexGridLib
Public Class FrmCopyDoc
    Inherits CustomForm

    ''' <summary>
    ''' Set by the caller before showing the form: source identifier, version, type and file name,
    ''' plus RootId, which is passed to every upload and copy call.
    ''' </summary>
    Public SouDocOid As String
    Public SouDocVer As String
    Public SouDocType As String
    Public SouFilename As String
    Public RootId As Integer

    ''' <summary>
    ''' Suffix kept fixed from the source name, e.g. ".prt.3" from "bracket.prt.3"; set in Load and
    ''' reattached in cmdOK_Click.
    ''' </summary>
    Dim souFileNameExt As String

    Private Sub FrmCopyDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitText()

        Label1.Text = ResourceComm.GetResourceInfo("M_picturetxt") + " [" + SouDocOid + " ] " + ResourceComm.GetResourceInfo("M_CopyBe")
        txtFileName.Text = SouFilename
        Dim nPointIndex As Integer
        ' Part and assembly names keep everything from the marker on: "bracket.prt.3" gives index
        ' 8 and suffix ".prt.3", and preselects the first 7 characters, "bracket", so typing
        ' replaces only the base.
        If InStr(1, SouFilename, ".prt.", CompareMethod.Binary) > 0 Then
            nPointIndex = InStr(1, SouFilename, ".prt.", CompareMethod.Binary)
            souFileNameExt = Mid(SouFilename, nPointIndex)
            txtFileName.SelectionLength = nPointIndex - 1
        ElseIf InStr(1, SouFilename, ".asm.", CompareMethod.Binary) > 0 Then
            nPointIndex = InStr(1, SouFilename, ".asm.", CompareMethod.Binary)
            souFileNameExt = Mid(SouFilename, nPointIndex)
            txtFileName.SelectionLength = nPointIndex - 1
        Else
            ' Other names keep everything from the last dot, e.g. "a.dwg" gives ".dwg" and
            ' preselects 1 character.
            nPointIndex = InStrRev(SouFilename, ".")
            ' With no dot the suffix is empty and the whole name is preselected, e.g. "part" gives
            ' index 5 and selection 4.
            If nPointIndex = 0 Then nPointIndex = Len(SouFilename) + 1
            souFileNameExt = Mid(SouFilename, nPointIndex)
            txtFileName.SelectionLength = nPointIndex - 1
        End If

    End Sub

    Private Sub InitText()
        Label2.Text = ResourceComm.GetResourceInfo("C_note") & "："
        cmdOK.Text = ResourceComm.GetResourceInfo("C_Fix")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = ResourceComm.GetResourceInfo("M_CopyTPF")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
        Dim desfilename As String
        Dim nPointIndex As Integer
        Dim souname As String
        Dim remark As String
        Dim desdrwname As String

            desfilename = Trim(txtFileName.Text)
            ' Reattaches the suffix only once: with ".prt.3", both "new" and "new.prt.3" become
            ' "new.prt.3", while "new.prt.3x" does not end with it and becomes "new.prt.3x.prt.3".
            If InStr(1, desfilename, souFileNameExt, CompareMethod.Binary) > 0 Then
                nPointIndex = InStr(1, desfilename, souFileNameExt, CompareMethod.Binary)
                If Len(souFileNameExt) + nPointIndex - 1 = Len(desfilename) Then
                    desfilename = Mid(desfilename, 1, nPointIndex - 1) & souFileNameExt
                Else
                    desfilename = desfilename & souFileNameExt
                End If
            Else
                desfilename = desfilename & souFileNameExt
            End If

            remark = Trim(txtRemark.Text)

            Me.Cursor = Cursors.WaitCursor
            If Not IntegrationCommFunc.SoftUseStyle.IsTwoDimension Then
                If Not DocCommFunc.GetFileToLocal(SouDocOid, souname, SouDocVer, , , , SouDocType) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_ScFLdFail"))
                    Exit Sub
                End If


                ' The copy goes into the fetched file's own folder; the case-insensitive
                ' comparison skips FileCopy when the new path equals the fetched one.
                desdrwname = Mid(souname, 1, InStrRev(souname, "\"))
                If LCase(Trim(souname)) <> LCase(Trim(desdrwname & desfilename)) Then
                    FileCopy(souname, desdrwname & desfilename)
                End If

                If Not IntegrationCommFunc.FileUploadFileToWk(desdrwname & desfilename, desfilename, 0, remark, RootId) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_SvPFFail"))
                    Exit Sub
                End If

                ' The drawing is looked up by the identifier with "_drw" appended and, when found,
                ' copied under the new name as well.
                desdrwname = DocCommFunc.GetDrwFile(SouDocOid & "_drw", SouDocVer, "")
                If desdrwname <> "" Then
                    Call IntegrationCommFunc.CopyDoc(desdrwname, remark, SouDocOid & "_drw", SouDocVer, desfilename, 2, RootId)
                End If

                '调用api函数建立所有关系
                Call IntegrationCommFunc.SWCopyDoc(desfilename, SouDocOid, SouDocVer, remark, RootId)

                Me.Cursor = Cursors.Arrow
                MsgBox(ResourceComm.GetResourceInfo("M_CopyScs"))
                Me.Close()
                ' Exit Sub keeps the two-dimension steps below from running; the Finally block
                ' still restores the cursor on this and every early exit.
                Exit Sub
            End If

            If Not DocCommFunc.GetFileToLocal(SouDocOid, souname, SouDocVer, , , , SouDocType) Then
                MsgBox(ResourceComm.GetResourceInfo("M_ScFLdFail"))
                Exit Sub
            End If
            desdrwname = Mid(souname, 1, InStrRev(souname, "\"))
            If LCase(Trim(souname)) <> LCase(Trim(desdrwname & desfilename)) Then
                FileCopy(souname, desdrwname & desfilename)
            End If

            ' Here a failed upload shows no message, unlike the branch above.
            If Not IntegrationCommFunc.FileUploadFileToWk(desdrwname & desfilename, desfilename, 0, remark, RootId) Then
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End If

            '记录log
            Call BrlCommFunc.SaveToLog(SouDocOid, SouDocOid, SouDocType, Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("M_CopyT"))

            MsgBox(ResourceComm.GetResourceInfo("M_CopyScs"))
            Me.Cursor = Cursors.Arrow
            Me.Close()
        Catch ex As Exception
            ' Any exception leaves the form open with the typed name and remark intact.
            MsgBox(ResourceComm.GetResourceInfo("M_CopyPFErrorRsn") & ex.Message)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub
End Class
