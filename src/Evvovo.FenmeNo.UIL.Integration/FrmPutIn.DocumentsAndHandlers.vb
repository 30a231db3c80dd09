' Saves rows of the lvDoc list view as document objects in the PDM store. ModifyDoc loads an
' existing document version and updates it from a row. CreateNewDoc builds a new document from a
' row, then uploads the file, adds a workspace entry, writes a log and links associated parts. The
' mouse handlers place a combo box or text box over a clicked cell, and ColumnRight supplies the
' column edges they compare against. CatchCaxa reads header and bill-of-materials data from a CAXA
' file through EBInfo and writes them to two GB2312 text files, one value per line. Form fields
' such as docTypeName, docTypeId and strDocfilename are read here but not set.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.SystemParameter.ClientConfigGlobal
Imports Evvovo.FenmeNo.BRL.Integration.IntegrationCommFunc
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Document.DocCommFunc
Imports Evvovo.FenmeNo.DEL.Common.DelCommFunc
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.ClassProp.DocmentClsProp
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.Folder.FolderCommFunc
Imports Evvovo.FenmeNo.UIL.Document.UilDocCommFunc
Imports Evvovo.FenmeNo.BRL.Counter.CounterCommFunc
Imports Evvovo.FenmeNo.UIL.Folder.UilFolCommFunc
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports CAXAINFOLib

