' Lets the user view, create or edit a report type. The user picks the class it applies to, a
' template file and a summary condition, then moves property labels from the available list LAll
' into the ordered output list LNow and saves. InitCbClsId fills objCls, the list of class id and
' label arrays, and must run before GetClsId, InitDocListProp or CmbClsId_SelectedIndexChanged
' read it. With cross-class (TransType) checked, each LNow entry carries the class label in
' braces, as "Name{label}"; the add, delete, switch and save handlers parse that suffix. CmdOk
' joins LNow with "@@", passes it to ReportBrl.SaveReport and reports the result through
' IsAcceptable.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Common
Friend Class FrmReportView
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Label of the placeholder "blank field" entry, cached in Load; CmdAddAll, CmdDel and
    ''' CmdDelAll compare entries against it so placeholders are never moved back into LAll.
    ''' </summary>
    Private emptyArea As String
    ''' <summary>
    ''' Set True by CmdOk only when SaveReport returns an empty string; set False on a failed save
    ''' or on cancel.
    ''' </summary>
    Private m_IsAcceptable As Boolean
    ''' <summary>
    ''' Each item is an array whose index 0 is a class id and index 1 its display label; it is
    ''' 1-based like every VB Collection and is rebuilt by InitCbClsId.
    ''' </summary>
    Private objCls As Collection
    ''' <summary>
    ''' When True, class, summary, cross-class and report-flag controls are hidden in Load and CmdOk
    ''' saves an empty class id.
    ''' </summary>
    Private m_IsDocList As Boolean  '判断是否报表配置

    ''' <summary>
    ''' "view" makes CmdOk only close and makes CmbClsId_SelectedIndexChanged disable the move
    ''' buttons; "modify" and "new" become 1 and 0 for SaveReport, and any other value also leaves
    ''' 0.
    ''' </summary>
    Private m_strType As String   'view为查看 modify为修改 new为新建类型

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' IsInitializing lets FrmReportView_Resize skip ResizeForm while InitializeComponent sets
        ' sizes.
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Friend Property StrType() As String
        Get
            Return m_strType
        End Get
        Set(ByVal Value As String)
            m_strType = Value
        End Set
    End Property

    Friend Property IsDocList() As Boolean
        Get
            Return m_IsDocList
        End Get
        Set(ByVal Value As Boolean)
            m_IsDocList = Value
        End Set
    End Property

    Friend Property IsAcceptable() As Boolean
        Get
            Return m_IsAcceptable
        End Get
        Set(ByVal Value As Boolean)
            m_IsAcceptable = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds objCls from the leaf document types and appends one more entry with id
    ''' "PartRevision" and the label from resource key "l", then shows each label in CmbClsId in the
    ''' same order, so combo index i matches objCls item i+1.
    ''' </summary>
    Friend Sub InitCbClsId()
        Dim lCount As Integer
        Dim arr(2) As String
        Try
            Me.CmbClsId.Items.Clear()
            objCls = New Collection
            ' Replaces the shared Define.g_DocType with a new initialised instance, so later
            ' readers of Define.g_DocType see this object.
            Define.g_DocType = New Evvovo.FenmeNo.DEL.Document.DocType
            Define.g_DocType.InitDoctype()
            objCls = Define.g_DocType.GetLeafDocType()
            ' arr(2) has three slots, indices 0 to 2: id, label and a third value.
            arr(0) = "PartRevision"
            arr(1) = ResourceComm.GetResourceInfo("l")
            arr(2) = "PartMaster"
            objCls.Add(arr)
            For lCount = 1 To objCls.Count
                CmbClsId.Items.Add(CType(objCls.Item(lCount), Array).GetValue(1))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, 16)
        End Try
    End Sub
    ''' <summary>
    ''' Maps a display label back to its class id by a linear scan of objCls against the trimmed
    ''' label. The first match wins, so a duplicated label resolves to its earliest entry; returns
    ''' "" when no label matches.
    ''' </summary>
    Private Function GetClsId(ByVal ClsName As String) As String
        Dim i As Integer
        For i = 1 To objCls.Count
            If ClsName = CType(objCls.Item(i), Array).GetValue(1).ToString.Trim Then
                GetClsId = CType(objCls.Item(i), Array).GetValue(0).ToString.Trim
                Exit Function
            End If
        Next i
        GetClsId = ""
    End Function
    '///--------------------------------------------------///
    '/// 功  能: 初始化模板文件下拉框                    ///
    '///--------------------------------------------------///
    Friend Sub InitCombodot()
        ' Fills CmbDot from GetAllReportDots, where each item is a Collection whose first element
        ' is a template name. When no templates exist the combo stays empty; otherwise a leading
        ' "" entry lets the user pick no template.
        Dim nCount As Integer
        Dim collCom As New Collection
        Try
            Me.CmbDot.Items.Clear()
            collCom = ReportParameter.ReportBrl.GetAllReportDots()
            If collCom.Count = 0 Then
                Exit Sub
            End If
            CmbDot.Items.Add("")
            For nCount = 1 To collCom.Count
                Me.CmbDot.Items.Add(CType(collCom.Item(nCount), Collection).Item(1).ToString.Trim)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    '///--------------------------------------------------///
    '/// 功  能: 初始化添加字段列表                      ///
    '///--------------------------------------------------///
    Friend Sub InitDocListProp(ByVal Lb As ListBox)
        ' Fills Lb with the alias of every property of every class in objCls, for the
        ' document-list form where no single class is chosen. Each "oid" property is skipped, each
        ' alias appears once, and the blank-field placeholder is appended last. With an empty
        ' objCls it sets objCls to Nothing and returns with Lb untouched.
        Dim strClsId As String = ""
        Dim strClsName As String = ""
        Dim i, j, x As Integer
        Dim collprop As Collection
        Dim tmparr1 As Collection
        Dim Cls As New ColProperties
        Dim strPropName As String = ""
        Dim strPropAlias As String = ""
        Dim strDocList() As String = New String(2) {}
        Try
            If objCls.Count = 0 Then
                objCls = Nothing
                Exit Sub
            End If
            Lb.Items.Clear()
            For i = 1 To objCls.Count
                strClsId = CType(objCls.Item(i), Array).GetValue(0).ToString.Trim
                strClsName = CType(objCls.Item(i), Array).GetValue(1).ToString.Trim
                ' Lower-casing makes this match the "PartRevision" entry that InitCbClsId appends.
                If LCase(strClsId) = "partrevision" Then
                    Continue For
                End If
                ' One ColProperties object is reused; setting ClsId and then calling
                ' ClassprosInitialize reloads it for this class before Cls.Count and Cls(j) are
                ' read.
                Cls.ClsId = strClsId
                Cls.ClassprosInitialize()
                collprop = New Collection
                For j = 1 To Cls.Count
                    ' Each tmparr1 holds the property name at 1 and its alias at 2; only the alias
                    ' is shown.
                    tmparr1 = New Collection
                    If Cls(j).Name = "oid" Then
                        Continue For
                    End If
                    tmparr1.Add(Cls(j).Name)
                    tmparr1.Add(Cls(j).PdmAlias)
                    collprop.Add(tmparr1)
                Next j
                ' A class whose only property is oid contributes nothing and is skipped.
                If collprop.Count = 0 Then
                    collprop = Nothing
                    Continue For
                End If
                For j = 1 To collprop.Count
                    ' Duplicate check scans Lb itself: if two classes both have alias "Name", the
                    ' second finds it and jumps to NextProp, so "Name" is listed once.
                    For x = 0 To Lb.Items.Count - 1
                        If Lb.Items(x).ToString.Trim = CType(collprop.Item(j), Collection).Item(2).ToString.Trim Then
                            GoTo NextProp
                        End If
                    Next x
                    Lb.Items.Add(CType(collprop.Item(j), Collection).Item(2).ToString.Trim)
NextProp:
                Next j
            Next i
            Lb.Items.Add(ResourceComm.GetResourceInfo("C_blankfield"))
        Catch ex As Exception
            MsgBox(ex.Message, 64)
        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbType with a leading "" and then the first element of each collection from
    ''' GetAllCollections; CmdOk saves the chosen text as the report's where value. Errors are not
    ''' caught here and reach the caller.
    ''' </summary>
    Friend Sub InitcbType()
        Dim collType As Collection
        Dim i As Integer
        collType = ReportParameter.ReportBrl.GetAllCollections()
        CmbType.Items.Clear()
        CmbType.Items.Add("")
        For i = 1 To collType.Count
            CmbType.Items.Add(CType(collType.Item(i), Collection).Item(1))
        Next
    End Sub

    ''' <summary>
    ''' Centres the form, applies captions and caches the placeholder label. For a document list it
    ''' hides the class-related controls and fills LAll from all classes unless the title equals the
    ''' update or copy report type resource, then lays out controls.
    ''' </summary>
    Private Sub FrmReportView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        InitText()
        ' Must be set before any add or delete handler runs, since they compare entries against
        ' it.
        emptyArea = ResourceComm.GetResourceInfo("C_blankfield")
        If IsDocList Then
            TransType.Visible = False
            LbObject.Visible = False
            LbCollection.Visible = False
            CmbType.Visible = False
            CmbClsId.Visible = False
            chkReport.Visible = False
            ' LAll is filled only when the title differs from both resource texts; And evaluates
            ' both comparisons.
            If Me.Text <> ResourceComm.GetResourceInfo("M_updreporttype") And Me.Text <> ResourceComm.GetResourceInfo("M_copyreporttype") Then
                Call InitDocListProp(LAll)
            End If
        End If
        ResizeForm()
    End Sub

    ''' <summary>
    ''' Each caption is a resource text; the "(&amp;V)", "(&amp;C)" and "(&amp;O)" suffixes make V,
    ''' C and O access keys, and the arrows show which way each button moves entries.
    ''' </summary>
    Private Sub InitText()
        '初始化语言
        Me.LbCollection.Text = ResourceComm.GetResourceInfo("C_summarycon") + "："
        Me.TransType.Text = ResourceComm.GetResourceInfo("C_crossclass")
        Me.LbObject.Text = ResourceComm.GetResourceInfo("C_appliobj") + "："
        Me.LbReportName.Text = ResourceComm.GetResourceInfo("C_reptypename") + "："
        Me.LbReportID.Text = ResourceComm.GetResourceInfo("C_reptypeid") + "："
        Me.LbDot.Text = ResourceComm.GetResourceInfo("C_templFile") + "："
        Me.LbRemark.Text = ResourceComm.GetResourceInfo("C_note") + "："

        Me.CmdView.Text = ResourceComm.GetResourceInfo("C_viewtemplate") + "(&V)"
        Me.CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Me.CmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"

        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("C_selprintopop")
        Me.CmdDelAll.Text = "<< " + ResourceComm.GetResourceInfo("C_alldel")
        Me.CmdDel.Text = "<" + ResourceComm.GetResourceInfo("C_delete")
        Me.CmdAdd.Text = "    " + ResourceComm.GetResourceInfo("C_add") + " > "
        Me.CmdAddAll.Text = ResourceComm.GetResourceInfo("C_alladd") + ">>"

        Me.LbOutPut.Text = ResourceComm.GetResourceInfo("C_opoptions") + "："
        Me.LbSelectable.Text = ResourceComm.GetResourceInfo("C_optional") + "："
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 查看模板文件对应的excel                 ///
    '///--------------------------------------------------///
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Requires a template name in CmbDot, copies that template to a local file with
        ' DocCommFunc.GetFileToLocal, and opens localDotName with PDMView.DocView, using the file
        ' type looked up as "EXCEL"/"createsoft" and this form's handle. A failed copy returns
        ' without a message.
        Dim strExcelDot As String
        Dim localDotName As String = ""
        Dim file As PDMGlobal.pdmfileType
        Try
            If Trim(CmbDot.Text) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_choonetemp"), 64)
                Exit Sub
            End If

            strExcelDot = Trim(CmbDot.Text)

            Dim bGotResult As Boolean = False

            bGotResult = DocCommFunc.GetFileToLocal(strExcelDot, localDotName)
            If Not bGotResult Then
                Exit Sub
            End If

            file = Define.g_FileType.GetFileType("EXCEL", "createsoft")
            Call PDMView.DocView(localDotName, file, , , Me.Handle.ToInt32)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 保存报表类型至数据库                    ///
    '///--------------------------------------------------///
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Validates and saves in this order: mode check, required fields, non-empty LNow,
        ' cross-class check, building the "@@" field string, weight and price property checks,
        ' then SaveReport. The form closes after the save attempt whether or not it succeeded;
        ' only an exception keeps it open.
        Dim repnamenow As Integer
        Dim i As Integer
        Dim repid, strClsid, reptypewhere As String
        Dim strPropcount As Integer
        Dim reptypename, reptypedot, reptypeext, reptyperemark, sPropareadot, sRet, strParameter As String
        Dim pos As Integer
        Dim bIsReport As Boolean
        Dim kk As Integer
        Dim strcls As String = ""
        Dim tmpcls As String = ""
        Dim bracePos As Integer
        Dim paramTransType As Integer
        Dim nmodify As Integer
        ' "view" closes without saving.
        Select Case StrType
            Case "view"
                Me.Close()
                Exit Sub
            Case "modify"
                nmodify = 1
            Case "new"
                nmodify = 0
        End Select

        Try
            If Not IsDocList Then
                ' For a class report both the id and the class must be filled; a document list
                ' needs only the id.
                If Trim(Me.TxtReportID.Text) = "" Or Trim(Me.CmbClsId.Text) = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_reptidandobjnotnull"), 64)
                    Exit Sub
                End If
            Else
                If Trim(Me.TxtReportID.Text) = "" Then
                    MsgBox(ResourceComm.GetResourceInfo("M_reptypeidnotnull"), 64)
                    Exit Sub
                End If
            End If

            If Me.LNow.Items.Count = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_selrepopfield"), 64)
                Exit Sub
            End If

            ' kk counts changes between consecutive class suffixes: "A{X}","B{X}" gives 1 and
            ' "A{X}","B{Y}","C{X}" gives 3. A count of 1 means every field comes from one class,
            ' so cross-class is unchecked and the save is refused.
            If Not IsDocList Then
                If Me.TransType.Checked Then
                    For i = 0 To Me.LNow.Items.Count - 1
                        bracePos = InStr(1, Me.LNow.Items.Item(i), "{")
                        ' For "Name{Part}", bracePos is 5 and Mid takes 10 - 5 - 1 = 4 characters
                        ' from position 6, giving "Part" without the closing brace.
                        strcls = Mid(Me.LNow.Items.Item(i), bracePos + 1, Len(Me.LNow.Items.Item(i)) - bracePos - 1)
                        If tmpcls <> Trim(strcls) Then
                            kk = kk + 1
                        End If
                        tmpcls = Trim(strcls)
                    Next i
                    If kk = 1 Then
                        Me.TransType.Checked = False
                        MsgBox("选中跨类但没有跨类选择字段,请重新选择", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
                ' Each entry is prefixed with "@@", so LNow "Name","Qty" gives "@@Name@@Qty",
                ' beginning with the separator.
                repnamenow = Me.LNow.Items.Count
                sPropareadot = ""
                For i = 0 To repnamenow - 1
                    sPropareadot = sPropareadot & "@@" & Me.LNow.Items.Item(i).ToString
                Next
            Else
                repnamenow = Me.LNow.Items.Count
                sPropareadot = ""
                For i = 0 To repnamenow - 1
                    sPropareadot = sPropareadot & "@@" & Me.LNow.Items.Item(i).ToString
                Next
            End If

            '保存时如果选择了重量或价格项,但零件没有相应字段,不存
            If (InStr(sPropareadot, "单重") > 0 Or InStr(sPropareadot, "总重") > 0 Or InStr(sPropareadot, "系统单重") > 0 Or InStr(sPropareadot, "系统总重") > 0) AndAlso Not BrlCommFunc.PropIsExists("partrevision", "weight") Then
                MsgBox("零件属性中没有<<重量-weight>>字段不能统计,如需统计请先添加!", MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The same substring test for the price labels, against the "price" property of
            ' partrevision.
            If (InStr(sPropareadot, "单价") > 0 Or InStr(sPropareadot, "总价") > 0 Or InStr(sPropareadot, "系统单价") > 0 Or InStr(sPropareadot, "系统总价") > 0) AndAlso Not BrlCommFunc.PropIsExists("partrevision", "price") Then
                MsgBox("零件属性中没有<<价格-price>>字段不能统计,如需统计请先添加!", MsgBoxStyle.Information)
                Exit Sub
            End If


            ' All values are trimmed; the class saved is the label shown in CmbClsId, not the id
            ' GetClsId would return.
            repid = Trim(Me.TxtReportID.Text)
            reptypename = Trim(Me.TxtReportName.Text)
            reptyperemark = Trim(Me.TxtRemark.Text)
            reptypedot = Trim(Me.CmbDot.Text)
            reptypewhere = Trim(Me.CmbType.Text)
            If Not IsDocList Then
                strClsid = Trim(Me.CmbClsId.Text)
            Else
                strClsid = ""
            End If
            If Me.TransType.Checked Then
                paramTransType = 1
            Else
                paramTransType = 0
            End If

            If Me.chkReport.Checked Then
                bIsReport = True
            Else
                bIsReport = False
            End If

            ' SaveReport signals success with an empty string; any other text is shown to the user
            ' as the failure reason.
            sRet = ReportParameter.ReportBrl.SaveReport(repid, reptypename, strClsid, sPropareadot, reptypedot, reptyperemark, nmodify, paramTransType, reptypewhere, bIsReport)

            If sRet = "" Then
                IsAcceptable = True


                MsgBox(ResourceComm.GetResourceInfo("M_repsavesucc"), MsgBoxStyle.Information)
                Me.Close()
            Else
                IsAcceptable = False
                MsgBox(ResourceComm.GetResourceInfo("M_repsavefail") & Chr(10) & ResourceComm.GetResourceInfo("M_ErrorReason") & sRet, MsgBoxStyle.Critical)
                Me.Close()
            End If

        Catch ex As Exception
            ' The exception text is followed by a resource hint about the report id or name
            ' length.
            MsgBox(ex.Message + ResourceComm.GetResourceInfo("M_checkrepidornamelong"), MsgBoxStyle.Information)
        End Try
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 取消保存                                ///
    '///--------------------------------------------------///
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Closes the form and reports no accepted change to the caller.
        Me.Close()
        IsAcceptable = False
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 添加一项                                ///
    '///--------------------------------------------------///
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' Moves the selected LAll entry to the end of LNow. The placeholder stays in LAll; instead
        ' a numbered copy is added, one above the highest number already used, at least 1.
        ' Example: LNow holds placeholder entries ending " 1" and " 3"; Val gives 1 and 3, kindex
        ' becomes 2 and 4, so the new entry ends " 4" (Str adds the leading space).
        Dim txtname As String = ""
        Dim keyselect As Integer
        Dim blanknum As Integer
        Dim index As Integer
        Dim kindex As Integer
        Try
            ' An empty LAll disables both add buttons.
            If Me.LAll.Items.Count = 0 Then
                Me.CmdAddAll.Enabled = False
                Me.CmdAdd.Enabled = False
                Exit Sub
            Else
                If Me.LAll.SelectedIndex = -1 Then
                    Exit Sub
                End If
            End If
            txtname = Me.LAll.SelectedItem.ToString
            index = Me.LAll.SelectedIndex

            If index < 0 Then
                Exit Sub
            End If

            If Me.LAll.Items.Item(index).ToString.Trim = ResourceComm.GetResourceInfo("C_blankfield") Then
                blanknum = 1
                For keyselect = 0 To Me.LNow.Items.Count - 1
                    If Mid(Me.LNow.Items.Item(keyselect).ToString, 1, Len(ResourceComm.GetResourceInfo("C_blankfield"))) = ResourceComm.GetResourceInfo("C_blankfield") Then
                        kindex = Val(Mid(Me.LNow.Items.Item(keyselect).ToString.Trim, Len(ResourceComm.GetResourceInfo("C_blankfield")) + 1)) + 1
                        If blanknum < kindex Then
                            blanknum = kindex
                        End If
                    End If
                Next keyselect
                Me.LNow.Items.Add(ResourceComm.GetResourceInfo("C_blankfield") & Str(blanknum))
                Me.LNow.SelectedIndex = 0
                Me.LAll.SelectedIndex = index
                Me.CmdDel.Enabled = True
                Me.CmdDelAll.Enabled = True
                ' VScroll1 spans 1 to Count+1, matching LNow_Click, which sets Value to
                ' SelectedIndex+1.
                Me.VScroll1.Maximum = Me.LNow.Items.Count + 1
                Me.VScroll1.Minimum = 1
            Else
                ' A real field leaves LAll; with cross-class checked it is stored as "Name{label}"
                ' using the current CmbClsId label.
                Me.LAll.Items.RemoveAt(index)
                If Not Me.TransType.Checked Then
                    Me.LNow.Items.Add(txtname)
                End If
                If Me.TransType.Checked Then
                    txtname = Trim(txtname) & "{" & Trim(Me.CmbClsId.Text) & "}"
                    Me.LNow.Items.Add(txtname)
                End If
                ' Selection stays at the same position, or moves to the previous entry when the
                ' last one was taken; an emptied LAll gives -1, which clears the selection.
                If index < Me.LAll.Items.Count Then
                    Me.LAll.SelectedIndex = index
                Else
                    Me.LAll.Refresh()
                    Me.LAll.SelectedIndex = index - 1
                End If
                ' LNow selection resets to the first entry, not the added one.
                Me.LNow.SelectedIndex = 0
                Me.CmdDel.Enabled = True
                Me.CmdDel.Enabled = True
                Me.CmdDelAll.Enabled = True
                Me.VScroll1.Enabled = True
                Me.VScroll1.Maximum = Me.LNow.Items.Count + 1
                Me.VScroll1.Minimum = 1
            End If

        Catch ex As Exception
            MsgBox(ex.Message, 64)
        End Try
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 添加全部                                ///
    '///--------------------------------------------------///
    Private Sub CmdAddAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddAll.Click
        ' Copies every LAll entry except the placeholder to the end of LNow in order, adding "
        ' {label}" in cross-class mode, then empties LAll and leaves only the placeholder. Entries
        ' already in LNow are kept.
        Dim i As Integer
        Dim txtName As String
        Try
            If Me.LAll.Items.Count = 0 Then
                Me.CmdAddAll.Enabled = False
                Me.CmdAdd.Enabled = False
                Exit Sub
            End If

            For i = 0 To Me.LAll.Items.Count - 1
                If CStr(Me.LAll.Items.Item(i)) <> Me.emptyArea Then

                    txtName = Me.LAll.Items.Item(i)
                    If Not Me.TransType.Checked Then
                        Me.LNow.Items.Add(txtName)
                    End If
                    If Me.TransType.Checked Then
                        txtName = Trim(txtName) & " {" & Trim(Me.CmbClsId.Text) & "}"
                        Me.LNow.Items.Add(txtName)
                    End If
                End If
            Next
            ' The For bound is fixed when the loop starts, so removing index 0 Count times empties
            ' the list.
            For i = 0 To Me.LAll.Items.Count - 1
                Me.LAll.Items.RemoveAt(0)
            Next
            Me.LAll.Items.Add(emptyArea)
            Me.CmdAdd.Enabled = True
            Me.CmdDel.Enabled = True
            Me.CmdDelAll.Enabled = True
            Me.VScroll1.Enabled = True
            Me.LAll.SelectedIndex = 0
            If Me.LNow.Items.Count > 0 Then Me.LNow.SelectedIndex = 0
            Me.VScroll1.Maximum = Me.LNow.Items.Count + 1
            Me.VScroll1.Minimum = 1
        Catch ex As Exception
            MsgBox(ex.Message, 64)
        End Try

    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 删除一项                                ///
    '///--------------------------------------------------///
    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        ' Removes the selected LNow entry and returns it to LAll unless it is a placeholder. In
        ' cross-class mode only an entry whose brace suffix equals the current CmbClsId label goes
        ' back, without its suffix; entries of other classes are just removed. LNow then selects
        ' its first entry.
        Dim j As Integer
        Dim StrClsId As String = ""
        Dim txtname As String
        Dim index As Integer
        Try
            If Me.LNow.Items.Count = 0 Then
                Me.CmdDel.Enabled = False
                Me.CmdDelAll.Enabled = False
                Me.VScroll1.Enabled = False
                Exit Sub
            End If

            txtname = Me.LNow.SelectedItem.ToString.Trim '获得属性项的名称
            index = Me.LNow.SelectedIndex      '获得属性项所在的标
            If Me.LNow.SelectedIndex <> -1 Then
                If Mid(CType(Me.LNow.Items(Me.LNow.SelectedIndex), String), 1, Len(Me.emptyArea)) <> Me.emptyArea Then
                    If Me.TransType.Checked Then
                        ' Example "Qty{Part}" (length 9): the brace is at j=4, the class is Mid
                        ' from 5 for 9-4-1=4 characters, "Part", and the name is Mid 1 to 3,
                        ' "Qty".
                        For j = 1 To Len(Me.LNow.Items(Me.LNow.SelectedIndex))
                            If Mid(CType(Me.LNow.Items(Me.LNow.SelectedIndex), String), j, 1) = "{" Then
                                StrClsId = Mid(Me.LNow.Items.Item(Me.LNow.SelectedIndex), j + 1, Len(Me.LNow.Items(Me.LNow.SelectedIndex)) - j - 1)
                                If StrClsId = Trim(Me.CmbClsId.Text) Then
                                    Me.LAll.Items.Add(Mid(Me.LNow.Items.Item(Me.LNow.SelectedIndex), 1, j - 1))
                                End If
                            End If
                        Next
                    Else
                        Me.LAll.Items.Add(Me.LNow.Items.Item(Me.LNow.SelectedIndex))
                    End If
                End If
                Me.LNow.Items.RemoveAt(Me.LNow.SelectedIndex) '从可供选择的数组中移去这个列
            End If
            If (index < Me.LNow.SelectedIndex) And (index <> -1) Then
                Me.LNow.SelectedIndex = index
            End If
            Me.CmdAddAll.Enabled = True
            Me.CmdAdd.Enabled = True
            If Me.LNow.Items.Count > 0 Then
                Me.LNow.SelectedIndex = 0
            End If
            Me.VScroll1.Maximum = Me.LNow.Items.Count + 1
            Me.VScroll1.Minimum = 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 删除全部                                ///
    '///--------------------------------------------------///
    Private Sub CmdDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelAll.Click
        ' Returns every non-placeholder LNow entry to LAll, applying the same class-suffix rule as
        ' CmdDel, then empties LNow and disables the delete buttons and the scroll bar.
        Dim j As Integer
        Dim i As Integer
        Dim StrClsId As String = ""
        Dim txtname As String = ""

        Try
            If Me.LNow.Items.Count = 0 Then
                Me.CmdDel.Enabled = False
                Me.CmdDelAll.Enabled = False
                Me.VScroll1.Enabled = False
                Exit Sub
            End If

            For i = 0 To Me.LNow.Items.Count - 1
                If Mid(Me.LNow.Items.Item(i).ToString.Trim, 1, Len(Me.emptyArea)) <> Me.emptyArea Then
                    If Me.TransType.Checked Then
                        ' Stops at the first brace so j marks where the name ends for the cut
                        ' below.
                        For j = 1 To Len(Me.LNow.Items(i))
                            If Mid(Me.LNow.Items(i).ToString.Trim, j, 1) = "{" Then
                                StrClsId = Mid(Me.LNow.Items(i).ToString.Trim, j + 1, Len(Me.LNow.Items.Item(i)) - j - 1)
                                Exit For
                            End If
                        Next
                        If StrClsId = Trim(Me.CmbClsId.Text) Then
                            Me.LAll.Items.Add(Mid(Me.LNow.Items(i).ToString.Trim, 1, j - 1))
                        End If
                    Else
                        Me.LAll.Items.Add(Me.LNow.Items(i).ToString.Trim)
                    End If
                End If
            Next

            For i = 0 To Me.LNow.Items.Count - 1
                Me.LNow.Items.RemoveAt(0)
            Next
            Me.CmdAddAll.Enabled = True
            Me.CmdAdd.Enabled = True
            Me.CmdDelAll.Enabled = False
            Me.CmdDel.Enabled = False
            Me.VScroll1.Enabled = False
            Me.VScroll1.Maximum = Me.LNow.Items.Count + 1
            Me.VScroll1.Minimum = 1
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 适用对象改变                            ///
    '///--------------------------------------------------///
    Private Sub CmbClsId_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbClsId.SelectedIndexChanged
        ' Resolves the chosen label to a class id, loads its attributes (name at 1, label at 2)
        ' and rebuilds LAll without id and oid. For the label from resource key "l" it adds fixed
        ' computed columns and "parttopart" relation attributes, then the placeholder. Without
        ' cross-class, LNow is cleared; with it, fields already chosen for this class are removed
        ' from LAll. Move buttons are then enabled unless StrType is "view".
        Dim collattr As Collection
        Dim m1 As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim strCls As String
        Dim strText As String
        Dim strtmp As String = ""
        Dim collTmp As Collection
        Try
            strText = Trim(Me.CmbClsId.Text)
            strCls = GetClsId(strText)
            collattr = New Collection
            collattr = ReportParameter.GetAttribute(strCls, "", 0)
            ' With no attributes it returns before LAll is cleared, so the previous class's
            ' entries stay.
            If collattr.Count = 0 Then
                collattr = Nothing
                Exit Sub
            End If
            LAll.Items.Clear()
            For Each collTmp In collattr
                If CStr(collTmp(1)) <> "id" And CStr(collTmp(1)) <> "oid" Then   '过滤掉oid和id
                    LAll.Items.Add(CType(collTmp(2), String))
                End If
            Next

            If strText = ResourceComm.GetResourceInfo("l") Then
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_configpro"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_numberoflayer"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_asspartid"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_asspartname"))
                If Define.g_ClientConfig.CdfjVer Then
                    LAll.Items.Add(ResourceComm.GetResourceInfo("C_asspartimgid"))
                End If
                If BrlCommFunc.PropIsExists("PartRevision", "tuhao") Then
                    LAll.Items.Add(ResourceComm.GetResourceInfo("C_asspartimgid"))
                End If

                LAll.Items.Add(ResourceComm.GetResourceInfo("C_quantity"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_total"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_grossweight"))
                ' These literal labels are among those CmdOk's weight and price checks search for.
                LAll.Items.Add("总价")

                LAll.Items.Add("系统单价")
                LAll.Items.Add("系统单重")
                LAll.Items.Add("系统总价")
                LAll.Items.Add("系统总重")

                LAll.Items.Add(ResourceComm.GetResourceInfo("C_compoquant"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_serialNumber"))
                LAll.Items.Add(ResourceComm.GetResourceInfo("C_note"))
            End If

            If strText = ResourceComm.GetResourceInfo("l") Then
                collattr = ReportParameter.GetAttribute("parttopart", "", 0)
                If collattr.Count <> 0 Then
                    For m1 = 1 To collattr.Count
                        ' A relation attribute is skipped when its name is number, remark or
                        ' serial, or its sixth element is "5"; others get the C_defrelpro text in
                        ' parentheses.
                        If CType(collattr.Item(m1), Collection).Item(1).ToString.Trim <> "number" And CType(collattr.Item(m1), Collection).Item(1).ToString.Trim <> "remark" And CType(collattr.Item(m1), Collection).Item(1).ToString.Trim <> "serial" And CType(collattr.Item(m1), Collection).Item(6).ToString.Trim <> "5" Then
                            LAll.Items.Add(CType(collattr.Item(m1), Collection).Item(2).ToString.Trim + "(" + ResourceComm.GetResourceInfo("C_defrelpro") + ")")
                        End If
                    Next
                End If
            End If
            LAll.Items.Add(ResourceComm.GetResourceInfo("C_blankfield"))
            If Not TransType.Checked Then
                Me.LNow.Items.Clear()
            End If
            If Me.TransType.Checked Then
                ' For each LNow entry whose suffix equals the current label, the first LAll entry
                ' equal to its name, the text before the brace, is removed.
                For i = 0 To Me.LNow.Items.Count - 1
                    For j = 1 To Len(Me.LNow.Items.Item(i))
                        If Mid(CType(Me.LNow.Items.Item(i), String), j, 1) = "{" Then
                            strtmp = Mid(Me.LNow.Items.Item(i), j + 1, Len(Me.LNow.Items(i)) - j - 1)
                            Exit For
                        End If
                    Next
                    If strtmp = Trim(Me.CmbClsId.Text) Then
                        For k = 0 To Me.LAll.Items.Count - 1
                            If Trim(Me.LAll.Items(k)) = Trim(Mid(Me.LNow.Items(i), 1, j - 1)) Then
                                Me.LAll.Items.RemoveAt(k)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If
            ' LAll holds at least the placeholder here, so index 0 exists.
            Me.LAll.SelectedIndex = 0
            If Me.StrType = "view" Then
                Me.CmdAddAll.Enabled = False
                Me.CmdAdd.Enabled = False
                Me.CmdDel.Enabled = False
                Me.CmdDelAll.Enabled = False
            Else
                Me.CmdAddAll.Enabled = True
                Me.CmdAdd.Enabled = True
                Me.CmdDel.Enabled = True
                Me.CmdDelAll.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking an available field acts like the add button.
    ''' </summary>
    Private Sub LAll_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LAll.DoubleClick
        Call CmdAdd_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Keeps the scroll bar in step with the selection: index 0 maps to Value 1.
    ''' </summary>
    Private Sub LNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LNow.Click
        If Me.LNow.SelectedItem Is Nothing Then
            Exit Sub
        Else
            Me.VScroll1.Value = Me.LNow.SelectedIndex + 1
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking an output field acts like the delete button.
    ''' </summary>
    Private Sub LNow_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LNow.DoubleClick
        Call CmdDel_Click(sender, e)
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 跨类                                   ///
    '///--------------------------------------------------///
    Private Sub TransType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransType.Click
        ' On checking, counts changes of brace suffix across LNow; when no entry has a suffix it
        ' appends "{label}" to each entry except the placeholder, provided a class is chosen. On
        ' unchecking, entries whose suffix matches the current label lose it and all others are
        ' removed.
        Dim strText As String
        Dim m As Integer
        Dim n As Integer
        Dim i As Integer
        Dim strTemp As String = ""
        Dim tmptypename As String = ""
        Dim removCls As Integer = 0
        Dim j As Integer
        Try

            If TransType.Checked = True Then
                For i = 0 To Me.LNow.Items.Count - 1
                    For m = 0 To Len(Me.LNow.Items(i).ToString)
                        If Mid(Me.LNow.Items(i), m + 1, 1) = "{" Then

                            strTemp = Mid(Me.LNow.Items(i), m + 1, Len(Me.LNow.Items(i).ToString) - m)
                            Exit For
                        End If
                    Next
                    If tmptypename <> Trim(strTemp) Then
                        tmptypename = strTemp
                        removCls = removCls + 1
                    End If
                Next
                If removCls = 0 Then
                    strText = "{" & Me.CmbClsId.Text & "}"

                    If strText <> "{}" Then
                        For i = 0 To Me.LNow.Items.Count - 1
                            If Me.LNow.Items.Item(i).ToString <> ResourceComm.GetResourceInfo("C_blankfield") Then
                                ' Replacing the whole text with itself plus strText is just
                                ' appending the "{label}" suffix.
                                Me.LNow.Items.Item(i) = Me.LNow.Items.Item(i).ToString.Replace(Me.LNow.Items.Item(i).ToString, Me.LNow.Items.Item(i).ToString & "" & strText)
                            End If
                        Next
                    End If
                    Exit Sub
                End If
            ElseIf TransType.Checked = False Then
                ' Walks backwards so RemoveAt does not shift entries that are still to be visited.
                For j = Me.LNow.Items.Count - 1 To 0 Step -1
                    For n = 1 To Len(Me.LNow.Items.Item(j).ToString)
                        If Mid(Me.LNow.Items.Item(j).ToString, n, 1) = "{" Then
                            strTemp = Mid(Me.LNow.Items(j), n + 1, Len(Me.LNow.Items.Item(j)) - n - 1)
                            Exit For
                        End If
                    Next
                    If CmbClsId.Text = strTemp Then
                        Me.LNow.Items.Item(j) = Me.LNow.Items.Item(j).ToString.Replace(Me.LNow.Items.Item(j).ToString, Mid(Me.LNow.Items.Item(j).ToString, 1, n - 1))
                    Else
                        Me.LNow.Items.RemoveAt(j)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    '///--------------------------------------------------///
    '/// 功  能: 上下滚动,调节顺序                       ///
    '///--------------------------------------------------///
    Private Sub VScroll1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        ' Each small decrement or increment swaps the selected LNow entry with its neighbour,
        ' wrapping at the ends. Example: A,B,C with C selected and an increment gives C,B,A with
        ' index 0 selected. Other scroll types do nothing, and LNow is disabled while items are
        ' reassigned.
        Dim strText As String
        Try
            If Me.LNow.SelectedIndex = -1 Then
                Exit Sub
            End If
            If Me.VScroll1.Value > Me.LNow.Items.Count Then
                Exit Sub
            End If
            If e.Type = ScrollEventType.EndScroll Then
                Exit Sub
            End If
            Me.LNow.Enabled = False
            If e.Type = ScrollEventType.SmallDecrement Then
                strText = Me.LNow.SelectedItem.ToString
                If Me.LNow.SelectedIndex = 0 Then
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex) = Me.LNow.Items(Me.LNow.Items.Count - 1)
                    Me.LNow.Items.Item(Me.LNow.Items.Count - 1) = strText
                    Me.LNow.SelectedIndex = Me.LNow.Items.Count - 1
                Else
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex) = Me.LNow.Items.Item(Me.LNow.SelectedIndex - 1)
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex - 1) = strText
                    Me.LNow.SelectedIndex = Me.LNow.SelectedIndex - 1
                End If
            ElseIf e.Type = ScrollEventType.SmallIncrement Then
                strText = Me.LNow.SelectedItem.ToString
                If Me.LNow.SelectedIndex = Me.LNow.Items.Count - 1 Then
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex) = Me.LNow.Items(0)
                    Me.LNow.Items.Item(0) = strText
                    Me.LNow.SelectedIndex = 0
                Else
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex) = Me.LNow.Items.Item(Me.LNow.SelectedIndex + 1).ToString
                    Me.LNow.Items.Item(Me.LNow.SelectedIndex + 1) = strText
                    Me.LNow.SelectedIndex = Me.LNow.SelectedIndex + 1
                End If
            End If
            Me.LNow.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out controls from SplitContainer1.Panel2 and the form width: GroupBox1 fills the panel
    ''' above Panel2, and LAll and LNow split its width around the button column. Example: GroupBox1
    ''' width 600 and CmdAddAll width 80 give each list (600-80-80)/2 = 220.
    ''' </summary>
    Private Sub ResizeForm()
        CmdCancel.Top = CmbDot.Top
        CmdOk.Top = CmdCancel.Top
        CmdView.Top = CmdCancel.Top
        Panel2.Width = SplitContainer1.Panel2.Width
        Panel2.Left = 5
        GroupBox1.Height = SplitContainer1.Panel2.Height - Panel2.Height - 5
        GroupBox1.Width = SplitContainer1.Panel2.Width - 20
        GroupBox1.Top = 5
        GroupBox1.Left = 10
        Panel2.Top = GroupBox1.Height + GroupBox1.Top
        TxtRemark.Width = Me.Width - 45 - TxtRemark.Left
        LAll.Width = (GroupBox1.Width - CmdAddAll.Width - 80) / 2
        LNow.Width = LAll.Width
        LAll.Height = GroupBox1.Height - 50
        LNow.Height = LAll.Height
        LAll.Left = 20
        LbSelectable.Left = LAll.Left
        LbDot.Left = LbReportID.Left
        CmbDot.Left = LbDot.Left + 15 + LbDot.Width
        CmdView.Left = Me.Width - 45 - CmdCancel.Width * 2 - CmdView.Width - 4
        CmdOk.Left = CmdView.Left + 2 + CmdView.Width
        CmdCancel.Left = CmdOk.Left + 2 + CmdOk.Width

        LbRemark.Left = LbDot.Left
        TxtRemark.Left = CmbDot.Left

        CmdAdd.Left = LAll.Left + 10 + LAll.Width
        CmdAddAll.Left = CmdAdd.Left
        CmdDel.Left = CmdAdd.Left
        CmdDelAll.Left = CmdAdd.Left
        ' The button stack starts a quarter of the way down LAll; each button is placed below the
        ' one set before it.
        CmdAdd.Top = LAll.Top + LAll.Height / 4
        CmdAddAll.Top = CmdAdd.Top + 5 + CmdAddAll.Height
        CmdDel.Top = CmdAddAll.Top + 20 + CmdDelAll.Height
        CmdDelAll.Top = CmdDel.Top + 5 + CmdDel.Height
        LNow.Left = CmdAddAll.Left + 10 + CmdDel.Width
        LbOutPut.Left = LNow.Left
        VScroll1.Left = LNow.Left + 1 + LNow.Width
        VScroll1.Top = LNow.Top
    End Sub

    ''' <summary>
    ''' Skips layout while the constructor runs InitializeComponent, then re-lays out on every later
    ''' resize.
    ''' </summary>
    Private Sub FrmReportView_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If IsInitializing = True Then
            Exit Sub
        End If
        ResizeForm()
    End Sub
End Class
