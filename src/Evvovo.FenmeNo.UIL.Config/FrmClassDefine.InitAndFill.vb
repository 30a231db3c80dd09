' Lays out and fills a class-definition form for one of six class kinds (doc, prd, prdsub, prj,
' tsk, ass, view), in either add-new or modify mode. InitText sets every caption, icon and toolbar
' image from ResourceComm lookups. InitControls then switches on classType to remove tab pages,
' hide, relabel or lock controls and load combo lists, and FillClassInfo dispatches to a per-kind
' fill routine that copies stored values into those controls. All methods read shared form-level
' fields: classType, Operate, classId, className, prdSubRemark and superDocId. InitControls must
' run before FillDocInfo, because FillDocInfo selects cboDocType and CboFtp entries by index or
' name that InitControls adds.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.SystemParameter

Partial Public Class FrmClassDefine
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
#Region "初始化资源"
    ''' <summary>
    ''' Every caption comes from a keyed resource lookup, and many are built by joining two or three
    ''' keyed fragments, so a caption's final wording depends on how those fragments read together
    ''' in the active language.
    ''' </summary>
    Private Sub InitText()
        '=====toobar
        ToolStripButtonConfig.Text = ResourceComm.GetResourceInfo("C_typeShow")
        ToolStripButtonNewDoc.Text = ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfoReplace("C_tuType")
        ToolStripButtonDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ' Renames the key of the image at index 2 to a resource string plus ".jpg"; any lookup of
        ' that image by key must use this same composed name, and the list must already hold at
        ' least three images.
        ImageList1.Images.SetKeyName(2, ResourceComm.GetResourceInfo("l") & ".jpg")

        '==contextMenuStrip1 -- document
        TsmiNewDocType.Text = ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfoReplace("C_tuType")
        TsmiFormPage.Text = ResourceComm.GetResourceInfo("C_formPropageSet")
        TsmiFormAttrGroup.Text = ResourceComm.GetResourceInfo("C_formProgroSet")
        TsmiDelete.Text = ResourceComm.GetResourceInfo("C_delete")
        TsmiOpen.Text = ResourceComm.GetResourceInfo("C_open")
        '==ContextMenuStripAttr
        ToolStripMenuItemAttrOpen.Text = ResourceComm.GetResourceInfo("C_lookover")
        ToolStripMenuItemAttrAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemAttrModify.Text = ResourceComm.GetResourceInfo("C_update")
        ToolStripMenuItemAttrDel.Text = ResourceComm.GetResourceInfo("C_delete")
        '==ContextMenuStripClass
        ToolStripMenuItemNewPartClass.Text = ResourceComm.GetResourceInfo("C_New") & ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_classify")
        ToolStripMenuItemDelPartClass.Text = ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_classify")

        '>page1:class
        TabPageClass.Text = ResourceComm.GetResourceInfo("M_class")
        GBStorage.Text = ResourceComm.GetResourceInfo("C_CdlFilestore")
        RBFtp.Text = ResourceComm.GetResourceInfo("C_ftpStored")
        RBDatabase.Text = ResourceComm.GetResourceInfo("C_dbStored")
        cmdApply.Text = ResourceComm.GetResourceInfo("C_application")
        'Page1 Doc
        frmDoc.Text = ResourceComm.GetResourceInfo("C_baseProperty")
        Label5.Text = ResourceComm.GetResourceInfo("C_produSoft") & ":"
        Label4.Text = ResourceComm.GetResourceInfo("C_counterRel") & ":"
        chkTemplete.Text = ResourceComm.GetResourceInfoReplace("C_tuTemplate")
        chkSW.Text = ResourceComm.GetResourceInfo("C_tdData")
        lbRemark.Text = "      " & ResourceComm.GetResourceInfo("C_type") & ":"
        lbName.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("C_name") & ":"
        lbId.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("C_logo") & ":"

        '>page-ass
        TabPageAssociate.Text = ResourceComm.GetResourceInfo("M_class") & ResourceComm.GetResourceInfo("C_relevance")
        cmdAssApply.Text = ResourceComm.GetResourceInfo("C_application")
        Frame5.Text = ResourceComm.GetResourceInfo("C_baseProperty")
        lbRclass.Text = ResourceComm.GetResourceInfo("C_rightClalogo") & ":"
        lbLClass.Text = ResourceComm.GetResourceInfo("C_leftClalogo") & ":"
        lbAssId.Text = ResourceComm.GetResourceInfo("C_relevance") & ResourceComm.GetResourceInfo("C_logo") & ":"
        lbAssName.Text = ResourceComm.GetResourceInfo("C_relevance") & ResourceComm.GetResourceInfo("C_name") & ":"
        TabPageAssociateAttr.Text = ResourceComm.GetResourceInfo("M_classProRel")
        cmdAssAttrApply.Text = ResourceComm.GetResourceInfo("C_application")
        GroupBox1.Text = ResourceComm.GetResourceInfo("C_proReleDef")
        ColumnUserName.HeaderText = ResourceComm.GetResourceInfo("C_rightclavalue")
        ColumnSystemName.HeaderText = ResourceComm.GetResourceInfo("C_leftclapro")

        '>tabClassProp
        TabPageClassProp.Text = ResourceComm.GetResourceInfo("M_class") & ResourceComm.GetResourceInfo("C_property")

        '>templete
        TabPageTemplate.Text = ResourceComm.GetResourceInfoReplace("C_tuTemplate")
        cmdTemApply.Text = ResourceComm.GetResourceInfo("C_application")
        cmdTemDown.Text = ResourceComm.GetResourceInfo("C_download")
        cmdTemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        cmdTemAdd.Text = ResourceComm.GetResourceInfo("C_add")
        GBTemplete.Text = ResourceComm.GetResourceInfoReplace("C_tuTemplate")

        '>catch
        TabPageCatch.Text = ResourceComm.GetResourceInfoReplace("C_textract")
        chkDefault.Text = ResourceComm.GetResourceInfo("C_default") & ResourceComm.GetResourceInfo("C_template")
        cmdCatchSel.Text = ResourceComm.GetResourceInfo("C_choose") & ResourceComm.GetResourceInfo("C_template")
        cmdCatchDown.Text = ResourceComm.GetResourceInfo("C_download") & ResourceComm.GetResourceInfo("C_template")
        cmdCatchDel.Text = ResourceComm.GetResourceInfo("C_delete") & ResourceComm.GetResourceInfo("C_template")
        cmdCatchApply.Text = ResourceComm.GetResourceInfo("C_application")
        frmCatch.Text = ResourceComm.GetResourceInfo("C_currDocSet")
        DataGridViewTextBoxColumn1.HeaderText = ResourceComm.GetResourceInfo("C_user") & ResourceComm.GetResourceInfo("C_name")
        Column1.HeaderText = ResourceComm.GetResourceInfo("C_sysName")
        Command8.Text = ResourceComm.GetResourceInfo("C_choose") & ResourceComm.GetResourceInfo("C_template")
        lbMX.Text = ResourceComm.GetResourceInfo("C_listExtract") & ":"
        lbBT.Text = ResourceComm.GetResourceInfo("C_titleExtract") & ":"
        DataGridViewTextBoxColumn2.HeaderText = ResourceComm.GetResourceInfo("C_user") & ResourceComm.GetResourceInfo("C_name")
        ' The two system-name columns differ only by the "t" or "l" fragment appended in
        ' parentheses.
        DataGridViewComboBoxColumn1.HeaderText = ResourceComm.GetResourceInfo("C_sysName") & "(" & ResourceComm.GetResourceInfo("t") & ")"
        Column2.HeaderText = ResourceComm.GetResourceInfo("C_sysName") & "(" & ResourceComm.GetResourceInfo("l") & ")"

        '=====form
        Me.Text = ResourceComm.GetResourceInfo("T_classDefine")
        ' The window icon and the four toolbar images are also fetched by resource key rather than
        ' from the designer.
        Me.Icon = ResourceComm.GetResourceICO("ICO_SYSTEM")
        '===========toolbar
        ToolStripButtonConfig.Image = ResourceComm.GetResourceImage("ICO_ModelingTool")
        ToolStripButtonNewDoc.Image = ResourceComm.GetResourceImage("ICO_NewFold")
        ToolStripButtonDel.Image = ResourceComm.GetResourceImage("ICO_Delete")
        ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
#End Region

#Region "页面处理"
    '---功能：清空页面
    Private Sub EmptyControls()
        ' Only rows are cleared; the grids' column definitions stay in place.
        DGDoc.Rows.Clear()
        DGPart.Rows.Clear()
        ' Column2 is appended as a third column only when DGDoc has exactly two, so calling this
        ' method repeatedly adds it at most once; column 1 is then set to width 125.
        If DGDoc.Columns.Count = 2 Then
            DGDoc.Columns.Add(Column2)
            DGDoc.Columns(1).Width = 125
        End If

        ' For a new class the identity fields and storage choice are unlocked and reset to
        ' defaults: general type, no counter or software, database storage.
        If Operate = OpType.AddNew Then
            txtId.Enabled = True
            txtName.Enabled = True
            cboDocType.Enabled = True
            chkSW.Enabled = True
            chkProcess.Enabled = True
            chkProcess.Visible = True
            ' The template checkbox stays disabled on a new class, while the process checkbox is
            ' both enabled and shown.
            chkTemplete.Enabled = False
            CboFtp.Enabled = False
            cmdApply.Enabled = True
            GBStorage.Enabled = True

            txtId.Text = ""
            txtName.Text = ""
            ' This text matches item 0 that InitControls adds to cboDocType for the doc kind.
            cboDocType.Text = ResourceComm.GetResourceInfo("C_generTu")
            CboCounter.txtCounter.Text = ""
            CboCreateSoft.Text = ""
            CboFtp.Text = ""
            chkSW.Checked = False
            RBFtp.Checked = False
            RBDatabase.Checked = True

            ' A new class shows no extraction, template or class-property pages; the modify branch
            ' puts them back.
            TabControl.TabPages.Remove(TabPageCatch)
            TabControl.TabPages.Remove(TabPageTemplate)
            TabControl.TabPages.Remove(TabPageClassProp)
        Else
            ' In modify mode (or any mode other than AddNew) the id, type, process, 3D-data and
            ' storage controls stay locked, and txtName keeps whatever state it already had.
            txtId.Enabled = False
            cboDocType.Enabled = False
            chkProcess.Enabled = False
            chkSW.Enabled = False
            GBStorage.Enabled = False
            ' ClassProp and Template are re-added as a pair, guarded only by the ClassProp check.
            ' Catch has its own check because FillDocInfo can remove it alone for form types.
            ' Added pages go to the end of the tab strip, so after a round trip their order can
            ' differ from the designer order.
            If Not TabControl.TabPages.Contains(TabPageClassProp) Then
                TabControl.TabPages.Add(TabPageClassProp)
                TabControl.TabPages.Add(TabPageTemplate)
            End If
            If Not TabControl.TabPages.Contains(TabPageCatch) Then
                TabControl.TabPages.Add(TabPageCatch)
            End If
        End If
    End Sub

    '---功能：初始化页面控件
    Private Sub InitControls()
        ' Each case removes the tab pages that do not apply to that kind and relabels the id and
        ' name fields; a classType matching no case leaves the form unchanged.
        Select Case classType
            Case "doc"
                ' The doc kind starts on the first tab with remark hidden and identity fields
                ' locked; EmptyControls unlocks them again in add-new mode.
                TabControl.SelectedIndex = 0
                txtRemark.Visible = False
                GBStorage.Visible = True
                lbId.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("C_logo") & ":"
                lbName.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("C_name") & ":"
                Me.Text = ResourceComm.GetResourceInfoReplace("T_tuTypeDefine")

                txtId.Enabled = False
                cboDocType.Enabled = False
                chkSW.Enabled = False
                GBStorage.Enabled = False

                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)

                ' cboDocType gets the general type at index 0 and, only when forms are enabled,
                ' the form type at index 1; FillDocInfo relies on these positions when it sets
                ' SelectedIndex.
                cboDocType.Items.Add(ResourceComm.GetResourceInfo("C_generTu"))
                If Define.g_FunctionConfig.HasForm = True Then
                    cboDocType.Items.Add(ResourceComm.GetResourceInfo("C_form"))
                End If
                cboDocType.SelectedIndex = 0
                ' The blank first entry makes index 0 mean no FTP server, which FillDocInfo
                ' selects when storage is the database; the server names that follow are what
                ' FillDocInfo matches the stored default against.
                CboFtp.Items.Add("")
                If Not Define.g_FtpServers Is Nothing Then
                    For Each _ftp As FtpServer In Define.g_FtpServers
                        CboFtp.Items.Add(_ftp.name)
                    Next
                End If
                ' With the security feature on, the storage group is hidden completely, not just
                ' disabled.
                If Define.g_FunctionConfig.HasSecurity = True Then GBStorage.Visible = False

                '--默认提前进程软件（后面根据用户选择再重新决定是否显示）
                Dim softNames As Collection = BrlCommFunc.GetIntegratedSoft()
                CboCreateSoft.Items.Add("")
                For i As Integer = 1 To softNames.Count
                    CboCreateSoft.Items.Add(softNames.Item(i))
                Next

            ' The product kind hides the remark, document type, 3D-data, template and counter
            ' controls and moves the apply button to Top 220; only in modify mode is the id
            ' locked.
            Case "prd"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)
                lbRemark.Visible = False
                txtRemark.Visible = False
                cboDocType.Visible = False
                chkSW.Visible = False
                chkTemplete.Visible = False
                CboCounter.Visible = False
                Label4.Visible = False
                cmdApply.Top = 220

                lbId.Text = ResourceComm.GetResourceInfo("C_produBclass") & ResourceComm.GetResourceInfo("C_logo") & ":"
                lbName.Text = ResourceComm.GetResourceInfo("C_produBclass") & ResourceComm.GetResourceInfo("C_name") & ":"
                Me.Text = ResourceComm.GetResourceInfo("C_produBclass") & ResourceComm.GetResourceInfo("C_define") & ":"

                If Operate = OpType.Modify Then
                    txtId.Enabled = False
                ElseIf Operate = OpType.AddNew Then
                End If

            ' For product subclasses the id is always locked, and the name is editable only when
            ' adding; the remark label is reused for the note.
            Case "prdsub"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)

                lbRemark.Text = ResourceComm.GetResourceInfo("C_note")
                cboDocType.Visible = False
                chkSW.Visible = False
                chkTemplete.Visible = False
                CboCounter.Visible = False
                Label4.Visible = False
                cmdApply.Top = 220

                lbId.Text = ResourceComm.GetResourceInfo("C_produBclass") & ResourceComm.GetResourceInfo("C_name") & ":"
                lbName.Text = ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("M_subClass") & ResourceComm.GetResourceInfo("C_name") & ":"
                Me.Text = ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("M_subClass") & ResourceComm.GetResourceInfo("C_define") & ":"

                txtId.Enabled = False
                If Operate = OpType.Modify Then
                    txtName.Enabled = (False)
                ElseIf Operate = OpType.AddNew Then
                    txtName.Enabled = (True)
                End If

            ' Project and task kinds also drop the class page itself, leaving the pages not
            ' removed here, such as the class-property page that FillClassAttr fills.
            Case "prj"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)
                TabControl.TabPages.Remove(TabPageClass)
                Me.Text = ResourceComm.GetResourceInfo("T_projectDef")
            Case "tsk"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)
                TabControl.TabPages.Remove(TabPageClass)
                Me.Text = ResourceComm.GetResourceInfo("C_taskDef")
            ' The association kind keeps both association pages. In modify mode the id and both
            ' class picker buttons are locked or hidden, so the left and right classes cannot
            ' change. In add-new mode the property-mapping page is removed, and FillClassInfo
            ' calls InitTvObj instead of building the mapping grid.
            Case "ass"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageClass)
                Me.Text = ResourceComm.GetResourceInfo("C_relatDef")

                If Operate = OpType.Modify Then
                    txtAssId.Enabled = False
                    cmdLClass.Visible = False
                    cmdRClass.Visible = False
                ElseIf Operate = OpType.AddNew Then
                    TabControl.TabPages.Remove(TabPageAssociateAttr)
                End If
            ' The view kind hides the name field entirely, so only id and note are shown.
            Case "view"
                TabControl.TabPages.Remove(TabPageCatch)
                TabControl.TabPages.Remove(TabPageTemplate)
                TabControl.TabPages.Remove(TabPageAssociateAttr)
                TabControl.TabPages.Remove(TabPageAssociate)

                lbRemark.Text = ResourceComm.GetResourceInfo("C_note")
                cboDocType.Visible = False
                chkSW.Visible = False
                chkTemplete.Visible = False
                cmdApply.Top = 220
                lbName.Visible = False
                txtName.Visible = False
                lbId.Text = ResourceComm.GetResourceInfo("M_view") & ResourceComm.GetResourceInfo("C_name") & ":"
                Me.Text = ResourceComm.GetResourceInfo("M_view") & ResourceComm.GetResourceInfo("C_define") & ":"
                ' Renames whichever page is first after the removals above.
                TabControl.TabPages.Item(0).Text = ResourceComm.GetResourceInfo("C_viewClass")

                If Operate = OpType.Modify Then
                    txtId.Enabled = False
                End If

        End Select
    End Sub

    '---功能：填充各类信息
    Private Sub FillClassInfo()
        Select Case classType
            Case "doc"
                ' For a new doc type with no parent (superDocId empty) nothing is filled here, and
                ' the defaults set by EmptyControls remain.
                If Operate = OpType.Modify Then
                    FillDocInfo()
                ElseIf Operate = OpType.AddNew And superDocId <> "" Then
                    Dim _index As Integer
                    ' A child doc type inherits its parent's flags. Column 2 of the parent's row
                    ' is a bit set: bit 2 selects the document text, bit 64 selects form (only
                    ' when forms are enabled), and bit 16 ticks chkSW. For example, 18 (2+16)
                    ' gives the document text with chkSW checked; 64 with forms disabled leaves
                    ' the type text unchanged. Both controls are then locked.
                    _index = Define.g_DocType.GetSuperDocType(superDocId)

                    Dim _tempType As Integer
                    _tempType = CInt(Define.g_DocType.ColDocType(2, _index))
                    If (_tempType And 2) = 2 Then
                        cboDocType.Text = ResourceComm.GetResourceInfo("C_tuDoc")
                    ElseIf (_tempType And 64) = 64 AndAlso Define.g_FunctionConfig.HasForm = True Then
                        cboDocType.Text = ResourceComm.GetResourceInfo("C_form")
                    End If
                    cboDocType.Enabled = False
                    chkSW.Enabled = False
                    If (_tempType And 16) = 16 Then
                        chkSW.CheckState = CheckState.Checked
                    Else
                        chkSW.CheckState = CheckState.Unchecked
                    End If
                End If
            Case "prd"
                If Operate = OpType.Modify Then FillPrdInfo()
            Case "prdsub"
                ' Product subclasses are filled in both modes, from whatever classId, className
                ' and prdSubRemark hold.
                FillPrdSubInfo()
            Case "prj", "tsk"
                ' Project and task kinds load class attributes in every mode.
                FillClassAttr()
            Case "ass"
                If Operate = OpType.Modify Then
                    FillAssInfo()
                ElseIf Operate = OpType.AddNew Then
                    ' A new association builds its object tree instead of loading stored values.
                    InitTvObj()
                End If
            Case "view"
                If Operate = OpType.Modify Then
                    FillViewInfo()
                End If
        End Select
    End Sub

    '---文档
    Private Sub FillDocInfo()
        ' Reads the row for classId from ColDocType: column 1 is the name, 2 the property bits, 3
        ' the template type, 6 the default storage, 7 the creating software. The counter id comes
        ' from a separate lookup.
        Dim docTypeProper As Integer, docName As String, docCounterId As String
        Dim index As Integer, docTemplateType As String, createdSoft As String
        Dim docDefaultFtp As String
        index = Define.g_DocType.GetSuperDocType(classId)
        docName = Define.g_DocType.ColDocType(1, index)
        docTypeProper = CInt(Define.g_DocType.ColDocType(2, index))
        docTemplateType = Define.g_DocType.ColDocType(3, index)
        docDefaultFtp = Define.g_DocType.ColDocType(6, index)
        docCounterId = Define.g_DocType.GetCounterID(classId)
        createdSoft = Define.g_DocType.ColDocType(7, index)

        txtId.Text = classId
        txtName.Text = docName
        CboCounter.txtCounter.Text = docCounterId
        CboCreateSoft.Text = createdSoft
        ' Bit 2 wins over bit 64; a value of 66 therefore selects the general type and keeps the
        ' extraction page. Bit 64 alone removes that page even when forms are disabled, and in
        ' that case it leaves the selected index unchanged.
        If (docTypeProper And 2) = 2 Then
            cboDocType.SelectedIndex = 0
        ElseIf (docTypeProper And 64) = 64 Then
            If Define.g_FunctionConfig.HasForm = True Then cboDocType.SelectedIndex = 1
            TabControl.TabPages.Remove(TabPageCatch)
        End If

        ' A 3D-data type (bit 16) forces the default-template option off and disables it;
        ' otherwise the option is enabled but keeps its current check state.
        If (docTypeProper And 16) = 16 Then
            chkSW.CheckState = CheckState.Checked
            chkDefault.Checked = False
            chkDefault.Enabled = False
        Else
            chkSW.CheckState = CheckState.Unchecked
            chkDefault.Enabled = True
        End If
        ' A stored template type of "none" means no template; any other value, including empty,
        ' ticks the box.
        If docTemplateType = "none" Then
            chkTemplete.CheckState = CheckState.Unchecked
        Else : chkTemplete.CheckState = CheckState.Checked
        End If
        ' Bit 8 drives the process checkbox.
        If (docTypeProper And 8) = 8 Then
            chkProcess.CheckState = CheckState.Checked
        Else : chkProcess.CheckState = CheckState.Unchecked
        End If

        ' "pdmBinVault" marks database storage and selects the blank FTP entry. Any other value
        ' means FTP, but the server is shown only if its name is among the servers loaded by
        ' InitControls; otherwise the combo keeps its earlier text.
        If docDefaultFtp = "pdmBinVault" Then
            RBDatabase.Checked = True
            CboFtp.SelectedIndex = 0
        Else
            RBFtp.Checked = True
            If CboFtp.Items.Contains(docDefaultFtp) Then
                CboFtp.Text = docDefaultFtp
            End If
        End If

        ' Class attributes and extraction settings load only after the base fields are set.
        FillClassAttr()
        FillCatchInfo()

        ' If the template page is already selected, no tab change will occur, so its handler is
        ' called directly to load that page's content.
        If TabControl.SelectedTab.Name = "TabPageTemplate" Then
            TabControl_SelectedIndexChanged(TabControl, New EventArgs())
        End If
    End Sub

    '---产品
    Private Sub FillPrdInfo()
        ' Products show the id and name passed to the form, then their class attributes.
        txtId.Text = classId
        txtName.Text = className
        FillClassAttr()
    End Sub

    '---产品子类
    Private Sub FillPrdSubInfo()
        txtId.Text = classId
        txtName.Text = className
        ' For subclasses and views prdSubRemark carries the note; for associations it carries the
        ' two class ids.
        txtRemark.Text = prdSubRemark
    End Sub

    '---视图
    Private Sub FillViewInfo()
        txtId.Text = classId
        txtRemark.Text = prdSubRemark
    End Sub

    '---相关
    Private Sub FillAssInfo()
        txtAssId.Text = classId
        txtAssName.Text = className
        ' prdSubRemark holds "left<&&>right". For "A<&&>BC", InStr returns 2, Left takes 1
        ' character, giving "A", and Right takes 8-1-4=3 characters, giving "BC". If the marker is
        ' missing, InStr returns 0 and Strings.Left receives -1, which throws ArgumentException.
        Dim strLeftClass As String = Strings.Left(prdSubRemark, InStr(prdSubRemark, "<&&>") - 1)
        Dim strRightclass As String = Strings.Right(prdSubRemark, Len(prdSubRemark) - Len(strLeftClass) - 4)
        txtLClass.Text = BrlCommFunc.GetClassName(strLeftClass)
        ' Text shows each class's display name while Tag keeps the raw id; InitDGAss reads the ids
        ' from Tag, so these must be set first.
        txtLClass.Tag = strLeftClass
        txtRclass.Text = BrlCommFunc.GetClassName(strRightclass)
        txtRclass.Tag = strRightclass
        ' The grid rows and combo items must exist before FillAssAttr runs.
        InitDGAss()
        FillAssAttr()
        ' Only the "parttopart" association also loads class attributes.
        If classId = "parttopart" Then
            FillClassAttr()
        End If
    End Sub

    ''' <summary>
    ''' Builds the property-mapping grid. Each row is one property of the right class, shown as
    ''' alias(name), and column 1 is a dropdown of the left class's properties in the same format.
    ''' </summary>
    Private Sub InitDGAss()
        ' i starts at 0 and follows the row index, which matches the rows being added only when
        ' DGAss starts with no rows.
        Dim i As Integer
        '----------------右边关联属性赋值-------------------------------
        Dim cols As New ColProperties
        cols.ClsId = txtRclass.Tag.ToString
        cols.ClassprosInitialize()

        For Each col As ClassProperty In cols
            DGAss.Rows.Add()
            DGAss.Rows(i).Cells(0).Value = col.PdmAlias & "(" & col.Name & ")"
            i += 1
        Next

        ' Column 1 must be a combo-box column, or CType throws. Its Items list is shared by every
        ' row, so one list serves all rows.
        Dim _CboxColumn1 As DataGridViewComboBoxColumn = CType(DGAss.Columns(1), DataGridViewComboBoxColumn)
        ' The blank first entry lets a right-class property stay unmapped.
        _CboxColumn1.Items.Add("")

        Dim cols1 As New ColProperties
        cols1.ClsId = txtLClass.Tag.ToString
        cols1.ClassprosInitialize()
        For Each col As ClassProperty In cols1
            _CboxColumn1.Items.Add(col.PdmAlias & "(" & col.Name & ")")
        Next
    End Sub

#End Region

End Class
