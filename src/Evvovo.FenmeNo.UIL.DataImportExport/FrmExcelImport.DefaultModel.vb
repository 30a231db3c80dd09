' Builds an Excel template whose header row lists the importable properties of the current object
' type, and checks whether a property name is present in a lookup table. CreateDefaultModel reads
' the form's shared fields colProp, objType and TvObj. It writes one header per kept property and
' adds a type-specific extra column. It then saves the workbook under the selected node's name and
' lets the user open it or discard Excel. IsPropExist reads only the propId array.
Imports System.Data.SqlClient
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource

''' <summary>
''' Excel数据导入器-部分
''' </summary>
Partial Public Class FrmExcelImport
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' 创建默认的结构文件
    ''' </summary>
    Sub CreateDefaultModel()
        ' Asks for a destination folder; an empty result means the user cancelled, so nothing is
        ' created.
        Dim selFilePath As String = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_selfilepath"))
        If selFilePath = "" Then
            Exit Sub
        End If
        ' Ensures a trailing backslash so folder and file name join correctly, e.g. "D:\Out"
        ' becomes "D:\Out\" before the node text is appended.
        If selFilePath.Trim.EndsWith("\") = False Then
            selFilePath = selFilePath & "\"
        End If
        ' Excel is started before the existence check, so every exit path below either shows this
        ' instance or quits it.
        Dim xlApp As New Excel.Application
        Dim i, icolNum As Integer
        Dim xlBook As Excel.Workbook
        Dim xlSheet As Excel.Worksheet
        ' From here COM errors do not throw; the save result is checked through Err.Number
        ' instead.
        On Error Resume Next
        ' The name is node text plus the C_DefaultStructure resource plus ".xls". If it exists,
        ' Yes opens the existing file, No falls through to build a fresh one under the same name,
        ' and Cancel quits Excel.
        If System.IO.File.Exists(selFilePath & TvObj.SelectedNode.Text.ToString.Trim & ResourceComm.GetResourceInfo("C_DefaultStructure") & ".xls") Then
            Select Case MsgBox(ResourceComm.GetResourceInfo("M_M_SSS"), MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    ' The existing template is shown to the user and the Excel instance is left
                    ' running.
                    xlBook = xlApp.Workbooks.Open(selFilePath & TvObj.SelectedNode.Text.ToString.Trim & ResourceComm.GetResourceInfo("C_DefaultStructure") & ".xls")
                    xlSheet = xlBook.ActiveSheet
                    xlApp.Visible = True
                    Exit Sub
                Case MsgBoxResult.Cancel
                    xlApp.Quit()
                    Exit Sub
            End Select
        End If
        xlBook = xlApp.Workbooks.Add
        xlSheet = xlBook.Sheets.Add
        ' icolNum is the next free header column and advances only when a header is written, so
        ' skipped properties leave no gaps.
        icolNum = 1
        For i = 1 To colProp.Count
            ' Properties named status or version, compared case-insensitively, never get a column.
            If colProp(i).Name.Trim.ToLower = "status" Or colProp(i).Name.Trim.ToLower = "version" Then
            Else
                ' Aliases in this list are required and get an "*" suffix; e.g. alias X written in
                ' column 3 becomes "X*".
                If colProp(i).PdmAlias = ResourceComm.GetResourceInfoReplace("C_partid") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfoReplace("C_partid") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_imgdocumentid") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_TName") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_ProductId") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_ProductClsss") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_parentpartID") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("MC_SId") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_quantity") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_LoginName") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_name") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_OrgLogo") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_HigherOrg") Then
                    xlSheet.Cells(1, icolNum) = colProp(i).PdmAlias & "*"
                    icolNum = icolNum + 1
                ElseIf colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_founder") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_FounderTime") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_FTime") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_createDate") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_SFName") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_filetype") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_PdcSCode") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_seculevel") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_FStatus") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_SStatus") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_serialNumber") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_view") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_UsedWork") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_PersonalSeal") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("M_seculevel") Or colProp(i).PdmAlias = ResourceComm.GetResourceInfo("C_TaskMs") Then
                Else
                    ' Aliases in the ElseIf list above get no column at all; every other alias
                    ' becomes a plain header.
                    xlSheet.Cells(1, icolNum) = colProp(i).PdmAlias
                    icolNum = icolNum + 1
                End If
            End If
        Next
        ' Per object type, one extra header is appended after the last written column when the
        ' sheet does not already contain it. For "doc", C_corrimgdoc goes to icolNum+1 so it sits
        ' beside C_dylId rather than on top of it.
        If objType = "doc" Then
            If xlSheet.Cells.Find(ResourceComm.GetResourceInfoReplace("C_dylId"), , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Address = "" Then xlSheet.Cells(1, icolNum) = ResourceComm.GetResourceInfoReplace("C_dylId")
            If xlSheet.Cells.Find(ResourceComm.GetResourceInfo("C_corrimgdoc"), , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Address Is Nothing Then xlSheet.Cells(1, icolNum + 1) = ResourceComm.GetResourceInfo("C_corrimgdoc") & "*"
        ElseIf objType = "org" Then
            If xlSheet.Cells.Find(ResourceComm.GetResourceInfo("C_HigherOrg"), , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Address = "" Then xlSheet.Cells(1, icolNum) = ResourceComm.GetResourceInfo("C_HigherOrg") & "*"
        ElseIf objType.StartsWith("prd") Then
            ' Any objType beginning with "prd" takes this branch.
            If xlSheet.Cells.Find(ResourceComm.GetResourceInfo("M_ProductClsss"), , Excel.XlFindLookIn.xlFormulas, Excel.XlLookAt.xlPart, Excel.XlSearchOrder.xlByRows, Excel.XlSearchDirection.xlNext, False).Address = "" Then xlSheet.Cells(1, icolNum) = ResourceComm.GetResourceInfo("M_ProductClsss")
        End If
        ' Clears errors left by the header steps so that only a SaveAs failure is reported below.
        Err.Clear()
        xlBook.SaveAs(selFilePath & TvObj.SelectedNode.Text.ToString.Trim & ResourceComm.GetResourceInfo("C_DefaultStructure") & ".xls")
        ' On failure the error text is shown, and the workbook is closed without saving before
        ' Excel quits.
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
            xlBook.Close(False)
            xlApp.Quit()
            Exit Sub
        End If
        ' After a successful save the user chooses whether to open the file; No closes the
        ' workbook and quits Excel.
        If MsgBox(TvObj.SelectedNode.Text.ToString.Trim & ResourceComm.GetResourceInfo("C_DfHFOrD"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            xlSheet = Nothing
            xlBook.Close()
            xlApp.Quit()
            Exit Sub
        End If
        ' Leaves Excel visible with the new template open for the user.
        xlApp.Visible = True
    End Sub

    ''' <summary>
    ''' 判断某一属性是否存在于数组中
    ''' </summary>
    ''' <param name="prop">属性的中文名称</param>
    ''' <returns>如果存在就返回True否则返回False</returns>
    Private Function IsPropExist(ByVal prop As String) As Boolean
        Dim i As Integer
        ' Scans rows 1 through UBound-1, matching column 2; the first Nothing entry ends the scan,
        ' and falling out of the loop returns False, the Boolean default.
        For i = 1 To UBound(propId) - 1
            If propId(i, 2) Is Nothing Then
                Exit For
            End If
            ' The table value is trimmed but prop is not, and the comparison is case-sensitive.
            If propId(i, 2).ToString.Trim = prop Then
                Return True
            End If
        Next
    End Function

End Class
