' Sets up and tears down the part structure form. On load, it resets the selection flags, sets the
' title and effectivity date from the root part, and loads attribute settings and the BOM. It then
' picks a view type and calls InitMe in structure mode. Finally it clicks the first tree node and
' shows either the structure toolbar or the export toolbar. On close, it detaches the shared
' sub-part handler, saves column widths and both attribute lists to the current user's registry,
' and runs the Leave handlers of any still-focused editor. SetCtlEnabled drives toolbar visibility
' from the bEdit and bProduct form fields and the global feature configuration.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.DEL.WorkFlow
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Func
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.UIL.Report
Imports Evvovo.FenmeNo.UIL.DataObject
Imports System.Security.Cryptography
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.UIL.Configuration

Partial Public Class FrmPSM
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

	'******************************************************************************
	'窗体级变量定义
	'******************************************************************************
	
	'唯一影响结构的地方：
	'对于从产品浏览进来的关联结构，关联件无法修改
	'如果是子件，扫描到关联件和指定视图版本时，指向默认的父件
	
	'************************************************************************************************************

    Private Sub SetCtlEnabled()

        ' The edit, delete, add, related-document, BOM and separator buttons all follow bEdit
        ' together, so a read-only form hides every editing entry point.
        Toolbar1.Items("Toolbar1edit").Visible = bEdit
        Toolbar1.Items("Toolbar1del").Visible = bEdit
        Toolbar1.Items("Toolbar1add").Visible = bEdit
        Toolbar1.Items("Toolbar1relatedoc").Visible = bEdit

        ' Configuration buttons need both the configuration feature and edit mode. Without the
        ' feature they stay hidden even when bEdit is True.
        If g_FunctionConfig.HasConfigure = True Then
            Toolbar1.Items("Toolbar1cfgrole").Visible = bEdit
            Toolbar1.Items("Toolbar1cfghz").Visible = bEdit
        Else
            Toolbar1.Items("Toolbar1cfgrole").Visible = False
            Toolbar1.Items("Toolbar1cfghz").Visible = False
        End If
        Toolbar1.Items("Toolbar1bom").Visible = bEdit
        Toolbar1.Items("Toolbar1sep2").Visible = bEdit

        ' The photo button and its separator 4 are shown only for a product when the photo feature
        ' is enabled. In every other case both are hidden.
        If bProduct Then
            If g_FunctionConfig.HasPhoto = True Then
                Toolbar1.Items("Toolbar1prdphoto").Visible = True
                Toolbar1.Items("Toolbar1sep4").Visible = True
                Toolbar1.Items("Toolbar1sep5").Visible = True
            Else
                Toolbar1.Items("Toolbar1prdphoto").Visible = False
                Toolbar1.Items("Toolbar1sep4").Visible = False
            End If
        Else
            Toolbar1.Items("Toolbar1prdphoto").Visible = False
            Toolbar1.Items("Toolbar1sep4").Visible = False
        End If
        '元器件视图显示位置
        If g_ClientConfig.SjVer Then
            Toolbar1.Items("Toolbar1km").Visible = True
        Else
            Toolbar1.Items("Toolbar1km").Visible = False
        End If
    End Sub

    Private Sub frmPSM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sStr As String = ""
        Dim sStrSort As String = ""
        Dim j As Integer
        ' Clears the shared sub-part callback so that later sub-part additions are no longer
        ' routed to this closing form.
        UilPartCommFunc.AddSubPartHandler = Nothing

        If stBom.Visible Then
            RemoveContent()
        End If

        ' Column widths are stored under the form name plus "__doc" or "__part", chosen by whether
        ' the first column is named "docid". This keeps the document layout and the part layout of
        ' lvInfo separate.
        If lvInfo.Columns.Count > 0 Then
            If lvInfo.Columns.Item(0).Name = "docid" Then
                UilCommFunc.LvSaveColumnWidth(lvInfo, Me.Name & "__doc")
            Else
                UilCommFunc.LvSaveColumnWidth(lvInfo, Me.Name & "__part")
            End If
        End If
        ' attrSet is read from index 1 to Count, and every item is followed by the "<$@$>"
        ' delimiter. For example, items "A" and "B" are saved as "A<$@$>B<$@$>", and an empty set
        ' writes an empty string.
        For j = 1 To attrSet.Count
            sStr = sStr & (attrSet.Item(j)).ToString() & "<$@$>"
        Next
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\frmPSM", "attrSet", sStr)

        ' The sort attribute list is serialized the same way into its own registry value,
        ' "attrSortSet".
        For j = 1 To attrSortSet.Count
            sStrSort = sStrSort & (attrSortSet.Item(j)).ToString() & "<$@$>"
        Next
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\Forms\frmPSM", "attrSortSet", sStrSort)
        ' Runs the pending Leave handlers after the registry values have been written.
        Call ControlLoseFocus()


    End Sub

    ''' <summary>
    ''' The Leave handlers are called directly with Nothing for sender and event arguments. Each
    ''' handler must therefore work without reading its parameters.
    ''' </summary>
    Private Sub ControlLoseFocus()
        If CustomResourceControlPartProp.Focused Then
            CustomResourceControlPartProp_Leave(Nothing, Nothing)
        End If
        '关闭窗口时焦点可能仍在零件属性等控件中，先执行其离开焦点事件，再刷新窗体。
        If CustomResourceControlSubPart.Focused Then
            CustomResourceControlSubPart_Leave(Nothing, Nothing)
        End If

        If cboType2.Focused Then
            cboType2_Leave(Nothing, Nothing)
        End If

        If cboType.Focused Then
            cboType_Leave(Nothing, Nothing)
        End If

        If cboDocType.Focused Then
            cboDocType_Leave(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmPSM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            ' Selection and type state is reset on every load, so values from an earlier use of
            ' the form do not carry over.
            bSelect = False
            bSelPrd = False
            intType = 0
            ' In structure mode the title reads objRootPart's id and version, so objRootPart must
            ' already be set before the form loads.
            If bPS Then
                Me.Text = ResourceComm.GetResourceInfo("M_ProduStruViewID") & "：" & objRootPart.EvvovoObjectId & ResourceComm.GetResourceInfo("C_rev") & " ：" & objRootPart.Ver
            Else
                Me.Text = ResourceComm.GetResourceInfo("M_DataExport")
            End If

            If objRootPart Is Nothing Then
                chkDate.CheckState = System.Windows.Forms.CheckState.Unchecked
                txtDate.Value = CDate(DelCommFunc.DatNow())
            Else
                ' The date is editable only for a non-product root with revision status 0 or 1
                ' whose version differs from PartCommFunc.GetPartVer. In that case the box is
                ' checked and starts at the part's effect time. Every other case leaves the box
                ' unchecked, disables the picker and sets it to now.
                If Not bProduct Then
                    If objRootPart.RevisionStatus = 0 Or objRootPart.RevisionStatus = 1 Then
                        If PartCommFunc.GetPartVer(objRootPart.PartID) = objRootPart.Ver Then
                            chkDate.CheckState = System.Windows.Forms.CheckState.Unchecked
                            txtDate.Enabled = False
                            txtDate.Value = CDate(DelCommFunc.DatNow())
                        Else
                            chkDate.CheckState = System.Windows.Forms.CheckState.Checked
                            ' IIf evaluates both branches, so DatNow is always called. An empty
                            ' EffectTime falls back to the current date.
                            txtDate.Value = CDate(IIf(objRootPart.EffectTime = "", DelCommFunc.DatNow(), objRootPart.EffectTime))
                        End If
                    Else
                        chkDate.CheckState = System.Windows.Forms.CheckState.Unchecked
                        txtDate.Enabled = False
                        txtDate.Value = CDate(DelCommFunc.DatNow())
                    End If
                Else
                    chkDate.CheckState = System.Windows.Forms.CheckState.Unchecked
                    txtDate.Enabled = False
                    txtDate.Value = CDate(DelCommFunc.DatNow())
                End If
            End If

            ' Attribute settings, user attributes and part properties are loaded before InitBom
            ' and InitMe, which run afterwards.
            InitAttrSet()
            GetUserAttr()
            colPartProperty = g_GetPartProp

            InitBom()

            If g_FunctionConfig.HasView = True Then
                UilCommFunc.InitComboBoxView(CmbViewType)
                ' If the remembered view name no longer resolves (GetValueFromName returns 0), it
                ' falls back to the designer view name from the resources before the combo box is
                ' set.
                If g_View.GetValueFromName(OldViewTypeName) = 0 Then
                    OldViewTypeName = ResourceComm.GetResourceInfo("M_Disigner")
                End If
                CmbViewType.Visible = True
                CmbViewType.Text = OldViewTypeName
                viewType = g_View.GetValueFromName(OldViewTypeName)
                viewtypeAutoCols = g_View.GetAutoViewtypeCol1(viewType)
            Else
                CmbViewType.Visible = False
                ' Without the view feature, the current global view value is used and the combo
                ' box stays hidden.
                viewType = g_View.CurViewValue
            End If

            If bPS Then
                InitMe()
            End If

            If tvPS.Nodes.Count > 0 Then
                ' Simulates a click on the first root node with no mouse button, so the detail
                ' panes fill as if the user had selected it.
                tvPs_NodeClick(tvPS, New System.Windows.Forms.TreeNodeMouseClickEventArgs(tvPS.Nodes.Item(0), System.Windows.Forms.MouseButtons.None, 0, 0, 0))
            End If
            checkStruct = False
            cmdAllCheckOut.Visible = False
            If g_FunctionConfig.HasConfigure Then
                Picture1.Visible = True
            Else
                ' Without the configuration feature, the configuration picture, checkbox and group
                ' and function count panels are all hidden.
                Picture1.Visible = False
                chkCfg.Visible = False
                _stbPsmNum_Panel5.Visible = False
                ToolStripStatusLabelGrpNum.Visible = False
                _stbPsmNum_Panel7.Visible = False
                ToolStripStatusLabelFunNum.Visible = False
            End If
            If g_FunctionConfig.HasTechnics Then
                mnuEditTechRoute.Visible = True
                mnuEditTechRouteBatch.Visible = True
                Toolbar2.Items("Toolbar2cost").Visible = True
            Else
                mnuEditTechRoute.Visible = False
                mnuEditTechRouteBatch.Visible = False
                splitTechProc.Visible = False
                Toolbar2.Items("Toolbar2cost").Visible = False
            End If
            ' Runs the mouse-click handling for the first node as well.
            TvMouseClick(tvPS.Nodes.Item(0))
            ' Structure mode shows Toolbar1. Export mode shows Toolbar2, where bExcel hides the
            ' cost button even when the technics feature made it visible above.
            If bPS Then
                Toolbar1.Visible = True
                Toolbar2.Visible = False

                '重画工具栏，解决工具栏布局不能更新问题
                Toolbar1.Refresh()
                ' The title is set again after initialization, using the same text as at the start
                ' of load.
                Me.Text = ResourceComm.GetResourceInfo("M_ProduStruViewID") & "：" & objRootPart.EvvovoObjectId & ResourceComm.GetResourceInfo("C_rev") & " ：" & objRootPart.Ver
            Else
                Toolbar1.Visible = False
                Toolbar2.Visible = True
                If bExcel Then
                    Toolbar2.Items("Toolbar2cost").Visible = False
                End If
                '重画工具栏，解决工具栏布局不能更新问题
                Toolbar2.Refresh()
                Me.Text = ResourceComm.GetResourceInfo("M_DataExport")
            End If
            Call InitText() '初始十一层上的文字可见性
        Catch ex As Exception
            ' Any failure during load is shown as a message box, and the remaining setup steps are
            ' skipped.
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