Partial Public Class FrmPutIn
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    '定义成员变量

    Private Function ModifyDoc(ByVal docoid As String, ByVal docVer As String, ByVal itemIndex As Integer) As Boolean
        ' Loads the document by oid and version and copies the 1-based row itemIndex of lvDoc into
        ' it. It then saves with UpdateDoc, renames the workspace entry and writes a log. The
        ' result is True only when UpdateDoc succeeds.
        Dim blnSuccess As Boolean
        Dim strFileName As String
        Dim strMainFileName As String
        Dim intColIndex As Integer
        Dim propDocument As New PdmDocFactories
        propDocument.ClsId = docTypeId
        propDocument.ClassName = docTypeName
        propDocument.ClassprosInitialize("")
        ' The oid has its single quotes doubled, but docVer goes into the condition unquoted, so
        ' it must be numeric text.
        propDocument.GetObjWhere("oid ='" & Replace(docoid, "'", "''") & "' and version = " & docVer & "")
        ' When no row matches, oid has no value, so the user is told and nothing is saved.
        If propDocument("oid").Value Is Nothing Then
            MsgBox(GetResourceInfo("M_InTType") & "【" & docTypeName & "】" & GetResourceInfo("M_NT") & "【" & docoid & "】，" & GetResourceInfo("M_PCkTTypeOr"), MsgBoxStyle.Information)
            Return False
        End If

        ' An error while copying columns stops the update, and False is returned.
        Try
            Dim strKey, strDataType As String
            ' Column 0 is skipped here; its text goes to EvvovoObjectId after the loop.
            For intColIndex = 1 To lvDoc.Columns.Count - 1
                ' The drwfilename column takes the empty Then branch, so it is never copied into
                ' the document.
                If lvDoc.Columns(intColIndex).Name = "drwfilename" Then
                Else
                    ' If no column is named "name", strMainFileName stays Nothing and is passed
                    ' that way to UpdateName and SaveToLog.
                    If lvDoc.Columns(intColIndex).Name = "name" Then
                        strMainFileName = lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text
                        propDocument("name").Value = lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text
                    End If
                    ' This test is separate from the "name" test, so a name column also falls into
                    ' the Else branch and is assigned a second time by the data-type rule.
                    If lvDoc.Columns(intColIndex).Name = "filename" Then
                        strKey = Trim(lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text)
                        ' Only a cell holding a backslash sets filename. A bare name such as
                        ' "a.dwg" leaves the loaded value unchanged.
                        If InStrRev(strKey, "\") > 0 Then
                            ' Worked example: for "C:\d\a.dwg" (length 10, last backslash at 5),
                            ' Right takes 10 - 5 = 5 characters, giving "a.dwg".
                            strFileName = Trim(Strings.Right(strKey, Len(strKey) - InStrRev(strKey, "\")))
                            propDocument("filename").Value = strFileName
                        End If
                    Else
                        strDataType = propDocument(lvDoc.Columns(intColIndex).Name).DataType
                        ' Text and date properties take the cell text as it is. Any other type
                        ' gets CDbl of the text, but only when it is numeric, so a blank or
                        ' non-numeric cell keeps the stored value.
                        If strDataType = "varchar" Or strDataType = "char" Or strDataType = "text" Or strDataType = "datetime" Then
                            propDocument(lvDoc.Columns(intColIndex).Name).Value = lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text
                        Else
                            If IsNumeric(lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text) Then
                                propDocument(lvDoc.Columns(intColIndex).Name).Value = CDbl(lvDoc.Items(itemIndex - 1).SubItems(intColIndex).Text)
                            End If
                        End If
                    End If
                End If
            Next
            ' The row's first cell, the item Text, becomes EvvovoObjectId.
            propDocument("EvvovoObjectId").Value = lvDoc.Items(itemIndex - 1).SubItems(0).Text
            If SoftUseStyle.IsTwoDimension Then '只有2维产品才需要修改文档的文件名
                ' Here the path in strDocfilename replaces any filename taken from the row, but
                ' only when it contains a backslash.
                If InStr(1, strDocfilename, "\") > 0 Then '检出的文件名是绝对路径，不是相对路径
                    strFileName = Mid(strDocfilename, InStrRev(strDocfilename, "\") + 1)
                    propDocument("filename").Value = strFileName
                End If
            End If
        Catch ex As Exception
            Return False
        End Try


        ' The workspace entry is renamed only after a successful save, using the name taken from
        ' the row.
        If UpdateDoc(propDocument, True) Then
            Dim ws As New PdmWorkSpace
            ws.UpdateName(docoid, docVer, docTypeName, strMainFileName)
            blnSuccess = True
            ' The log entry is written only when the update succeeds.
            Call SaveToLog(docoid, strMainFileName, docTypeName, g_PdmSystem.CurUser, GetResourceInfo("C_ModifyT"), True)
        Else
            blnSuccess = False
        End If
        Return blnSuccess
    End Function

    Private Function FieldIsChar(ByVal clsname As String, ByVal PropID As String) As Boolean
        ' Returns True when the property PropID of class clsname has a varchar, char, text or
        ' datetime type. This is the same set that ModifyDoc copies as raw text.
        Dim strTypeId As String = g_DocType.GetTypeId(clsname)
        Dim propDocument As New PdmDocFactories
        propDocument.ClsId = strTypeId
        propDocument.ClassName = clsname
        propDocument.ClassprosInitialize("")
        Dim strDataType As String = propDocument(PropID).DataType
        If strDataType = "varchar" Or strDataType = "char" Or strDataType = "text" Or strDataType = "datetime" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' itemIndex is 1-based. The row's Name is the new oid and its Text is the EvvovoObjectId.
    ''' </summary>
    Private Function CreateNewDoc(ByVal itemIndex As Integer) As Boolean
        ' success starts False and becomes True only after the save, upload and part links have
        ' all finished.
        Dim success As Boolean = False
        Try
            Dim strDocID As String = lvDoc.Items(itemIndex - 1).Name
            Dim strEvvovoObjectId As String = lvDoc.Items(itemIndex - 1).Text
            ' The type id comes from docTypeName, while the class name comes from the trimmed
            ' docTypeSelName.
            Dim strTypeId As String = g_DocType.GetTypeId(docTypeName)
            Dim propDocument As New PdmDocFactories
            propDocument.ClsId = strTypeId
            propDocument.ClassName = Trim(docTypeSelName)
            propDocument.ClassprosInitialize("")
            ' NewObj starts a blank object. The creation fields, status, version and security
            ' level are then set and frozen before any row values are copied.
            propDocument.NewObj()
            propDocument("createtime").Value = DatNow()
            propDocument("CreateTime").Frozen()
            propDocument("creater").Value = g_PdmSystem.CurUser
            propDocument("creater").Frozen()
            propDocument("status").Attrib = 1
            propDocument("status").Value = pdmDocMetaStatus.Edit '简图入库后的状态是 编辑
            propDocument("status").Frozen()
            propDocument("version").Value = 1
            propDocument("version").Frozen()

            propDocument("securitylevel").Value = 3
            propDocument("securitylevel").Frozen()
            propDocument("oid").Value = strDocID
            propDocument("EvvovoObjectId").Value = strEvvovoObjectId
            Dim nPos As Integer = InStrRev(strDocfilename, "\")
            ' Keeps only the last path segment of strDocfilename, or the whole string if it has no
            ' backslash. For example, "D:\w\p.exb" becomes "p.exb".
            propDocument("filename").Value = Trim(IIf(nPos = 0, strDocfilename, Mid(strDocfilename, nPos + 1)))

            Dim iCol As Integer
            Dim strFieldName As String
            ' Every column except filename and drwfilename is copied as plain text, without the
            ' numeric check ModifyDoc applies.
            For iCol = 1 To lvDoc.Columns.Count - 1
                If lvDoc.Columns(iCol).Name <> "filename" And lvDoc.Columns(iCol).Name <> "drwfilename" Then
                    strFieldName = lvDoc.Columns(iCol).Name
                    propDocument(lvDoc.Columns(iCol).Name).Value = lvDoc.Items(itemIndex - 1).SubItems(iCol).Text
                End If
            Next
            ' The steps run in order: save, log, workspace entry (skipped for part attachments),
            ' then upload as version "1". If the upload fails, the saved record is kept, but the
            ' result is False and no part links are made.
            If AddNewDoc(propDocument, True) Then
                SaveToLog(strEvvovoObjectId, propDocument("name").Value, propDocument.ClassName, g_PdmSystem.CurUser, GetResourceInfo("C_AddDocument"), True)
                If Not isPartAttachment Then
                    Dim ws As New PdmWorkSpace
                    ws.AddNew(propDocument("oid").Value, propDocument("version").Value, propDocument.ClassName, propDocument("name").Value, g_PdmSystem.CurUser, "")
                End If
                If Not UpLoadFile(strDocfilename, strDocID, "1", strTypeId) Then
                    success = False
                    MsgBox(GetResourceInfo("M_UpLdT") & " 【" & strDocfilename & "】 " & GetResourceInfo("M_fail") & ".", MsgBoxStyle.Information)
                    GoTo CreateNewDocEnd
                End If
            Else
                GoTo CreateNewDocEnd
            End If

            ' Builds parallel name and value collections of every property, with oid moved to the
            ' end. These are the input for GetAssociatedObj.
            Dim colName As New Collection
            Dim colVal As New Collection
            With propDocument
                For iCol = 1 To .Count
                    If Trim(.Item(iCol).Name) <> "oid" Then
                        colName.Add(.Item(iCol).Name)
                        colVal.Add(.Item(iCol).Value)
                    End If
                Next
                colName.Add(.Item("oid").Name)
                colVal.Add(.Item("oid").Value)
            End With

            Dim oAssociatedObj() As ObjAssociated
            ' The dictionary is created on first use and must report InitDictionary before any
            ' associations are looked up.
            If g_Dictionary Is Nothing Then InitDictionary()
            If g_Dictionary.InitDictionary Then
                If GetAssociatedObj(colName, colVal, propDocument.ClsId, oAssociatedObj) Then
                    ' The loop starts at 1, so element 0 of oAssociatedObj is not read. Each
                    ' listed part is linked to the new document version and logged.
                    For iCol = 1 To UBound(oAssociatedObj)
                        PartRelatedDoc(oAssociatedObj(iCol).objAssociatedId, oAssociatedObj(iCol).objAssociatedVer, propDocument("oid").Value, propDocument("version").Value, propDocument.ClassName, g_PdmSystem.CurUser, propDocument("name").Value, 1)
                        SaveToLog(strEvvovoObjectId, propDocument("name").Value, propDocument.ClassName, g_PdmSystem.CurUser, GetResourceInfoReplace("M_AddL") & oAssociatedObj(iCol).objAssociatedId & GetResourceInfo("M_TRR"), True)
                    Next
                End If
            End If
            success = True
        Catch ex As Exception
            ' Any exception shows Err.Description, which reflects the caught exception, and
            ' returns False.
            MsgBox(GetResourceInfo("M_FdTFailRsn") & Err.Description, MsgBoxStyle.Information)
            success = False
        End Try
CreateNewDocEnd:
        Return success
    End Function

    Private Sub CreateAttachmentObject(ByVal objTypeId As String, ByVal id As String, ByVal objectId As String, ByVal fileName As String)
        ' Reads the class's configured security level. A value of -1 falls back to 4 further down.
        Dim secu As New ClassSecurityLevel
        secu.DbSelect("where class='" & Replace(objTypeId, "'", "''") & "'")
        Dim documentSecurityLevel As Integer = secu.SecurityLevel
        Dim propAttachment As New PdmDocFactories
        propAttachment.ClsId = objTypeId
        propAttachment.ClassName = g_DocType.GetTypeName(objTypeId)
        propAttachment.ClassprosInitialize("")
        propAttachment.NewObj()
        propAttachment("oid").Value = id
        propAttachment("EvvovoObjectId").Value = objectId
        ' Both name and filename take only the file-name part of fileName, without its folder.
        propAttachment("name").Value = My.Computer.FileSystem.GetName(fileName) '附件贴的对象名称
        propAttachment("CreateTime").Value = DatNow()
        propAttachment("creater").Value = g_PdmSystem.CurUser
        propAttachment("status").Value = 1 '20050902将附加图纸的状态默认置为编辑
        propAttachment("filename").Value = My.Computer.FileSystem.GetName(fileName)
        propAttachment("version").Value = "1"
        If documentSecurityLevel = -1 Then
            propAttachment("securitylevel").Value = 4
        Else
            propAttachment("securitylevel").Value = documentSecurityLevel
        End If
        ' The attachment is written through SaveDocObject as an Add.
        SaveDocObject(OpType.Add, propAttachment, False)
    End Sub


    Private Sub lvDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDoc.DoubleClick
        If lvDoc.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' Acts only when the last column is drwfilename. FileName is cleared first, so cancelling
        ' the dialog leaves the cell unchanged.
        If lvDoc.Columns(lvDoc.Columns.Count - 1).Name = "drwfilename" Then '工装 机卡 200803
            comDlg.FileName = ""
            comDlg.Filter = "AutoCAD" & GetResourceInfo("M_file") & " (*.dwg)|*.dwg|Solid Works" & GetResourceInfo("M_file") & " (*.slddrw)|*.slddrw|CGM" & GetResourceInfo("M_file") & " (*.cgm)|*.cgm|" & GetResourceInfo("M_OtherFile") & " (*.*)|*.*"
            comDlg.ShowDialog()
            If comDlg.FileName <> "" Then
                ' Stores the full chosen path, not just the file name, in the focused row.
                lvDoc.FocusedItem.SubItems(lvDoc.Columns("drwfilename").Index).Text = comDlg.FileName
            End If
        End If
    End Sub

    Private Sub lvDoc_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If lvDoc.FocusedItem Is Nothing Then
            Exit Sub
        End If

        ' Mouse position is kept in pixels and compared with the right edges of the columns.
        Dim x As Single = e.X
        Dim y As Single = VB6.PixelsToTwipsY(e.Y)
        Try

            ' A click anywhere left of the filetype column's right edge, including earlier
            ' columns, opens the combo. For example, with widths 100, 80 and 120 and filetype
            ' third, the edge is 300, so x = 250 opens it.
            If x < ColumnRight(lvDoc.Columns("filetype")) Then '文件类型
                If g_ClientConfig.GaldanixVer Then
                    txtEdit.Visible = False
                End If
                CboFileType.Visible = True
                CboFileType.Top = lvDoc.SelectedItems(0).Position.Y + lvDoc.Left + 50
                CboFileType.Width = lvDoc.Columns("filetype").Width
                CboFileType.Text = lvDoc.SelectedItems(0).SubItems(lvDoc.Columns("filetype").Index).Text
            End If

            If g_ClientConfig.GaldanixVer Then
                ' This check runs after the filetype check, so when both match, the text box wins
                ' and the combo is hidden again.
                If x < ColumnRight(lvDoc.Columns("oid")) Then
                    CboFileType.Visible = False
                    txtEdit.Visible = True
                    txtEdit.Top = lvDoc.SelectedItems(0).Position.Y + lvDoc.Top + 50
                    txtEdit.Left = lvDoc.Columns("oid").Width + lvDoc.Left + 50
                    txtEdit.Width = lvDoc.Columns("oid").Width
                    txtEdit.Text = lvDoc.SelectedItems(0).Text
                    txtEdit.Focus()
                End If
            End If
            ' Remembers the row being edited for use elsewhere in the form.
            lastRow = lvDoc.FocusedItem.Index

        Catch ex As Exception
        End Try
    End Sub

    Private Function ColumnRight(ByVal col As System.Windows.Forms.ColumnHeader) As Integer
        ' Adds the widths of every column whose DisplayIndex is at or before col's, in pixels from
        ' the list's left edge. For example, widths 60, 100 and 40 in display order give 160 for
        ' the second column. The scroll offset is not included.
        Dim intRight As Integer = 0
        For Each c As System.Windows.Forms.ColumnHeader In lvDoc.Columns
            If c.DisplayIndex <= col.DisplayIndex Then intRight += c.Width
        Next
        Return intRight
    End Function

    Private Sub LvPart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If g_ClientConfig.GaldanixVer AndAlso e.Button <> MouseButtons.Right Then Exit Sub '只是右键时才提示弹出菜单
    End Sub

    Private Shared Function CatchCaxa(ByVal Soufile As String, ByVal titleFile As String, ByVal bomFile As String) As String
        Dim strDocname As String = ""
        Dim headcount, bomcount As Integer
        Dim bomheadinformation, bodyinformation As String
        Dim eb1 As CAXAINFOLib.EBInfo = New CAXAINFOLib.EBInfo
        Dim tempvariant As String '将抓取的Caxa文件头放入临时变量
        Dim bomRow As String
        Dim sw2 As IO.StreamWriter = Nothing
        Dim blnOpened As Boolean = False
        Try
            ' blnOpened records whether the CAXA file is still open, so that Finally closes it
            ' only in that case.
            eb1.OpenFile(Soufile)
            blnOpened = True
            Dim tempnum As Integer
            ' The header comes back as "&"-separated entries of the form key^value. The BOM is
            ' read only when CheckBomInfo reports one; otherwise bomcount stays 0.
            eb1.GetHeaderInfo(tempnum, tempvariant)
            If eb1.CheckBomInfo = True Then '如果抓取了明细表
                eb1.GetBomInfo(bomcount, bodyinformation)
                eb1.GetBomHeaderInfo(headcount, bomheadinformation)
            End If
            eb1.CloseFile()
            blnOpened = False

            If My.Computer.FileSystem.FileExists(titleFile) Then
                My.Computer.FileSystem.DeleteFile(titleFile)
            End If
            ' The old file is deleted first, so append mode still starts from an empty file. The
            ' first lines are the source path, the "headb" marker and the header count.
            sw2 = My.Computer.FileSystem.OpenTextFileWriter(titleFile, True, Encoding.GetEncoding("gb2312"))
            sw2.WriteLine(Soufile)
            sw2.WriteLine("headb") '使用写头文件的函数
            sw2.WriteLine(tempnum)
            Dim headerEntry As String
            ' Each entry ending in "&" is written as two lines, key then value. Entries without
            ' "^" are dropped. For example, "A^1&B^2" gives A, 1, B, 2, and the last entry is
            ' handled after the loop.
            While InStr(tempvariant, "&") > 0
                headerEntry = Strings.Left(tempvariant, InStr(tempvariant, "&") - 1)
                If InStr(headerEntry, "^") > 0 Then
                    sw2.WriteLine(Strings.Left(headerEntry, InStr(headerEntry, "^") - 1))
                    sw2.WriteLine(Strings.Right(headerEntry, Len(headerEntry) - InStr(headerEntry, "^")))
                End If
                tempvariant = Strings.Right(tempvariant, Len(tempvariant) - InStr(tempvariant, "&"))
            End While
            If InStr(tempvariant, "^") > 0 Then
                sw2.WriteLine(Strings.Left(tempvariant, InStr(tempvariant, "^") - 1))
                sw2.WriteLine(Strings.Right(tempvariant, Len(tempvariant) - InStr(tempvariant, "^")))
            End If
            sw2.Close()
            If My.Computer.FileSystem.FileExists(bomFile) Then
                My.Computer.FileSystem.DeleteFile(bomFile)
            End If
            sw2 = My.Computer.FileSystem.OpenTextFileWriter(bomFile, True, Encoding.GetEncoding("gb2312"))
            ' With no BOM rows, the BOM file is still created but left empty.
            If bomcount = 0 Then
                sw2.Close()
                Return strDocname
            End If
            ' The BOM file holds the header count, each "^"-separated header field on its own
            ' line, the source path, the row count, and then each row.
            sw2.WriteLine(headcount)
            While InStr(bomheadinformation, "^") > 0
                sw2.WriteLine(Strings.Left(bomheadinformation, InStr(bomheadinformation, "^") - 1))
                bomheadinformation = Strings.Right(bomheadinformation, Len(bomheadinformation) - InStr(bomheadinformation, "^"))
            End While
            If bomheadinformation <> "" Then
                sw2.WriteLine(bomheadinformation)
            End If
            sw2.WriteLine(Soufile)
            Dim num As Integer = 1
            sw2.WriteLine(bomcount)
            ' Each "&"-terminated row gets a "---->n" marker line followed by its fields. For
            ' example, "a^b&c^d" gives ---->1, a, b, ---->2, c, d.
            While InStr(bodyinformation, "&") > 0
                sw2.WriteLine("---->" & num)
                bomRow = Strings.Left(bodyinformation, InStr(bodyinformation, "&") - 1)
                While InStr(bomRow, "^") > 0
                    sw2.WriteLine(Strings.Left(bomRow, InStr(bomRow, "^") - 1))
                    bomRow = Strings.Right(bomRow, Len(bomRow) - InStr(bomRow, "^"))
                End While
                sw2.WriteLine(bomRow)
                bodyinformation = Strings.Right(bodyinformation, Len(bodyinformation) - InStr(bodyinformation, "&"))
                num = num + 1
            End While
            ' The text after the last "&" becomes a final numbered row. A body ending in "&"
            ' therefore writes a marker followed by an empty line.
            sw2.WriteLine("---->" & num)
            While InStr(bodyinformation, "^") > 0
                sw2.WriteLine(Strings.Left(bodyinformation, InStr(bodyinformation, "^") - 1))
                bodyinformation = Strings.Right(bodyinformation, Len(bodyinformation) - InStr(bodyinformation, "^"))
            End While
            sw2.WriteLine(bodyinformation)
            sw2.Close()
        Catch ex As Exception
            MsgBox(GetResourceInfo("M_extraerrreson") & ex.Message, MsgBoxStyle.Information)
        Finally
            ' Closing an already closed writer does nothing, so this is harmless after the closes
            ' above.
            If sw2 IsNot Nothing Then sw2.Close()
            If blnOpened Then eb1.CloseFile()
        End Try
        Return strDocname
    End Function

    Private Sub ToolStripButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCancel.Click
        ' Marks the check-in as not done before the form is disposed.
        CheckInSuccess = False
        Me.Dispose()
    End Sub

    Private Sub FrmCheckIn_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps SplitContainer2 20 pixels narrower and 130 pixels shorter than the form.
        Me.SplitContainer2.Width = Me.Width - 20
        Me.SplitContainer2.Height = Me.Height - 130
    End Sub

End Class
