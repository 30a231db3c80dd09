' Saves a part and loads the form that creates, edits, views or copies parts. Saving first runs
' the Leave handlers of any open grid editors, then calls SaveData. On success it logs the action,
' inserts new parts into the folder and hands the new and modified part collections to shared
' delegates. Loading fills the type list and, for existing or copied parts, reads the part's
' properties. It then builds the extra-attribute grid and the BOM columns and picks an initial
' part code. Form fields such as bNew, bEdit, IsCopyPart, partVersion, colAttr and colNewpart
' carry state between these steps.
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.UIL.DataObject.DataObject
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.Configuration
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Common

Partial Public Class FrmCreatePart
	Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ' 所有属性的名称(第1列),若有默认值输入,则为默认值(第2列)

#Region " 保存 "
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
        ' Runs the Leave handlers of any visible overlay editor first, so whatever they do with
        ' pending input happens before SaveData reads the form.
        If tbInput.Visible = True Then
            tbInput_Leave(tbInput, New System.EventArgs())
        End If
        If cbInput.Visible = True Then
            cbInput_Leave(cbInput, New System.EventArgs())
        End If

        ' If SaveData returns False, nothing below runs and bisSave keeps its value.
        If SaveData() Then
            bisSave = False
            BrlCommFunc.SaveToLog(Trim(txtPartId.Text), Trim(tbDocuName.Text), ResourceComm.GetResourceInfo("l"), Define.g_PdmSystem.CurUser, ResourceComm.GetResourceInfoReplace("C_FdLL"), True, "")
            cmdImport.Enabled = False
            ' RelatePart is raised only in new mode, with the collection of parts created since
            ' colNewpart was last reset.
            If bNew Then
                RaiseEvent RelatePart(colNewpart)
            End If
            If Not colNewpart Is Nothing Then
                Dim col As String()
                ' Each entry is a string array; elements 0, 3 and 2 are passed to InsertObj in
                ' that order, with the target FolderId.
                For Each col In colNewpart
                    pdmFolder.InsertObj((col(0)), ObjectType.Part, col(3), col(2), FolderId, "", 0)
                Next
                ' colNewpart is reset only when the add delegate is set; otherwise its entries
                ' remain in the collection for the next save.
                If Not UilCommFunc.delegateAddObject Is Nothing Then
                    UilCommFunc.delegateAddObject(colNewpart, FolderId)
                    colNewpart = Nothing
                End If
            End If
            If Not colModifyPart Is Nothing Then
                ' As with new parts, colModifyPart is cleared only after a modify delegate has
                ' received it.
                If Not UilCommFunc.delegateModifyObject Is Nothing Then
                    UilCommFunc.delegateModifyObject(colModifyPart)
                    colModifyPart = Nothing
                End If
            End If
            If bNew Then
                ' Answering No switches the form to editing the part just saved: version 1, edit
                ' mode, attribute grid rebuilt. Yes keeps new mode, and a copy gets a fresh code
                ' derived from partId.
                If MsgBox(ResourceComm.GetResourceInfoReplace("M_ContNewPartOrEditCurrPart"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                    bNew = False
                    bEdit = True
                    partVersion = 1
                    InitFgAttr()
                Else
                    If IsCopyPart Then
                        txtPartId.Text = CounterCommFunc.NewGetPartCopyCode(partId)
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region " 加载/移动 "
    Private Sub frmCreatePart_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Dim col As ColProperties
            Dim prop As ClassProperty
            Dim fd As PDMFolder

            ' bCan starts False and is set True only in the Catch block, so callers can tell
            ' whether loading failed.
            bCan = False
            bisSave = False
            ' SetCtlEnabled reads bEdit, so the caller must set edit mode before the form loads.
            Call SetCtlEnabled()
            colAttr = New Collection
            bUserDefine = True
            bHasBom = False
            Dim partTypes(,) As String
            Dim intNum As Integer
            Dim i As Integer
#Region " 更新类别下拉列表 "
            cboType.Items.Clear()
            partTypes = Define.g_PartTypeProcess.ColPartType
            ' astrType stays index-aligned with cboType: index 0 is the blank item and index i+1
            ' holds partTypes(0, i).
            cboType.Items.Add("")
            intNum = 0
            ReDim astrType(intNum)
            astrType(0) = ""
            ' The loop stops at UBound(partTypes, 2) - 1. For example, with columns 0 to 4 it adds
            ' partTypes(0, 0) to partTypes(0, 3) as combo items 1 to 4.
            For i = 0 To UBound(partTypes, 2) - 1
                intNum = intNum + 1
                ReDim Preserve astrType(intNum)
                astrType(intNum) = partTypes(0, i)
                cboType.Items.Add(partTypes(0, i))
            Next i
#End Region
            ' Edit, view and copy modes load the stored part by partId and partVersion. PartClass
            ' is then replaced by the part's stored type.
            If bNew = False Or IsCopyPart = True Then    '编辑或查看
                Dim objTmp As New PDMPart
                objCurPart = objTmp
                objCurPart.PartID = partId
                objCurPart.Ver = partVersion
                '取得在配置下零件版本的全部属性
                objCurPart.PartProperty = Define.g_GetPartProp
                objCurPart.IsCfg = False '是否配置
                objCurPart.BDate = False '是否取完整日期格式
                objCurPart.GetProperty(Nothing)
                PartClass = objCurPart.PartType
            End If
            cboType.Text = PartClass
            '零件大类
            ReDim astrClass(3)
            astrClass(0) = ""
            astrClass(1) = ResourceComm.GetResourceInfoReplace("M_GeneralPart")
            '初始化附加属性列表表格
            fgdDocuExtraType.set_ColWidth(0, PixelsToTwipsX(fgdDocuExtraType.Width) / 4)
            fgdDocuExtraType.set_ColWidth(1, PixelsToTwipsX(fgdDocuExtraType.Width) * 3 / 4 - 300)
            ' Only the header row is left; InitFgAttr adds one row per entry in colAttr.
            fgdDocuExtraType.Rows = 1
            fgdDocuExtraType.set_RowHeight(0, 300)
            fgdDocuExtraType.Col = 0
            '初始化时只能取得自定义属性
            col = New ColProperties
            col.ClsId = PartClass
            col.ClassprosInitialize()
            ' colAttr keeps only user-defined properties, in class order. FillInfo relies on this,
            ' because grid row n maps to colAttr.Item(n). The same pass records whether
            ' EvvovoObjectId or name is marked unique.
            For Each prop In col
                If prop.IsUserDefine = True Then
                    colAttr.Add(prop)
                End If
                If prop.Name = "EvvovoObjectId" And prop.IsOnly = 1 Then
                    evvovoObjectIdIsOnly = True
                End If
                If prop.Name = "name" And prop.IsOnly = 1 Then
                    nameIsOnly = True
                End If
            Next
            '填充附加属性表
            InitFgAttr()
            ''生成附加属性列表所在的TAB,( 因不禁用该TAB,则其它页面上的控件覆盖附加属性列表，所以不能禁用 )
            tbInput.Visible = False
            ' Removes the second tab page, so later pages shift down by one index.
            stbDocInfo.TabPages.RemoveAt(1) '移去Tab3 
            Call DisableCode()
            cmdSubPartIDCode.Visible = False
            tbIn.Visible = False
            cbIn.Visible = False
            intCurTab = 0
            stbDocInfo.SelectedIndex = intCurTab
            InitContent()
            ' FillInfo reads objCurPart, which is loaded above only for edit, view or copy. Copy
            ' mode reaches FillInfo through the bNew branch further down.
            If bNew = False Then
                FillInfo()
            End If

            If Define.g_ClientConfig.SjVer Then
                If bNew = False Then
                    If bEdit = True Then
                        Me.Text = ResourceComm.GetResourceInfoReplace("M_EditPart")
                        cmdProcess.Visible = True
                    Else
                        Me.Text = ResourceComm.GetResourceInfoReplace("M_ViewPart")
                        cmdProcess.Visible = False
                    End If
                Else
                    Me.Text = ResourceComm.GetResourceInfoReplace("C_FdLL")
                    cmdProcess.Visible = True
                End If
            End If

            ' A partIdSet of "2" or "3" makes a new part take an ordinal code when its folder has
            ' no InitializeCode.
            partIdSet = BrlCommFunc.GetUserOption("system", "system", "PartIdSet")
            If bNew Then
                colNewpart = New Collection
                ' Copy mode hides file, document and save buttons, then shows the copy-structure
                ' checkbox and the target-folder frame. ResizeControl then makes room for that
                ' frame.
                If IsCopyPart Then
                    cmdFindFile.Visible = False
                    cmdDoc.Visible = False
                    cmdSave.Visible = False
                    IsCopyCheckBox.Visible = True
                    fraFolder.Visible = True
                    ResizeControl()
                    FillInfo()
                    FolderTree1.Tag = FolderId
                    FolderTree1.Text = CopyPartCatalog
                Else
                    fd = New PDMFolder
                    Dim code As String = fd.GetFolderPropValue("InitializeCode", FolderId)

                    ' A non-empty InitializeCode on the folder is the seed for the new part code
                    ' and takes precedence over the partIdSet option.
                    If code <> "" Then
                        txtPartId.Text = CounterCommFunc.GeneratePartNewCode(code)
                    Else
                        If partIdSet = "2" Or partIdSet = "3" Then
                            txtPartId.Text = OrdinalCode.GetCode("3")
                        End If
                    End If
                End If
            End If
        Catch
            ' Any exception skips the rest of the load; the message is shown and bCan is set.
            MsgBox(ResourceComm.GetResourceInfoReplace("M_SysErrNotCrePart"), MsgBoxStyle.Information)
            bCan = True
        End Try
    End Sub

    Private Sub InitText()
        '初始化表格内所有空间的文本
        cmdImport2.Text = ResourceComm.GetResourceInfo("C_confirm")
        cmdInsert.Text = ResourceComm.GetResourceInfo("C_InsertTableOption")
        cmdDeleteItem.Text = ResourceComm.GetResourceInfo("C_DeleteTableOption")
        cmdAddItem.Text = ResourceComm.GetResourceInfo("C_AddTableOption")
        cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        ChkPartInfo.Text = ResourceComm.GetResourceInfoReplace("C_ClosePartInforTip")
        ' The "(&C)" style suffixes make the following letter an Alt-key shortcut on the button.
        cmdExit.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        cmdImport.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        cmdFindFile.Text = ResourceComm.GetResourceInfo("C_ExtractInfor") + "(&O)"
        fraExtAttr.Text = ResourceComm.GetResourceInfoReplace("C_PartExtendPro")
        fraBaseAttr.Text = ResourceComm.GetResourceInfoReplace("C_PartBasePro")
        Label2.Text = ResourceComm.GetResourceInfoReplace("C_partid") + "："
        Label1.Text = ResourceComm.GetResourceInfoReplace("C_partClassify") + "："
        Label3.Text = ResourceComm.GetResourceInfoReplace("C_LName") + "："
        cmdDoc.Text = ResourceComm.GetResourceInfo("C_corrimgdoc") + "(&U)"
        cmdSave.Text = ResourceComm.GetResourceInfo("C_save") + "(&S)"
        cmdProcess.Text = ResourceComm.GetResourceInfo("C_CreateCraftInfor") + "(&G)"
        TabPage1.Text = ResourceComm.GetResourceInfoReplace("C_PartBaseInfor")
        fraFolder.Text = ResourceComm.GetResourceInfoReplace("C_DataDirSele")
        Label4.Text = ResourceComm.GetResourceInfo("C_CopyTo") + "："
        IsCopyCheckBox.Text = ResourceComm.GetResourceInfo("C_CopyStru")
        TabPage2.Text = ResourceComm.GetResourceInfo("C_PartAssemInfor")
        Me.Text = ResourceComm.GetResourceInfoReplace("C_FdLL")
    End Sub

    Private Sub SetCtlEnabled()
        ' All editing controls follow bEdit, while cmdImport and cmdImport2 stay visible in every
        ' mode.
        tbDocuName.Enabled = bEdit
        cmdImport.Enabled = bEdit
        cmdCancel.Visible = bEdit
        cmdImport.Visible = True
        cmdImport2.Visible = True
        cmdSave.Visible = bEdit
        cmdAddItem.Visible = bEdit
        cmdDeleteItem.Visible = bEdit
        cmdInsert.Visible = bEdit
    End Sub

    Private Sub FillInfo()
        Dim intLoop As Integer
        Dim strTmp As String
        Dim strNewCode As String

        txtPartId.Text = objCurPart.GetValue("EvvovoObjectId").ToString
        tbDocuName.Text = objCurPart.GetValue("name").ToString

        '填充EXTERS
        fgdDocuExtraType.Col = 1
        ' Row intLoop holds the value of colAttr.Item(intLoop). This assumes InitFgAttr created
        ' exactly one grid row per colAttr entry.
        For intLoop = 1 To fgdDocuExtraType.Rows - 1
            fgdDocuExtraType.Row = intLoop
            fgdDocuExtraType.Text = Trim(objCurPart.GetValue(CType(colAttr.Item(intLoop), ClassProperty).Name).ToString)
        Next
        ''设置零件类别
        strTmp = objCurPart.GetValue("type").ToString

        Dim typeIndex As Integer
        For typeIndex = 0 To cboType.Items.Count - 1
            ' An empty stored type selects the blank item. Otherwise the first item containing the
            ' type text, ignoring case, is selected; for example, "bolt" matches "Bolt-M8" if no
            ' earlier item contains it.
            If (strTmp = "" And GetItemString(cboType, typeIndex) = strTmp) Or _
                (strTmp <> "" And InStr(1, GetItemString(cboType, typeIndex), strTmp, vbTextCompare) > 0) Then
                cboType.SelectedIndex = typeIndex
                Exit For
            End If
        Next

        ' The part code is editable only when editing version 1.
        If bEdit And partVersion = 1 Then

            txtPartId.Enabled = True
        Else
            txtPartId.Enabled = False
        End If
        '复制新零件时新零件编码是自动生成的
        If IsCopyPart Then
            ' A copy gets a code generated from the current code, or keeps the current code when
            ' the generator returns empty. In both cases the field is left editable.
            strNewCode = CounterCommFunc.GeneratePartNewCode(txtPartId.Text)
            If strNewCode = "" Then
                strNewCode = txtPartId.Text
            End If
            txtPartId.Text = strNewCode
            txtPartId.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the BOM grid header. Column i shows the alias of the i-th BOM property; colName(i, 0)
    ''' holds its field name, with "num" stored as "number", and colName(i, 1) holds its default.
    ''' </summary>
    Private Sub InitContent()
        '取得FdBom的属性名
        Dim col As Collection
        Dim intLoop As Integer
        Dim str As String
        '取得属性名
        col = PartCommFunc.GetBomProperty()

        '清空以前的列
        fgdDocContents.Rows = 1
        fgdDocContents.Row = 0

        ReDim colName(col.Count, 1)
        For intLoop = 1 To col.Count

            fgdDocContents.Cols = intLoop + 1
            fgdDocContents.Col = intLoop

            fgdDocContents.Text = CType(col.Item(intLoop), ClassProperty).PdmAlias
            If CType(col.Item(intLoop), ClassProperty).Name = "num" Then
                colName(intLoop, 0) = "number"
            Else
                colName(intLoop, 0) = CType(col.Item(intLoop), ClassProperty).Name
            End If
            If Not CType(col.Item(intLoop), ClassProperty).DefaultValue = "" Then
                '取得所有属性的默认值，若没有默认值，则不赋值
                str = Replace(Trim(CType(col.Item(intLoop), ClassProperty).DefaultValue), "，", ",")
                If InStr(str, ",") > 0 Then
                    colName(intLoop, 1) = Strings.Left(str, InStr(str, ",") - 1)
                End If
            End If
        Next
    End Sub

    Private Sub ResizeControl()
        '重新调整控件位置和大小
        On Error Resume Next
        ' The tab control is hidden while its children move and shown again at the end.
        stbDocInfo.Visible = False
        ' The argument order of SetControlSize is top, left, width, height.
        SetControlSize(stbDocInfo, 4, 4, Me.Width - 16, Me.Height - 50)
        SetControlSize(fraBaseAttr, 10, 7, fraBaseAttr.Width, 74)
        '当是复制时
        If IsCopyPart Then
            ' In copy mode the extra-attribute frame is 40 pixels shorter, leaving space for the
            ' folder frame placed below it.
            SetControlSize(fraExtAttr, fraBaseAttr.Top + fraBaseAttr.Height + 7, (fraBaseAttr.Left), fraBaseAttr.Width, stbDocInfo.Height - fraBaseAttr.Height - 120)
        Else
            SetControlSize(fraExtAttr, fraBaseAttr.Top + fraBaseAttr.Height + 7, (fraBaseAttr.Left), fraBaseAttr.Width, stbDocInfo.Height - fraBaseAttr.Height - 80)
        End If
        SetControlSize(fraFolder, fraExtAttr.Top + fraExtAttr.Height + 7, (fraBaseAttr.Left), fraBaseAttr.Width, 44)
        FolderTree1.Width = fraFolder.Width - 70
        SetControlSize(cmdFindFile, stbDocInfo.Height - 50, fraExtAttr.Left, 80, 25)

        SetControlSize(cmdDoc, stbDocInfo.Height - 50, cmdFindFile.Left + cmdFindFile.Width + 7, 80, 25)
        SetControlSize(cmdProcess, stbDocInfo.Height - 50, cmdDoc.Left + cmdDoc.Width + 7, 100, 25)
        ' Bottom buttons are placed right to left: cmdExit at the frame's right edge, then
        ' cmdImport and cmdSave each 11 pixels to the left of the previous one.
        SetControlSize(cmdExit, stbDocInfo.Height - 50, fraExtAttr.Left + fraExtAttr.Width - cmdExit.Width, 73, 25)
        SetControlSize(cmdImport, stbDocInfo.Height - 50, cmdExit.Left - cmdImport.Width - 11, 73, 25)
        SetControlSize(cmdSave, stbDocInfo.Height - 50, cmdImport.Left - cmdSave.Width - 11, 73, 25)


        '设置复选框位置
        IsCopyCheckBox.Left = cmdFindFile.Left + 2
        IsCopyCheckBox.Top = cmdFindFile.Top + 2

        fgdDocContents.Height = stbDocInfo.Height - 80
        fgdDocContents.Width = stbDocInfo.Width - 15
        cmdAddItem.Top = cmdImport.Top
        cmdInsert.Top = cmdAddItem.Top
        cmdDeleteItem.Top = cmdAddItem.Top
        ChkPartInfo.Left = fgdDocContents.Left + fgdDocContents.Width - ChkPartInfo.Width
        cmdCancel.Top = cmdAddItem.Top
        cmdCancel.Left = fgdDocContents.Left + fgdDocContents.Width - cmdCancel.Width - 10
        cmdImport2.Top = cmdAddItem.Top
        cmdImport2.Left = cmdCancel.Left - cmdImport2.Width - 11

        ' The progress bar sits directly under the tab control and matches its width.
        With pgbImport
            .Left = stbDocInfo.Left
            .Top = stbDocInfo.Top + stbDocInfo.Height
            .Width = stbDocInfo.Width

        End With
        stbDocInfo.Visible = True

    End Sub

    Public Sub SetControlSize(ByRef ctrl As System.Windows.Forms.Control, ByRef iTop As Integer, ByRef iLeft As Integer, ByRef iWidth As Integer, ByRef iHeight As Integer)
        ' Any negative value skips the whole call, so the control keeps its old bounds.
        If iTop < 0 Or iLeft < 0 Or iWidth < 0 Or iHeight < 0 Then Exit Sub
        ' Only X and Y are applied here; width and height are set separately afterwards.
        ctrl.SetBounds(iLeft, iTop, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        ctrl.Width = iWidth
        ctrl.Height = iHeight
    End Sub

    Private Sub frmCreatePart_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Every resize, including the one inside copy-mode loading, redoes the full layout.
        Call ResizeControl()
    End Sub
#End Region

    Private Sub DisableCode()
        ' Only enables the code field for new parts and never disables it; other modes rely on
        ' FillInfo to set it.
        If bNew Then
            txtPartId.Enabled = True
        End If
    End Sub

End Class
