' Shows configuration variables grouped by configuration group in a tree list, and exports them to
' an Excel workbook. On load, a business-layer configuration object supplies three arrays: used
' variables, unused variables and variable values. These are kept in fields, and both the tree
' builder and the export handler read them. The tree has three levels (group, variable, value),
' each row is marked yes or no for usage, and cells showing no are drawn red. The export asks for
' a scope (used, unused or all) and then a target file, and writes rows for the matching variables
' and their values.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Declare


Public Class FrmCfgCollection


    ''' <summary>
    ''' Filled once in the Load handler from the configuration object; LoadTreeList and the export
    ''' handler only read these arrays, and any of them may be Nothing.
    ''' </summary>
    Private Cfgused() As PDMGlobal.CfgVarused
    Private CfgUnused() As PDMGlobal.CfgVarUnused
    Private CfgValue() As PDMGlobal.CfgVarvalue

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing is true only while InitializeComponent runs.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Private Sub FrmCfgCollection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objcfg As New BRL.Configuration.PDMConfiguration
        InitText()

        ' Both queries must run before the arrays are copied below, and the copies must exist
        ' before LoadTreeList runs, because it reads the fields rather than this object.
        objcfg.GetUsedCfg(Nothing)

        objcfg.GetUnusedCfg()

        Me.Cfgused = objcfg.CfgUsed
        Me.CfgUnused = objcfg.CfgUnUsed
        Me.CfgValue = objcfg.CfgValue
        LoadTreeList()
    End Sub

    ''' <summary>
    ''' Captions come from resource keys, so toolbar, menu and title text follow the resource
    ''' language.
    ''' </summary>
    Private Sub InitText()
        Me.TsbExcel.Text = Resource.ResourceComm.GetResourceInfo("C_ExportToExcel")
        Me.TsbExit.Text = Resource.ResourceComm.GetResourceInfo("C_cancel")
        Me.TsmiExcel.Text = Resource.ResourceComm.GetResourceInfo("C_ExportSummary")
        Me.TsmiExit.Text = Resource.ResourceComm.GetResourceInfo("C_exit")
        Me.Text = Resource.ResourceComm.GetResourceInfo("C_ConfigVariAcc")
    End Sub

    Private Sub LoadTreeList()
        Dim objcfg As New BRL.Configuration.PDMConfiguration
        Dim nodegrp As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim nodecfgused As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim nodeValue As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim tcg As DevExpress.XtraTreeList.Columns.TreeListColumn
        Dim cfgGrpName As String
        Dim cfgGrp As ArrayList

        Try

            ' Column 0 holds the group, variable or value text, column 1 the yes/no usage, and
            ' column 2 the row kind; the widths set here are replaced by BestFitColumns at the
            ' end.
            tcg = Me.TlCfg.Columns.AddField(Resource.ResourceComm.GetResourceInfo("M_ConfigeRelatedData"))
            tcg.OptionsColumn.AllowMove = False
            tcg.Width = 4000
            tcg.VisibleIndex = 1
            tcg = Me.TlCfg.Columns.AddField(Resource.ResourceComm.GetResourceInfo("C_usesitu"))
            tcg.OptionsColumn.AllowMove = False
            tcg.Width = 4000
            tcg.VisibleIndex = 2
            tcg = Me.TlCfg.Columns.AddField(Resource.ResourceComm.GetResourceInfo("M_ConfigurationDataType"))
            tcg.OptionsColumn.AllowMove = False
            tcg.Width = 4000
            tcg.VisibleIndex = 2

            ' If cfgGrp is still Nothing after this call, the sub exits with only the three
            ' columns, so no variables or values are shown even when the arrays hold data.
            objcfg.GetConfigGroup(cfgGrp, "")

            If cfgGrp Is Nothing Then
                Exit Sub
            End If

            For Each cfgGrpName In cfgGrp
                ' Each group becomes a root node with empty usage and the group label as its kind;
                ' -1 as parent makes it top-level, and only these roots are visited by the
                ' TlCfg.Nodes loops below.
                nodegrp = Me.TlCfg.AppendNode(New Object() {cfgGrpName, "", Resource.ResourceComm.GetResourceInfo("C_confdimgrou")}, -1)
                nodegrp.Tag = cfgGrpName
            Next

            If Not (Cfgused Is Nothing) Then
                For Each nodegrp In Me.TlCfg.Nodes
                    For Each ccsed As PDMGlobal.CfgVarused In Me.Cfgused
                        ' Group names are compared trimmed and lower-cased, so " Engine" matches
                        ' "engine"; a used variable whose group has no root node is not shown at
                        ' all.
                        If ccsed.cfgGrpname.Trim.ToString.ToLower = nodegrp(0).ToString.Trim.ToLower Then
                            ' For id V1 and name Power the row text is "V1 【Power】" with usage
                            ' yes, hung under its group node.
                            nodecfgused = Me.TlCfg.AppendNode(New Object() {ccsed.cfgvarid & " 【" & ccsed.cfgvarname & "】", Resource.ResourceComm.GetResourceInfo("M_yes"), Resource.ResourceComm.GetResourceInfo("C_confidim")}, nodegrp)
                            If Not (Me.CfgValue Is Nothing) Then
                            For Each cvalue As PDMGlobal.CfgVarvalue In Me.CfgValue
                                If cvalue.cfgvarid.Trim.ToString.ToLower = ccsed.cfgvarid.Trim.ToString.ToLower Then
                                    ' A value row's usage comes from its own used flag, so a used
                                    ' variable can still list values marked no; values are matched
                                    ' to the variable by trimmed, lower-cased id.
                                    nodeValue = Me.TlCfg.AppendNode(New Object() {cvalue.Code, IIf(cvalue.used, Resource.ResourceComm.GetResourceInfo("M_yes"), Resource.ResourceComm.GetResourceInfo("M_no")).ToString, Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarValue")}, nodecfgused)

                                    '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示start
                                    If Not cvalue.used Then
                                        nodeValue.Selected = True
                                        Me.TlCfg.Appearance.SelectedRow.ForeColor = Color.Red
                                    End If
                                    '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示end

                                End If
                            Next
                            End If
                        End If
                    Next
                Next
            End If


            ' Runs after the used pass, so within each group every unused variable appears below
            ' all used ones.
            If Not (Me.CfgUnused Is Nothing) Then
                For Each nodegrp In Me.TlCfg.Nodes
                    For Each cUnused As PDMGlobal.CfgVarUnused In Me.CfgUnused
                        If cUnused.cfgGrpname.Trim.ToString.ToLower = nodegrp(0).ToString.Trim.ToLower Then
                            nodecfgused = Me.TlCfg.AppendNode(New Object() {cUnused.cfgvarid & " 【" & cUnused.cfgvarname & "】", Resource.ResourceComm.GetResourceInfo("M_no"), Resource.ResourceComm.GetResourceInfo("C_confidim")}, nodegrp)
                            ' The variable row itself carries usage no, which the
                            ' CustomDrawNodeCell handler also paints red.
                            nodecfgused.Selected = True '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示
                            Me.TlCfg.Appearance.SelectedRow.ForeColor = Color.Red '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示
                            If Not (Me.CfgValue Is Nothing) Then
                            For Each cvalue As PDMGlobal.CfgVarvalue In Me.CfgValue
                                If cvalue.cfgvarid.Trim.ToString.ToLower = cUnused.cfgvarid.Trim.ToString.ToLower Then
                                    ' Values of an unused variable are listed with their own
                                    ' yes/no flag, just as under used variables.
                                    nodeValue = Me.TlCfg.AppendNode(New Object() {cvalue.Code, IIf(cvalue.used, Resource.ResourceComm.GetResourceInfo("M_yes"), Resource.ResourceComm.GetResourceInfo("M_no")).ToString, Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarValue")}, nodecfgused)

                                End If
                            Next
                            End If
                        End If
                    Next
                Next
            End If
            ' Expanding every node shows all three levels at once, and column widths are then
            ' fitted to the loaded text.
            Me.TlCfg.ExpandAll()
            Me.TlCfg.BestFitColumns()

        Catch ex As Exception
            ' Any failure while building the tree is shown as a message, and the nodes added so
            ' far stay in place.
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TsbExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExcel.Click, TsmiExcel.Click
        '2011-11-14，导出已使用、未使用、全部的excel start
        Dim file As String
        Dim frm As New FrmMsg

        ' With an empty tree there is nothing to export, so no dialog or Excel instance is
        ' started.
        If Me.TlCfg.Nodes.Count = 0 Then
            Exit Sub
        End If

        ' The dialog's Result text is compared below with the M_yes, M_no and C_all resource
        ' strings; an empty result cancels, and any other text yields a workbook with only the
        ' header row.
        frm.ShowDialog()
        Dim result As String = frm.Result
        If result.Trim = "" Then
            Exit Sub
        End If

        ' An empty path ends the handler before Excel is started.
        file = Common.UilCommFunc.GetFilePath(Resource.ResourceComm.GetResourceInfo("M_savefile"), Resource.ResourceComm.GetResourceInfo("C_ConfigAccount") & ".xls", Resource.ResourceComm.GetResourceInfo("M_excel"), Me.DlgSave, True)
        If file = "" Then Exit Sub

        Dim i As Integer
        Dim j As Integer
        Dim bEx As Boolean
        ' Excel is made visible right away, so the user watches the sheet being filled.
        Dim objExcel As New Excel.ApplicationClass
        Dim objBook As Excel.Workbook = objExcel.Workbooks.Add
        Dim objSheet As Excel.Worksheet
        objSheet = objExcel.ActiveSheet
        objSheet.Name = "sheet1"
        objExcel.Visible = True


        ' From here on, a failing statement is skipped and execution continues, so a bad cell
        ' write does not stop the export.
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        objExcel.Cursor = Excel.XlMousePointer.xlWait
        ' Row 1 is the header for columns 1 to 4; column 5, written only in the all branch, has no
        ' header.
        objSheet.Cells(1, 1) = Resource.ResourceComm.GetResourceInfo("C_confidim")
        objSheet.Cells(1, 2) = Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarName")
        objSheet.Cells(1, 3) = Resource.ResourceComm.GetResourceInfo("M_OptionalValueId")
        objSheet.Cells(1, 4) = Resource.ResourceComm.GetResourceInfo("M_OptionalValueValue")

        Dim row As Integer = 2
        If result = Resource.ResourceComm.GetResourceInfo("M_yes") Then
            ' With no used variables, the workbook is closed unsaved and Excel quits before any
            ' file is written.
            If Cfgused Is Nothing Then
                MsgBox(Resource.ResourceComm.GetResourceInfo("M_NoHadUsedConfigurationVar"))
                Me.Cursor = Cursors.Default
                objExcel.Visible = False
                objBook.Close(False)
                objExcel.Quit()
                objExcel = Nothing
                objBook = Nothing
                objSheet = Nothing
                Exit Sub
            End If

            ' Only values whose used flag is true are written, one row each; a used variable with
            ' no used values produces no row.
            For i = 0 To UBound(Cfgused)
                For j = 0 To UBound(Me.CfgValue)
                    If (Trim(Me.CfgValue(j).cfgvarid) = Trim(Cfgused(i).cfgvarid)) And Me.CfgValue(j).used = True Then

                        objSheet.Cells(row, 1) = Cfgused(i).cfgvarid
                        objSheet.Cells(row, 2) = Cfgused(i).cfgvarname
                        objSheet.Cells(row, 3) = Me.CfgValue(j).Code
                        objSheet.Cells(row, 4) = Me.CfgValue(j).value
                        row = row + 1
                    End If
                Next
            Next

        ElseIf result = Resource.ResourceComm.GetResourceInfo("M_no") Then
            If Me.CfgUnused Is Nothing Then
                MsgBox(Resource.ResourceComm.GetResourceInfo("M_NoNotUsedConfigurationVar"))
                Me.Cursor = Cursors.Default
                objExcel.Visible = False
                objBook.Close(False)
                objExcel.Quit()
                objExcel = Nothing
                objBook = Nothing
                objSheet = Nothing
                Exit Sub
            End If
            ' For an unused variable with values A (used) and B (not used), only B is written; bEx
            ' records whether the variable had any value at all.
            For i = 0 To UBound(CfgUnused)
                bEx = False
                For j = 0 To UBound(CfgValue)
                    If Trim(Me.CfgValue(j).cfgvarid) = Trim(CfgUnused(i).cfgvarid) Then
                        bEx = True
                    End If
                    If Trim(Me.CfgValue(j).cfgvarid) = Trim(CfgUnused(i).cfgvarid) And Me.CfgValue(j).used = False Then
                        objSheet.Cells(row, 1) = Me.CfgUnused(i).cfgvarid
                        objSheet.Cells(row, 2) = Me.CfgUnused(i).cfgvarname
                        objSheet.Cells(row, 3) = Me.CfgValue(j).Code
                        objSheet.Cells(row, 4) = Me.CfgValue(j).value
                        row = row + 1
                    End If
                Next
                ' An unused variable with no values still gets a row containing only its id and
                ' name.
                If bEx = False Then
                    objSheet.Cells(row, 1) = Me.CfgUnused(i).cfgvarid
                    objSheet.Cells(row, 2) = Me.CfgUnused(i).cfgvarname
                    row = row + 1
                End If
            Next
        ElseIf result = Resource.ResourceComm.GetResourceInfo("C_all") Then
            ' In the all branch, a missing array is skipped rather than reported, and every value
            ' is written with its usage in column 5.
            If Not (Cfgused Is Nothing) Then

                For i = 0 To UBound(Cfgused)
                    bEx = False
                    For j = 0 To UBound(CfgValue)
                        If Trim(Me.CfgValue(j).cfgvarid) = Trim(Cfgused(i).cfgvarid) Then
                            bEx = True
                        End If
                        If Trim(Me.CfgValue(j).cfgvarid) = Trim(Cfgused(i).cfgvarid) Then
                            objSheet.Cells(row, 1) = Cfgused(i).cfgvarid
                            objSheet.Cells(row, 2) = Cfgused(i).cfgvarname
                            objSheet.Cells(row, 3) = Me.CfgValue(j).Code
                            objSheet.Cells(row, 4) = Me.CfgValue(j).value
                            If CfgValue(j).used Then
                                objSheet.Cells(row, 5) = Resource.ResourceComm.GetResourceInfo("M_HadUsed")
                            Else
                                objSheet.Cells(row, 5) = Resource.ResourceComm.GetResourceInfo("M_HadNotUsed")
                            End If
                            row = row + 1
                        End If
                    Next
                    '2011-6-13，没有任何值的配置变量也导出一行，只含ID和名称start
                    If bEx = False Then
                        objSheet.Cells(row, 1) = Me.Cfgused(i).cfgvarid
                        objSheet.Cells(row, 2) = Me.Cfgused(i).cfgvarname
                        row = row + 1
                    End If
                    '2011-6-13，没有任何值的配置变量也导出一行，只含ID和名称end

                Next
            End If

            ' Unused variables follow all used ones on the sheet, with the same one-row-per-value
            ' rule and the same fallback row when a variable has no values.
            If Not (Me.CfgUnused Is Nothing) Then
                For i = 0 To UBound(CfgUnused)
                    bEx = False
                    For j = 0 To UBound(CfgValue)
                        If Trim(Me.CfgValue(j).cfgvarid) = Trim(CfgUnused(i).cfgvarid) Then
                            bEx = True
                        End If

                        '2011-6-13，未使用配置变量的每个值都导出，并在第5列标明是否使用start
                        If Trim(Me.CfgValue(j).cfgvarid) = Trim(CfgUnused(i).cfgvarid) Then
                            objSheet.Cells(row, 1) = Me.CfgUnused(i).cfgvarid
                            objSheet.Cells(row, 2) = Me.CfgUnused(i).cfgvarname
                            objSheet.Cells(row, 3) = Me.CfgValue(j).Code
                            objSheet.Cells(row, 4) = Me.CfgValue(j).value

                            If CfgValue(j).used Then
                                objSheet.Cells(row, 5) = Resource.ResourceComm.GetResourceInfo("M_HadUsed")
                            Else
                                objSheet.Cells(row, 5) = Resource.ResourceComm.GetResourceInfo("M_HadNotUsed")
                            End If
                            row = row + 1
                        End If
                        '2011-6-13，未使用配置变量的每个值都导出，并在第5列标明是否使用end

                    Next
                    If bEx = False Then
                        objSheet.Cells(row, 1) = Me.CfgUnused(i).cfgvarid
                        objSheet.Cells(row, 2) = Me.CfgUnused(i).cfgvarname
                        row = row + 1
                    End If
                Next
            End If
        End If

        ' Clearing first makes Err.Number reflect only the SaveAs call.
        Err.Clear()
        objBook.SaveAs(file)
        ' On a failed save, the message is shown, both cursors are reset, and Excel stays open
        ' with the unsaved sheet.
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
            Me.Cursor = Cursors.Default
            objExcel.Cursor = Excel.XlMousePointer.xlDefault
            Exit Sub
        End If
        objExcel.Visible = True
        ' The saved file is opened again in the same visible Excel instance.
        objExcel.Workbooks.Open(file)

        Me.Cursor = Cursors.Default
        objExcel.Cursor = Excel.XlMousePointer.xlDefault
        frm = Nothing
        '2011-11-14，导出已使用、未使用、全部的excel end


    End Sub

    Private Sub TsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExit.Click, TsmiExit.Click
        Me.Close()
    End Sub
    '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示start
    Private Sub TlCfg_CustomDrawNodeCell(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.CustomDrawNodeCellEventArgs) Handles TlCfg.CustomDrawNodeCell
        ' Any cell whose trimmed text equals the M_no resource string is drawn in red, whatever
        ' its column.
        If e.CellText.ToString.Trim = Resource.ResourceComm.GetResourceInfo("M_no") Then
            e.Appearance.ForeColor = Color.Red
        End If
    End Sub
    '2011-5-12，未使用的配置项，及其对应的配置变量值用红色表示end

    '2011-6-8，弹出菜单start
    Private Sub TlCfg_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TlCfg.MouseDown

        ' Only the right button opens the context menu, placed at the pointer in TlCfg
        ' coordinates.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Me.Cms.ResumeLayout(False)
            Me.Cms.Show(Me.TlCfg, e.X, e.Y)
        End If
    End Sub
    '2011-6-8，弹出菜单end
End Class
