' Shows the objects related to a set of source objects and lets the user tick which ones to keep.
' The caller fills SouObjS and clsid before the form loads. Load derives the part and product
' flags from clsid, and DisplayRelObj rebuilds the list columns through InitLv and fills LvRelObj
' from the PartCommFunc lookups. ChkSou switches between plain rows and rows that also carry their
' source object, and reruns the lookup each time. On OK the checked rows of one list become keyed
' Collections in RelObjs, and Tag and clsid are set for the caller to read after the form hides.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.User.Right
Imports Evvovo.FenmeNo.Common.Resource

Friend Class FrmRelatedObject
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
	''' <summary>
	''' Source objects supplied by the caller; each entry is a Collection read by its "objid" key
	''' when the lookups are built. OK replaces it with an empty Collection and Cancel sets it to
	''' Nothing, so it is valid input only until a button is pressed.
	''' </summary>
	Public SouObjS As New Collection
	''' <summary>
	''' Related objects. DisplayRelObj fills it from the lookup, then OK rebuilds it with one
	''' Collection per checked row, keyed by the trimmed objid. Load and every DisplayRelObj call
	''' reset it to Nothing before the lookup.
	''' </summary>
	Public RelObjs As New Collection
	''' <summary>
	''' Class id of the source objects, compared in lower case. A "prd" prefix, "prj" and
	''' "partrevision" each pick their own columns and lookups, and anything else is handled as
	''' plain parts. OK overwrites it with a resource caption describing what was chosen.
	''' </summary>
	Public clsid As String
	''' <summary>
	''' Set in Load from clsid and true only for "partrevision"; Resize uses it to pick column
	''' widths.
	''' </summary>
	Private IsPartObj As Boolean
	''' <summary>
	''' Set in Load when clsid starts with "prd" in any case. DisplayRelObj runs no lookup for these
	''' sources, so their lists stay empty.
	''' </summary>
	Private IsPrdObj As Boolean

	''' <summary>
	''' Ticking select-all checks every row of LvRelObj and clears LvRelObj0 and chkselsys, because
	''' OK refuses ticks spread over both lists. Clearing chkselsys fires its own handler, which
	''' unchecks LvRelObj0 again. Unticking only clears LvRelObj.
	''' </summary>
	Private Sub ChkSelAll_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSelAll.CheckStateChanged
        Dim item As ListViewItem
		If ChkSelAll.CheckState = CheckState.Checked Then
            For Each item In LvRelObj.Items
                item.Checked = True
            Next
            For Each item In LvRelObj0.Items
                item.Checked = False
            Next
			chkselsys.CheckState = CheckState.Unchecked
		Else
            For Each item In LvRelObj.Items
                item.Checked = False
            Next
		End If
	End Sub

	''' <summary>
	''' Mirror of ChkSelAll for LvRelObj0: checking it selects all of LvRelObj0, clears LvRelObj and
	''' unticks ChkSelAll, whose handler then clears LvRelObj once more.
	''' </summary>
	Private Sub chkselsys_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkselsys.CheckStateChanged
        Dim item As ListViewItem
		If chkselsys.CheckState = CheckState.Checked Then
            For Each item In LvRelObj0.Items
                item.Checked = True
            Next
            For Each item In LvRelObj.Items
                item.Checked = False
            Next
			ChkSelAll.CheckState = CheckState.Unchecked
		Else
            For Each item In LvRelObj0.Items
                item.Checked = False
            Next
		End If
	End Sub

	''' <summary>
	''' Toggling the source view reruns the lookup and rebuilds both lists, so existing ticks are
	''' lost; the new rows take their checked state from ChkSelAll.
	''' </summary>
	Private Sub ChkSou_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSou.CheckStateChanged

		If ChkSou.CheckState = CheckState.Checked Then
			DisplayRelObj(True)
		Else
			DisplayRelObj(False)
		End If
	End Sub

	''' <summary>
	''' Hides rather than closes, so the caller can still read Tag afterwards. RelObjs keeps
	''' whatever DisplayRelObj last loaded.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click
		Me.Hide()
		Me.Tag = "cancle"
        SouObjS = Nothing
	End Sub

	''' <summary>
	''' Collects the checked rows into RelObjs. Tag starts as "cancle" and becomes "ok" only when a
	''' checked row is found, so pressing OK with nothing ticked still hides the form, with Tag
	''' "cancle" and an empty RelObjs.
	''' </summary>
	Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOk.Click
        Dim arelObj As Collection
        Dim tmpRelObj As New Collection
		Me.Tag = "cancle"
        ' Both public collections are replaced before validation, so even the early exit below
        ' leaves them empty.
        RelObjs = New Collection
        SouObjS = New Collection
        Dim relSelNum As Integer = 0
        Dim relSelNum0 As Integer = 0
        Dim item As ListViewItem
        ' Count the ticks in each list; the two counts decide both validation and which list is
        ' read.
        If LvRelObj.Items.Count > 0 Then
            For Each item In LvRelObj.Items
                If item.Checked Then
                    relSelNum += 1
                End If
            Next
        End If
        If LvRelObj0.Items.Count > 0 Then
            For Each item In LvRelObj0.Items
                If item.Checked Then
                    relSelNum0 += 1
                End If
            Next
        End If
        ' Ticks in both lists are rejected with a message and the form stays open with Tag still
        ' "cancle".
        If relSelNum <> 0 And relSelNum0 <> 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_notChodtdoc") & "。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim chosenList As ListView
        ' Read the list that holds the ticks; with no ticks in either list, LvRelObj is read and
        ' no row matches.
        If relSelNum > 0 Then
            chosenList = LvRelObj
        ElseIf relSelNum0 > 0 Then
            chosenList = LvRelObj0
        Else
            chosenList = LvRelObj
        End If
		'点击确定按钮时,记录相关对象

        For Each item In chosenList.Items
            Dim isexist As Boolean = False
            If item.Checked Then
                Me.Tag = "ok"
                If RelObjs Is Nothing Then
                    isexist = False
                Else
                    ' The search for an objid already added runs only when the source view is on.
                    ' It trims and ignores case, matching how Collection keys compare, since the
                    ' keyed Add below raises on a key that is already present.
                    If ChkSou.CheckState = CheckState.Checked Then
                        For Each tmpRelObj In RelObjs
                            If VB.LCase(VB.Trim(item.Text)) = VB.LCase(VB.Trim(CStr(tmpRelObj("objid")))) Then
                                isexist = True
                                Exit For
                            End If
                        Next
                    End If
                End If
                If isexist = False Then
                    ' Start from the blank record built by InitSetAccObj, then swap each value in.
                    ' A Collection value cannot be changed in place, so each key is removed and
                    ' added again.
                    arelObj = New Collection
                    InitSetAccObj(arelObj)
                    arelObj.Remove("objid")
                    arelObj.Add(VB.Trim(item.Text), "objid")
                    arelObj.Remove("objname")
                    ' SubItems(0) is the row text, so indexes 1 to 5 follow the order in which
                    ' DisplayRelObj adds them: objname, clsid, objsecuritylevel, creator,
                    ' createtime.
                    arelObj.Add(VB.Trim(item.SubItems.Item(1).Text), "objname")
                    arelObj.Remove("clsid")
                    ' Plain part sources always record "partmaster"; for partrevision, prj and
                    ' product sources the class id is looked up from the text of the type column.
                    If VB.LCase(clsid) <> "partrevision" And VB.LCase(clsid) <> "prj" And Not IsPrdObj Then
                        arelObj.Add("partmaster", "clsid")
                    Else
                        arelObj.Add(BrlCommFunc.GetClassID(VB.Trim(item.SubItems.Item(2).Text)), "clsid") '类别也是显不同对象用的,因此可以在clsid表传递对象的类别，从而调不同的模块，特别是在有View类型的模块中经常使用到
                    End If

                    arelObj.Remove("objsecuritylevel")
                    arelObj.Add(VB.Trim(item.SubItems.Item(3).Text), "objsecuritylevel")

                    ' Only partrevision and product lists have creator and createtime columns
                    ' (indexes 4 and 5); for other classes these keys stay empty.
                    If VB.LCase(clsid) = "partrevision" Or IsPrdObj Then
                        arelObj.Remove("creator")
                        arelObj.Add(VB.Trim(item.SubItems.Item(4).Text), "creator")
                        
                        arelObj.Remove("createtime")
                        arelObj.Add(VB.Trim(item.SubItems.Item(5).Text), "createtime")
                    End If
                    
                    ' Keyed by the trimmed objid, the same value the duplicate search compares.
                    RelObjs.Add(arelObj, VB.Trim(CStr(arelObj.Item("objid"))))
                End If
                arelObj = Nothing
            End If
        Next
        ' clsid is reused as an output caption. Plain parts get the "l" text. Otherwise the "t"
        ' text is used when the ticks came from LvRelObj, and the "M_sysDoucument" text when they
        ' came from LvRelObj0. This also runs when nothing was ticked.
        If VB.LCase(clsid) <> "partrevision" And VB.LCase(clsid) <> "prj" And Not IsPrdObj Then
            clsid = ResourceComm.GetResourceInfo("l")
        Else
            If relSelNum > 0 Then
                clsid = ResourceComm.GetResourceInfo("t")
            Else
                clsid = ResourceComm.GetResourceInfo("M_sysDoucument")
            End If
        End If
		Me.Hide()
	End Sub

	''' <summary>
	''' Order matters here. InitText sets default captions that the class branches below override.
	''' The flags must be set before InitLv and DisplayRelObj read them, and Resize runs last to
	''' size the columns just created.
	''' </summary>
	Private Sub FrmSetAccRelObj_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        InitText()

        IsPrdObj = False
        IsPartObj = False
        ' The "prd" prefix is tested before the exact "partrevision" match; for example "PRD_A"
        ' lower-cases to "prd_a" and sets only IsPrdObj.
        If VB.Left(VB.LCase(clsid), 3) = "prd" Then
            IsPrdObj = True
        ElseIf VB.LCase(clsid) = "partrevision" Then
            IsPartObj = True
            Frame1.Text = ResourceComm.GetResourceInfoReplace("M_cholt")
            Frame2.Text = ResourceComm.GetResourceInfoReplace("M_cholsysdoc")
        Else
            IsPrdObj = False
            IsPartObj = False
            Frame1.Text = ResourceComm.GetResourceInfoReplace("M_chotubiaol")
        End If

        ' DisplayRelObj below calls InitLv again, so these columns are rebuilt at once with the
        ' same checkbox state.
        InitLv(IsPartObj, ChkSou.Checked)

        RelObjs = Nothing
        If ChkSou.CheckState = CheckState.Checked Then
            DisplayRelObj(True)
        Else
            DisplayRelObj(False)
        End If
        FrmSetAccRelObj_Resize(eventSender, eventArgs)

	End Sub

    ''' <summary>
    ''' Sets captions from resource strings, many of them built by joining two keys. For example,
    ''' the select-all caption joins "C_chooseall" and "C_RelatedObject". The "(&amp;C)" and
    ''' "(&amp;O)" suffixes give the buttons Alt+C and Alt+O access keys.
    ''' </summary>
    Private Sub InitText()

        Frame2.Text = ResourceComm.GetResourceInfo("M_sysDoucument") & ResourceComm.GetResourceInfo("M_class")
        chkselsys.Text = ResourceComm.GetResourceInfo("C_chooseall") & ResourceComm.GetResourceInfo("M_sysDoucument")
        Frame1.Text = ResourceComm.GetResourceInfo("t") & ResourceComm.GetResourceInfo("M_class")
        ChkSelAll.Text = ResourceComm.GetResourceInfo("C_chooseall") & ResourceComm.GetResourceInfo("C_RelatedObject")
        ChkSou.Text = ResourceComm.GetResourceInfo("C_viewOriobj")
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"

        LblRelObj.Text = ResourceComm.GetResourceInfo("C_RelatedObject")

        Me.Text = ResourceComm.GetResourceInfo("C_RelatedObject")
        Me.Icon = ResourceComm.GetResourceICO("ICO_CreateComponent")

    End Sub

    ''' <summary>
    ''' Clears both lists and rebuilds their columns from IsPrdObj and clsid. Product and
    ''' partrevision lists get six columns and plain parts get four; disSou adds three source
    ''' columns, giving 9, 9 and 7, while prj gets none. The column order must match the subitem
    ''' order in DisplayRelObj and the indexes read by OK.
    ''' </summary>
    Private Sub InitLv(ByRef Ispart As Boolean, ByRef disSou As Boolean)

        LvRelObj.Columns.Clear()
        LvRelObj.Items.Clear()
        LvRelObj0.Columns.Clear()
        LvRelObj0.Items.Clear()

        If IsPrdObj Then
            LvRelObj.Columns.Add("relid", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_id")) '图档
            LvRelObj.Columns.Add("relname", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_name")) '图档
            LvRelObj.Columns.Add("reltype", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_type")) '图档
            LvRelObj.Columns.Add("securitylevel", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("M_seculevel")) '图档
            LvRelObj.Columns.Add("creater", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_person")) '图档
            LvRelObj.Columns.Add("createtime", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_time")) '图档
            ' Source columns go last, so the first six positions stay fixed whether or not they
            ' are shown.
            If disSou Then
                LvRelObj.Columns.Add("prdid", ResourceComm.GetResourceInfo("M_product")) '产品
                LvRelObj.Columns.Add("prdname", ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("C_classify")) '产品
                LvRelObj.Columns.Add("prdsecuritylevel", ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("M_seculevel")) '产品
            End If
        ElseIf VB.LCase(VB.Trim(clsid)) = "prj" Then
        ElseIf VB.LCase(VB.Trim(clsid)) = "partrevision" Then
            LvRelObj.Columns.Add("relid", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_id")) '图档
            LvRelObj.Columns.Add("relname", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_name")) '图档
            LvRelObj.Columns.Add("reltype", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_type")) '图档
            LvRelObj.Columns.Add("securitylevel", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("M_seculevel")) '图档
            LvRelObj.Columns.Add("creater", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_person")) '图档
            LvRelObj.Columns.Add("createtime", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_time")) '图档
            If disSou Then
                LvRelObj.Columns.Add("souid", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_id")) '来源
                LvRelObj.Columns.Add("souname", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_name")) '来源
                LvRelObj.Columns.Add("soutype", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_type")) '来源
            End If
        Else
            LvRelObj.Columns.Add("relid", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_id")) '零部件
            LvRelObj.Columns.Add("relname", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_name")) '零部件
            LvRelObj.Columns.Add("reltype", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_type")) '零部件

            LvRelObj.Columns.Add("securitylevel", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("M_seculevel")) '零部件

            If disSou Then
                LvRelObj.Columns.Add("souid", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_id")) '图样文件
                LvRelObj.Columns.Add("souname", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_name")) '图样文件
                LvRelObj.Columns.Add("soutype", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_type")) '图样文件
            End If
        End If

        ' LvRelObj0 gets the same layout as LvRelObj for every class, so OK reads a row from
        ' either list with the same indexes.
        If IsPrdObj Then
            LvRelObj0.Columns.Add("relid", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_id")) '图档
            LvRelObj0.Columns.Add("relname", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_name")) '图档
            LvRelObj0.Columns.Add("reltype", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_type")) '图档
            LvRelObj0.Columns.Add("securitylevel", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("M_seculevel")) '图档
            LvRelObj0.Columns.Add("creater", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_person")) '图档
            LvRelObj0.Columns.Add("createtime", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_time")) '图档
            If disSou Then
                LvRelObj0.Columns.Add("prdid", ResourceComm.GetResourceInfo("M_product")) '产品
                LvRelObj0.Columns.Add("prdname", ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("C_classify")) '产品
                LvRelObj0.Columns.Add("prdsecuritylevel", ResourceComm.GetResourceInfo("M_product") & ResourceComm.GetResourceInfo("M_seculevel")) '产品
            End If
        Else
            Select Case VB.LCase(clsid)
                Case "prj"
                Case "partrevision"
                    LvRelObj0.Columns.Add("relid", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_id")) '图档
                    LvRelObj0.Columns.Add("relname", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_name")) '图档
                    LvRelObj0.Columns.Add("reltype", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_type")) '图档
                    LvRelObj0.Columns.Add("securitylevel", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("M_seculevel")) '图档
                    LvRelObj0.Columns.Add("creater", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_person")) '图档
                    LvRelObj0.Columns.Add("createtime", ResourceComm.GetResourceInfo("M_reltudang") & ResourceComm.GetResourceInfo("C_create") & ResourceComm.GetResourceInfo("M_time")) '图档
                    If disSou Then
                        LvRelObj0.Columns.Add("souid", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_id")) '来源
                        LvRelObj0.Columns.Add("souname", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_name")) '来源
                        LvRelObj0.Columns.Add("soutype", ResourceComm.GetResourceInfo("l") & ResourceComm.GetResourceInfo("C_type")) '来源
                    End If
                Case Else
                    LvRelObj0.Columns.Add("relid", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_id")) '零部件
                    LvRelObj0.Columns.Add("relname", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_name")) '零部件
                    LvRelObj0.Columns.Add("reltype", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("C_type")) '零部件
                    LvRelObj0.Columns.Add("securitylevel", ResourceComm.GetResourceInfoReplace("M_relpart") & ResourceComm.GetResourceInfo("M_seculevel")) '零部件
                    If disSou Then
                        LvRelObj0.Columns.Add("souid", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_id")) '图样文件
                        LvRelObj0.Columns.Add("souname", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_name")) '图样文件
                        LvRelObj0.Columns.Add("soutype", ResourceComm.GetResourceInfo("M_picturetxt") & ResourceComm.GetResourceInfo("C_type")) '图样文件
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' 初始化相关对象
    ''' </summary>
    Private Sub InitRelAccobj(ByRef AccObj As Collection)
        ' Adds blank values under the source keys and the object keys. Collection.Add raises if a
        ' key is already present, so AccObj must start without any of them.
        AccObj.Add("", "souid")
        AccObj.Add("", "souname")
        AccObj.Add("", "soutype")
        AccObj.Add("", "clsid")
        AccObj.Add("", "objid")
        AccObj.Add("", "objname")
        AccObj.Add("", "creator")
        AccObj.Add("", "createtime")
        AccObj.Add("", "objsecuritylevel")
    End Sub

	''' <summary>
	''' Lays out the controls from the form size and Frame1, then resets column widths; it returns
	''' early while IsInitializing is set.
	''' </summary>
	Private Sub FrmSetAccRelObj_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim membercolumn As ColumnHeader
        If IsInitializing Then Exit Sub
        On Error Resume Next '处理最小化的问题
        Frame1.Width = Me.Width - 20
        LvRelObj.Width = Frame1.Width - 11
        ' Frame2 is always hidden here, so only Frame1 and LvRelObj are sized.
        Frame2.Visible = False

        Frame1.Height = Me.Height - 90

        LvRelObj.Height = Frame1.Height - 42


        ' Cancel is right-aligned to Frame1 and sits 10 below it. OK sits 86 to its left on the
        ' same row, and ChkSou and the count label share that row.
        CmdCancel.Left = Frame1.Left + Frame1.Width - CmdCancel.Width
        CmdCancel.Top = Frame1.Top + Frame1.Height + 10
        CmdOk.Left = CmdCancel.Left - 86
        CmdOk.Top = CmdCancel.Top

        ChkSou.Left = Frame2.Left + 15
        ChkSou.Top = CmdOk.Top

        LblRelObj.Top = CmdOk.Top + 3
        LblRelObj.Left = ChkSou.Left + ChkSou.Width + 40
        ' Widths split LvRelObj evenly by a divisor chosen from ChkSou and IsPartObj. For example,
        ' a 630-wide partrevision list with sources shown gives columns of 630/9 = 70. Without
        ' sources on a non-part list the result is 630/4 = 157.5, stored as the Integer width 158.
        For Each membercolumn In LvRelObj.Columns
            If ChkSou.CheckState = CheckState.Checked And IsPartObj Then
                membercolumn.Width = LvRelObj.Width / 9
            ElseIf ChkSou.CheckState = CheckState.Checked And IsPartObj = False Then
                membercolumn.Width = LvRelObj.Width / 7
            ElseIf ChkSou.CheckState = CheckState.Unchecked And IsPartObj Then
                membercolumn.Width = LvRelObj.Width / 6
            ElseIf ChkSou.CheckState = CheckState.Unchecked And IsPartObj = False Then
                membercolumn.Width = LvRelObj.Width / 4
            End If
        Next
        ' LvRelObj0 columns are sized only for the classes where that list is shown; the list's
        ' own width is not changed here.
        If VB.LCase(clsid) = "prj" Or VB.LCase(clsid) = "partrevision" Or IsPrdObj Then
            For Each membercolumn In LvRelObj0.Columns
                If ChkSou.CheckState = CheckState.Checked And IsPartObj Then
                    membercolumn.Width = LvRelObj0.Width / 9
                ElseIf ChkSou.CheckState = CheckState.Checked And IsPartObj = False Then
                    membercolumn.Width = LvRelObj0.Width / 7
                ElseIf ChkSou.CheckState = CheckState.Unchecked And IsPartObj Then
                    membercolumn.Width = LvRelObj0.Width / 6
                ElseIf ChkSou.CheckState = CheckState.Unchecked And IsPartObj = False Then
                    membercolumn.Width = LvRelObj0.Width / 4
                End If
            Next
        End If


	End Sub

    ''' <summary>
    ''' Rebuilds both lists and refills LvRelObj. With DisSou off, the source objids are joined into
    ''' a quoted list and passed to GetPartsRelateDoc; with it on, the source Collection itself goes
    ''' to GetPartsRelateDocWithOldObj. The Boolean passed is True only for partrevision. Product
    ''' sources run no lookup, and prj runs one only with DisSou on.
    ''' </summary>
    Private Sub DisplayRelObj(ByRef DisSou As Boolean)
        Dim strCondition As String
        Dim mitem As ListViewItem
        Dim membercolRel As New Collection
        Dim arelObj As Collection

        arelObj = New Collection


        ' Plain part sources use only LvRelObj, so LvRelObj0 and its select-all box are hidden.
        If VB.LCase(clsid) <> "prj" And VB.LCase(clsid) <> "partrevision" And Not IsPrdObj Then
            chkselsys.Visible = False
            LvRelObj0.Visible = False
        End If

        InitLv(IsPartObj, DisSou)

        RelObjs = Nothing

        If DisSou = False Then
            If IsPrdObj Then
            ElseIf VB.LCase(clsid) = "prj" Then
            ElseIf VB.LCase(clsid) = "partrevision" Then
                strCondition = "("
                For Each membercolRel In SouObjS
                    ' Single quotes inside an id are doubled; for example, ids A and O'B build
                    ' ('A','O''B', before the trailing comma is trimmed.
                    strCondition = strCondition & "'" & VB.Replace(CStr(membercolRel("objid")), "'", "''") & "',"
                Next
                ' Drops the trailing comma before the closing parenthesis is appended.
                strCondition = VB.Mid(strCondition, 1, strCondition.Length - 1)
                strCondition = strCondition & ")"
                RelObjs = PartCommFunc.GetPartsRelateDoc(strCondition, True)
            Else
                strCondition = "("

                For Each membercolRel In SouObjS
                    strCondition = strCondition & "'" & VB.Replace(CStr(membercolRel("objid")), "'", "''") & "',"
                Next
                strCondition = VB.Mid(strCondition, 1, strCondition.Length - 1)
                strCondition = strCondition & ")"

                RelObjs = PartCommFunc.GetPartsRelateDoc(strCondition, False)
            End If

        Else
            If IsPrdObj Then
            Else
                Select Case VB.LCase(VB.Trim(clsid))
                    Case "partrevision"
                        RelObjs = PartCommFunc.GetPartsRelateDocWithOldObj(SouObjS, True) '获取相关资料
                    Case Else
                        RelObjs = PartCommFunc.GetPartsRelateDocWithOldObj(SouObjS, False) '获取相关零件
                End Select
            End If
        End If
        If Not RelObjs Is Nothing Then
            For Each arelObj In RelObjs
                If VB.LCase(clsid) = "prj" Or VB.LCase(clsid) = "partrevision" Or IsPrdObj Then
                    mitem = LvRelObj.Items.Add(CStr(arelObj("objid")))
                Else
                    mitem = LvRelObj.Items.Add(CStr(arelObj("objid")))
                End If
                ' Subitems are added in the column order InitLv built; OK reads them back by these
                ' positions.
                mitem.SubItems.Add(CStr(arelObj("objname")))
                mitem.SubItems.Add(CStr(arelObj("clsid")))
                mitem.SubItems.Add(CStr(arelObj("objsecuritylevel")))
                If IsPrdObj Then
                    '关联对象是产品
                    mitem.SubItems.Add(CStr(arelObj("creator")))
                    mitem.SubItems.Add(CStr(arelObj("createtime")))
                    If DisSou Then
                        mitem.SubItems.Add(CStr(arelObj("souid")))
                        mitem.SubItems.Add(CStr(arelObj("souname")))
                        mitem.SubItems.Add(CStr(arelObj("soutype")))
                    End If
                Else
                    Select Case VB.LCase(clsid)
                        Case "partrevision"
                            mitem.SubItems.Add(CStr(arelObj("creator")))
                            mitem.SubItems.Add(CStr(arelObj("createtime")))
                            If DisSou Then
                                mitem.SubItems.Add(CStr(arelObj("souid")))
                                mitem.SubItems.Add(CStr(arelObj("souname")))
                                mitem.SubItems.Add(CStr(arelObj("soutype")))
                            End If
                        Case Else
                            If DisSou Then
                                mitem.SubItems.Add(CStr(arelObj("souid")))
                                mitem.SubItems.Add(CStr(arelObj("souname")))
                                mitem.SubItems.Add(CStr(arelObj("soutype")))
                            End If
                    End Select
                End If
                ' New rows follow the select-all box, so a rebuild after toggling ChkSou keeps an
                ' all-selected state.
                mitem.Checked = ChkSelAll.Checked
            Next
        End If
        ' InitLv clears LvRelObj0 and nothing here fills it, so the count shown is the number of
        ' LvRelObj rows.
        LblRelObj.Text = ResourceComm.GetResourceInfo("M_relObjcount") & "：[ " & CStr(LvRelObj.Items.Count + LvRelObj0.Items.Count) & " ] " & ResourceComm.GetResourceInfo("M_piece")

    End Sub

    ''' <summary>
    ''' 初始化相关对象
    ''' </summary>
    Private Sub InitSetAccObj(ByRef AccObj As Collection)
		' Blank record for OK. It has the same object keys as InitRelAccobj but no source keys, so
		' every result in RelObjs carries clsid, objid, objname, creator, createtime and
		' objsecuritylevel.
		AccObj.Add("", "clsid")
		AccObj.Add("", "objid")
		AccObj.Add("", "objname")
		AccObj.Add("", "creator")
		AccObj.Add("", "createtime")
		AccObj.Add("", "objsecuritylevel")
	End Sub
End Class
