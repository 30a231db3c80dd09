' Shows the configuration results for a part or a product in a list view and can export that list
' to an Excel workbook. The caller sets the write-only properties, then Load calls DelBomCFG and
' fills configuration data through GetBomCFG for one part, for every revision of each part linked
' to a product, or for an "@"-separated part list. InitLV then builds the columns and LoadLV reads
' pdm_bom_cfg rows for the current user and host, so the GetBomCFG calls must come first. Whether
' m_PrdID is empty chooses between a six-column part layout and a four-column product layout, and
' every method branches on it the same way.
Imports Microsoft.Office.Interop
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Public Class FrmCfgResult
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    Dim m_objPart As PDMPart
    Dim m_intType As Integer
    Dim m_Group As String
    ''' <summary>
    ''' In product mode an empty status makes Load find the parts through the producttopart query; a
    ''' non-empty status makes it parse m_partId instead.
    ''' </summary>
    Dim m_statusID As String
    Dim m_InnerCode As String
    Dim m_Viewtype As Integer
    ''' <summary>
    ''' Empty means part mode and non-empty means product mode; Load, InitLV, LoadLV and OutputExcel
    ''' all test it.
    ''' </summary>
    Dim m_PrdID As String

    ''' <summary>
    ''' In part mode this holds one part id. In product mode with a status it holds "@"-separated
    ''' entries whose first comma field is the part id and whose last is the version, such as
    ''' "A,2@B,1".
    ''' </summary>
    Dim m_partId As String
    ''' <summary>
    ''' Read only in part mode, where it is passed to GetBomCFG as the version.
    ''' </summary>
    Dim m_partVer As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The inherited IsInitializing flag is true only while the designer builds the controls.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    ''' <summary>
    ''' Each of these properties only stores its value, and the form never reads them back through
    ''' the property. Load reads the stored fields, so they must be set before the form is shown.
    ''' </summary>
    Public WriteOnly Property ObjPart() As PDMPart
        Set(ByVal value As PDMPart)
            m_objPart = value
        End Set
    End Property
    Public WriteOnly Property PartID() As String
        Set(ByVal value As String)
            m_partId = value
        End Set
    End Property
    Public WriteOnly Property PartVer() As Integer
        Set(ByVal value As Integer)
            m_partVer = value
        End Set
    End Property
    Public WriteOnly Property Group() As String
        Set(ByVal value As String)
            m_Group = value
        End Set
    End Property
    Public WriteOnly Property StatusID() As String
        Set(ByVal value As String)
            m_statusID = value
        End Set
    End Property


    Public WriteOnly Property InnerCode() As String
        Set(ByVal value As String)
            m_InnerCode = value
        End Set
    End Property
    Public WriteOnly Property ViewType() As Integer
        Set(ByVal value As Integer)
            m_Viewtype = value
        End Set
    End Property
    Public WriteOnly Property IntType() As Integer
        Set(ByVal value As Integer)
            m_intType = value
        End Set
    End Property
    Public WriteOnly Property PrdID() As String
        Set(ByVal value As String)
            m_PrdID = value
        End Set
    End Property
    Private Sub FrmCfgResult_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ar As ArrayList
        Dim Cfg As New PDMConfiguration
        Dim objProps As New ColProperties
        InitText()
        Dim i, j As Integer
        Dim strArr() As String
        Dim strPartId, strPartName As String
        Dim version As Integer
        Dim v() As String
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DelBomCFG runs before any GetBomCFG call in every branch.
            Call Cfg.DelBomCFG()
            If m_PrdID = "" Then
                strPartName = BRL.Part.PartCommFunc.GetPartName(m_partId, 0)

                version = m_partVer
                strPartId = m_partId
                ' The group box caption built here also becomes the start of the Excel title row
                ' in OutputExcel.
                Me.GroupBox1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("l") + "_" + strPartId + "_" + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationConditionTable") + "："
                Call Cfg.GetBomCFG(strPartId, strPartName, version, m_statusID, m_InnerCode, m_Viewtype)
                ' CheckRecord runs only in part mode, after the single GetBomCFG call.
                Call Cfg.CheckRecord()
            Else
                Me.GroupBox1.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_product") + " [" + m_PrdID + "] " + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_UsedAllConfigurationVarAndValue")
                If m_statusID = "" Then
                    ' Quotes in the product id are doubled so that an apostrophe stays literal
                    ' inside the SQL string. The filter also limits the rows to the current view
                    ' type.
                    Call ConfigurationCommFunc.QueryCfgValue("producttopart", ar, "", " where prdid='" + Replace(m_PrdID, "'", "''") + "' and (viewtype=" & m_Viewtype & ")")
                    If Not ar Is Nothing Then
                        j = 0
                        For Each obj As ArrayList In ar
                            ' Column 1 of each producttopart row holds the part id.
                            strPartId = obj(1).ToString.Trim
                            strPartName = BRL.Part.PartCommFunc.GetPartName(obj(1).ToString.Trim, 0)
                            objProps.ClsId = "partrevision"
                            objProps.ClassprosInitialize()
                            ' Finds all partrevision records for this part. Each one found leads
                            ' to its own GetBomCFG call with that record's version, so every
                            ' revision of the part is included.
                            Dim c As Collection = objProps.GetObjColWhere(" id='" + Replace(strPartId, "'", "''") + "'")
                            If Not c Is Nothing Then
                                For i = 1 To c.Count
                                    Call Cfg.GetBomCFG(strPartId, strPartName, CInt(CType(c(i), ColProperties)("version").Value), m_statusID, m_InnerCode, m_Viewtype)
                                    j += 1
                                Next
                            End If
                        Next
                    End If
                Else
                    ' For "A,2@B,1" this gives "A,2" and "B,1". Each entry yields part id v(0) =
                    ' "A" and version v(v.Length - 1) = 2. A version that is not numeric makes
                    ' CInt throw, and the Catch below reports it.
                    strArr = Split(m_partId, "@")
                    For i = 0 To UBound(strArr)
                        v = Split(strArr(i), ",")
                        strPartName = BRL.Part.PartCommFunc.GetPartName(v(0), 0)
                        Call Cfg.GetBomCFG(v(0), strPartName, CInt(v(v.Length - 1)), m_statusID, m_InnerCode, m_Viewtype)
                    Next
                End If
            End If
            ' InitLV must run before LoadLV, because the rows LoadLV adds need the columns it
            ' creates.
            Call InitLV()
            Call LoadLV()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Any failure is reported here, and the list keeps whatever was loaded before the
            ' error.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the toolbar, menu and window captions from the resource table.
    ''' </summary>
    Private Sub InitText()
        TsbExcel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_ExportToExcel")
        TsbCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel")
        TsmExcel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ExportExcel")
        TsmCancel.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_cancel")
        Me.Text = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_ConfigAccount")
    End Sub
    ''' <summary>
    ''' Part mode gets six columns, each a sixth of the list width; for example, a width of 600
    ''' gives 100 each. Product mode gets four columns of a quarter each. Any exception is ignored,
    ''' leaving whatever columns were already added.
    ''' </summary>
    Private Sub InitLV()

        Try
            LvResult.Columns.Clear()
            If m_PrdID = "" Then
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationParentPart"), CInt(LvResult.Width / 6))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_FStatus"), CInt(LvResult.Width / 6))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationSonPart"), CInt(LvResult.Width / 6))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarAndGetValue"), CInt(LvResult.Width / 6))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationOperation"), CInt(LvResult.Width / 6))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationGetValue"), CInt(LvResult.Width / 6))
            Else
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confidim"), CInt(LvResult.Width / 4))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarName"), CInt(LvResult.Width / 4))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_M_ConfigurationVarGetValueId"), CInt(LvResult.Width / 4))
                LvResult.Columns.Add(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue"), CInt(LvResult.Width / 4))
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub LoadLV()
        Dim ar As ArrayList
        Dim m_CfgVarUsed() As PDMGlobal.CfgVarused
        Dim m_CfgValue() As PDMGlobal.CfgVarvalue
        Dim cfg As New PDMConfiguration
        Dim i As Integer
        Dim LvItem As ListViewItem
        Dim j As Integer

        If m_PrdID = "" Then
            ' The six selected fields are listed in the same order as InitLV's six headers. Rows
            ' are limited to the current user and host and sorted by cfgindex.
            Call ConfigurationCommFunc.QueryCfgValue("pdm_bom_cfg", ar, " cfgsuperid,cfgsuperver,cfgsubid,cfgcondition,cfgoperation,cfgvalue ", "  where userid='" + Replace(Define.g_PdmSystem.CurUser, "'", "''") + "' and userhost='" + Replace(Define.g_PdmSystem.Host, "'", "''") + "' order by cfgindex")
            If Not ar Is Nothing Then
                ' The list is cleared only when the query returns rows, so a Nothing result leaves
                ' the earlier items in place.
                LvResult.Items.Clear()
                For Each obj As ArrayList In ar
                    LvItem = LvResult.Items.Add(obj(0).ToString.Trim)
                    LvItem.SubItems.Add(obj(1).ToString.Trim)
                    LvItem.SubItems.Add(obj(2).ToString.Trim)
                    LvItem.SubItems.Add(obj(3).ToString.Trim)
                    LvItem.SubItems.Add(obj(4).ToString.Trim)
                    LvItem.SubItems.Add(obj(5).ToString.Trim)
                Next
            End If
        Else
            ' Product mode reads only cfgcondition. GetPrdCfgCondition and GetUsedCfg then work
            ' from these rows and fill CfgUsed and CfgValue, which give the list its contents.
            Call ConfigurationCommFunc.QueryCfgValue("pdm_bom_cfg", ar, " cfgcondition ", "  where userid='" + Replace(Define.g_PdmSystem.CurUser, "'", "''") + "' and userhost='" + Replace(Define.g_PdmSystem.Host, "'", "''") + "' order by cfgindex")
            If Not ar Is Nothing Then

                cfg.GetPrdCfgCondition(ar, m_PrdID, m_Viewtype)
                Call cfg.GetUsedCfg(ar)
                m_CfgVarUsed = cfg.CfgUsed
                m_CfgValue = cfg.CfgValue
                LvResult.Items.Clear()
                ' Each CfgValue entry becomes one row. Its variable name is added once for every
                ' CfgVarUsed entry whose trimmed id matches. With no match, Code and value shift
                ' one column left; with several matches, extra subitems are added.
                For i = 0 To UBound(m_CfgValue)
                    LvItem = LvResult.Items.Add(m_CfgValue(i).cfgvarid)
                    For j = 0 To UBound(m_CfgVarUsed)
                        If m_CfgValue(i).cfgvarid.Trim = m_CfgVarUsed(j).cfgvarid.Trim Then
                            LvItem.SubItems.Add(m_CfgVarUsed(j).cfgvarname.Trim)
                        End If
                    Next
                    LvItem.SubItems.Add(m_CfgValue(i).Code.Trim)
                    LvItem.SubItems.Add(m_CfgValue(i).value.Trim)
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing when the list is empty. Otherwise it writes a title in row 1, headers in row 2
    ''' and data from row 3 into a new visible Excel workbook.
    ''' </summary>
    Private Sub OutputExcel()
        If LvResult.Items.Count = 0 Then Exit Sub
        Dim i As Integer
        Dim strFileName As String
        Dim k As Integer
        Dim myExcel As Excel.Workbook
        Dim myApp As Excel.Application
        Dim myWorksheet As Excel.Worksheet
        Dim j As Integer
        Try
            strFileName = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationResultExport")
            ' The default file name is the export caption plus ".xls". An empty result means no
            ' path was chosen, so Excel is never started.
            strFileName = Evvovo.FenmeNo.UIL.Common.UilCommFunc.GetFilePath(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_SelectPath"), strFileName + ".xls", Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_excel"), Me.DlgSave, True)
            If strFileName = "" Then Exit Sub
            myApp = New Excel.Application
            myExcel = myApp.Workbooks.Add
            myWorksheet = myApp.ActiveSheet
            myWorksheet.Name = "sheet1"
            Me.Cursor = Cursors.WaitCursor
            myApp.Visible = True
            ' The title goes in row 1, column 2, and combines the group box caption with the
            ' export caption.
            CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(1, 2) = Me.GroupBox1.Text.ToString + Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationResultExport")
            If m_PrdID = "" Then
                For i = 0 To LvResult.Columns.Count - 1
                    ' Excel cells are 1-based. Headers go in row 2, below the title, and ListView
                    ' column i goes to sheet column i + 1.
                    CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(2, i + 1) = LvResult.Columns(i).Text
                Next
                For j = 0 To LvResult.Items.Count - 1
                    For i = 0 To LvResult.Columns.Count - 1
                        ' SubItems(0) is the item text, so this loop copies every column,
                        ' including the first. Data starts at row 3.
                        CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(j + 3, i + 1) = LvResult.Items(j).SubItems(i).Text
                    Next
                Next
            Else
                ' The product headers come straight from the resource table rather than from the
                ' ListView column texts.
                CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(2, 1) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("C_confidim")
                CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(2, 2) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarName")
                CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(2, 3) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarGetValueId")
                CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(2, 4) = Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_ConfigurationVarGetValue")
                ' j is the sheet row. It starts at 3 and advances once per list item.
                j = 3
                For k = 0 To LvResult.Items.Count - 1
                    CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(j, 1) = LvResult.Items(k).Text
                    ' SubItems 1 to 3 are read directly. A row with fewer subitems raises an
                    ' error, which the Catch reports after the earlier rows have been written.
                    CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(j, 2) = LvResult.Items(k).SubItems(1).Text
                    CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(j, 3) = LvResult.Items(k).SubItems(2).Text
                    CType(myApp.Sheets("sheet1"), Excel.Worksheet).Cells(j, 4) = LvResult.Items(k).SubItems(3).Text
                    j = j + 1
                Next
            End If

            ' The workbook is saved to the chosen path, and that saved file is then opened again
            ' in the same Excel instance.
            myExcel.SaveAs(strFileName)
            myApp.Visible = True
            myApp.Workbooks.Open(strFileName)
            Me.Cursor = Cursors.Default
            myApp.Cursor = Excel.XlMousePointer.xlDefault
        Catch ex As Exception
            ' Excel stays open and visible after an error, holding whatever was written up to that
            ' point.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' The toolbar button and the context-menu item share this handler.
    ''' </summary>
    Private Sub TsbExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbExcel.Click, TsmExcel.Click
        OutputExcel()
    End Sub

    ''' <summary>
    ''' A right-click shows the CmsPop menu at the clicked position, relative to the list view.
    ''' </summary>
    Private Sub LvResult_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LvResult.MouseClick
        If e.Button = MouseButtons.Right Then
            Me.CmsPop.ResumeLayout(False)
            Me.CmsPop.Show(Me.LvResult, e.X, e.Y)
        End If
    End Sub

    ''' <summary>
    ''' The toolbar and context-menu cancel items both close the form.
    ''' </summary>
    Private Sub TsbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TsbCancel.Click, TsmCancel.Click
        Me.Close()
    End Sub



End Class
