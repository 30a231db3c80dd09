' Lists the documents passed in gwdSignFile and, on print, stamps signatures onto each before
' handing the folder to an external print program. For each document the print handler loads its
' file into the ViewGwd1 viewer and waits in a message-pumping loop until the viewer's EndLoadFile
' event flips the shared flag z. It then fetches the document's signer records and has
' GwdSignProcess stamp them according to sType. gwdSignFile must be filled before the form loads,
' since both Load and print index it.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.BRL.UserControl

Friend Class FrmGwdSign
    Inherits CustomForm
    ''' <summary>
    ''' Each column is one document: row 0 is the id, row 1 the vault (also stamped as the revision
    ''' text), row 2 the file name and row 3 the local file path.
    ''' </summary>
    Public gwdSignFile(,) As String
    ''' <summary>
    ''' Selects the stamp style: 1 stamps images only, 2 stamps person names as text, and 3 uses the
    ''' image when a path exists and falls back to text otherwise.
    ''' </summary>
    Public sType As Integer
    ''' <summary>
    ''' Holds 0 while a file is loading in the viewer; set to 1 by the EndLoadFile handler.
    ''' </summary>
    Private z As Integer
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Try
            Dim strGwdOid As String = ""
            Dim strGwdVault As String = ""
            Dim strGwdFileName As String = ""
            Dim strGwdFilePath As String = ""
            Dim retMsg As String
            Dim sigPsn() As PDMGlobal.WkfSigPsn
            For i = 0 To UBound(gwdSignFile, 2)
                strGwdOid = gwdSignFile(0, i)
                strGwdVault = gwdSignFile(1, i)
                strGwdFileName = gwdSignFile(2, i)
                strGwdFilePath = gwdSignFile(3, i)

                ViewGwd1.SRC = strGwdFilePath
                ' Reset before the wait loop, which spins on DoEvents until EndLoadFile fires; if
                ' the event never comes, the loop does not end.
                z = 0
                Do While z = 0
                    System.Windows.Forms.Application.DoEvents()
                Loop
                ' An empty return means sigPsn was filled; any other text is shown and that
                ' document is left unsigned.
                retMsg = PostilCommFunc.GetSignFile(strGwdOid, strGwdVault, strGwdFileName, sigPsn, True, False, "", "", "")
                If retMsg = "" Then
                    Call GwdSignProcess(strGwdFilePath, strGwdVault, sigPsn, sType)
                Else
                    MsgBox(retMsg)
                End If
            Next
            ' Keeps the path up to and including the last backslash of the last document only, so
            ' "C:\w\a.gwd" gives "C:\w\".
            Dim gwdSavePath As String = Microsoft.VisualBasic.Left(strGwdFilePath, InStrRev(strGwdFilePath, "\"))
            Process.Start(My.Application.Info.DirectoryPath & "\MultiPrint.exe", " -d """ & gwdSavePath & "\""")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Function GwdSignProcess(ByVal strFile As String, ByVal docVer As String, ByVal arrSigPsn() As PDMGlobal.WkfSigPsn, Optional ByVal sType As Integer = 3) As String
        Try
            Dim ret As Boolean
            ' Starts at index 1, so element 0 of the signer array is never stamped.
            For i As Integer = 1 To UBound(arrSigPsn)
                ' Steps whose last two characters match the C_date resource skip the sType choice
                ' and stamp signPsn as raw text at size 2.5.
                If Microsoft.VisualBasic.Right(arrSigPsn(i).signStep, 2) <> ResourceComm.GetResourceInfo("C_date") Then
                    If sType = 1 Then
                        If arrSigPsn(i).signPath <> "" Then
                            ret = ViewGwd1.BmpSign(arrSigPsn(i).signPath, arrSigPsn(i).signStep)
                        End If
                    ElseIf sType = 2 Then
                        ret = ViewGwd1.TextSign(g_Person.GetPsnName(arrSigPsn(i).signPsn), arrSigPsn(i).signStep, 2.7)
                    ElseIf sType = 3 Then
                        If arrSigPsn(i).signPath <> "" Then
                            ret = ViewGwd1.BmpSign(arrSigPsn(i).signPath, arrSigPsn(i).signStep)
                        Else
                            ret = ViewGwd1.TextSign(g_Person.GetPsnName(arrSigPsn(i).signPsn), arrSigPsn(i).signStep, 2.7)
                        End If
                    End If
                Else
                    ret = ViewGwd1.TextSign(arrSigPsn(i).signPsn, arrSigPsn(i).signStep, 2.5)
                End If
            Next i
            ' After all signers, the docVer argument is stamped into the C_printrev field at size
            ' 3.
            ret = ViewGwd1.TextSign(docVer, ResourceComm.GetResourceInfo("C_printrev"), 3)
        Catch ex As Exception
            ' The rethrow reaches cmdPrint_Click's handler, which shows the message and stops
            ' processing the remaining documents.
            Throw ex
        End Try
    End Function

    Private Sub FrmGwdSign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        Dim listitem As ListViewItem
        ' One list row per document column, showing id, vault and path; the file name row is not
        ' listed.
        For i = 0 To UBound(gwdSignFile, 2)
            listitem = LvDoc.Items.Add(gwdSignFile(0, i))
            listitem.SubItems.Add(gwdSignFile(1, i))
            listitem.SubItems.Add(gwdSignFile(3, i))
        Next
        ViewGwd1.DefFilePath = My.Application.Info.DirectoryPath
        ViewGwd1.FontPath = GetMDSFontPath()
    End Sub
    Private Sub InitText()
        oid.Text = ResourceComm.GetResourceInfo("C_imgdocumentid")
        version.Text = ResourceComm.GetResourceInfo("C_rev")
        filename.Text = ResourceComm.GetResourceInfo("C_sourcefile")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_exit") & "(&X)"
        cmdPrint.Text = ResourceComm.GetResourceInfo("C_print") & "(&P)"
    End Sub

    Private Sub ViewGwd1_EndLoadFile(ByVal sender As Object, ByVal e As AxVIEWGWDLib._DViewGwdEvents_EndLoadFileEvent) Handles ViewGwd1.EndLoadFile
        ' Ends the wait loop in cmdPrint_Click.
        z = 1
    End Sub
End Class
