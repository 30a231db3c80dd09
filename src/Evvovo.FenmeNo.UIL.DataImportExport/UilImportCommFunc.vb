' Builds an Excel import template for one class of objects. It asks the user for a folder, then
' handles any template file that already exists there, named from clsName plus a resource suffix.
' It loads the class's properties for clsId and writes one row-1 header per property, with an
' asterisk on required ones, where clsType decides which are required. It then adds type-specific
' columns, saves as .xls, and asks whether to leave Excel open. The Excel instance is created
' before the existence check, so the reopen branch reuses it.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports System.IO ' Importing the File Namespace 
Public Class UilImportCommFunc
    '函数：生成默认的Excel导入模版
    '日期：2007-10-18
    Public Shared Sub CreateDefaultModel(clsId As String, clsName As String, clsType As String)
        Dim ClsPropLst As ColProperties
        Dim App As Excel.Application
        Dim Book As Excel.Workbook
        Dim Sheet As Excel.Worksheet
        Dim ClsProp As ClassProperty
        Dim intColNum As Integer
        Dim strPath As String
        Dim strNull As String

        ' An empty path means the folder dialog was cancelled. A missing trailing backslash is
        ' added so concatenation forms a file path, e.g. "C:\T" becomes "C:\T\".
        strPath = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("M_selfilepath"), True)
        If strPath = "" Then
            Exit Sub
        ElseIf Not strPath.Trim.EndsWith("\") Then
            strPath = strPath & "\"
        End If

        '新建Excel数据
        App = New Excel.Application

        '将数据记录写到Excel中
        If My.Computer.FileSystem.FileExists(strPath & clsName & ResourceComm.GetResourceInfo("M_importTemp") & ".xls") Then
            ' Yes opens the existing template, shows Excel and stops. No deletes the file so
            ' SaveAs below writes a fresh one. Cancel quits the Excel instance created above.
            Select Case MsgBox(ResourceComm.GetResourceInfo("M_SSS"), MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Yes
                    Book = App.Workbooks.Open(strPath & clsName & ResourceComm.GetResourceInfo("M_importTemp") & ".xls")
                    Sheet = Book.ActiveSheet
                    App.Visible = True
                    Exit Sub
                Case MsgBoxResult.No
                    My.Computer.FileSystem.DeleteFile(strPath & clsName & ResourceComm.GetResourceInfo("M_importTemp") & ".xls")
                Case MsgBoxResult.Cancel
                    App.Quit()
                    Exit Sub
            End Select
        End If
        Book = App.Workbooks.Add
        Sheet = Book.Sheets.Add

        ' ClsId must be set before ClassprosInitialize so the collection loads that class's
        ' properties.
        ClsPropLst = New ColProperties
        ClsPropLst.ClsId = clsId
        ClsPropLst.ClassprosInitialize()
        ' intColNum is the next free header column, starting at 1. Skipped properties do not
        ' advance it, so headers stay contiguous.
        intColNum = 1
        ' A property gets no column if it is named id or oid and its alias contains the marker
        ' text, or if bit 16 of Attrib is set.
        For Each ClsProp In ClsPropLst
            '系统属性：对象流水号id或者oid、版本流水号ID,文件流水号ID,份数标识
            If ((ClsProp.Name = "id" Or ClsProp.Name = "oid") And ClsProp.PdmAlias.Contains("内部流水号")) Then
            ElseIf (ClsProp.Attrib And 16) = 16 Then
            Else
                '首先根据属性的特性，判断是否一定需要输入
                If clsType = "partrevision" Or clsType = "doc" Then
                    ' For partrevision and doc, a property is required if IsOnly is 1 or its alias
                    ' equals either of two resource names.
                    If ClsProp.IsOnly = 1 Or ClsProp.PdmAlias = ResourceComm.GetResourceInfoReplace("C_LName") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_TName") Then
                        strNull = "*"
                    Else
                        strNull = ""
                    End If
                Else
                    ' Other types mark a property required when its alias matches any name in this
                    ' fixed resource list.
                    If ClsProp.PdmAlias = ResourceComm.GetResourceInfoReplace("C_partid") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfoReplace("C_LName") _
                      Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_imgdocumentid") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_TName") _
               Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("M_ProductId") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("M_ProductClsss") _
                                  Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_parentpartID") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_childpartID") _
                                  Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_quantity") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_LoginName") _
                                  Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_name") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_OrgLogo") Or ClsProp.PdmAlias = ResourceComm.GetResourceInfo("C_HigherOrg") Then
                        strNull = "*"
                    Else
                        strNull = ""
                    End If
                End If
                ' The header is the alias plus the marker, e.g. a required alias "Name" becomes
                ' "Name*".
                Sheet.Cells.Item(1, intColNum) = ClsProp.PdmAlias & strNull
                intColNum = intColNum + 1
            End If
        Next

        ' Extra columns go after the last property column. Doc gets two, only the second required.
        ' Org and any type starting with "prd" get one required column.
        If clsType = "doc" Then
            Sheet.Cells.Item(1, intColNum) = ResourceComm.GetResourceInfoReplace("C_dylId")
            Sheet.Cells.Item(1, intColNum + 1) = ResourceComm.GetResourceInfo("C_corrimgdoc") & "*"
        ElseIf clsType = "org" Then
            Sheet.Cells.Item(1, intColNum) = ResourceComm.GetResourceInfo("C_HigherOrg") & "*"
        ElseIf clsType.StartsWith("prd") Then
            Sheet.Cells.Item(1, intColNum) = ResourceComm.GetResourceInfo("M_ProductClsss") & "*"
        End If

        '保存数据
        Book.SaveAs(strPath & clsName & ResourceComm.GetResourceInfo("M_importTemp") & ".xls")

        ' No closes the workbook and quits Excel. Yes leaves it visible for editing.
        If MsgBox(clsName & ResourceComm.GetResourceInfo("M_ImpFshIs"), MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Sheet = Nothing
            Book.Close()
            App.Quit()
        Else
            App.Visible = True
        End If
    End Sub
End Class
