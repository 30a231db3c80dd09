' Shows a picker dialog for option parts ("grp") or functional parts ("fun"). The caller sets
' StrType and Viewtype before showing it, and the Load handler uses StrType to pick the captions
' and column set. The Query button builds an extra SQL filter that InitLv appends to a fixed view
' query. InitLv fills the ListView with one header row per parent and group pair, followed by
' detail rows. OK, or a double-click, copies the chosen header row's parent id, version and name
' into the public fields and closes with DialogResult.OK.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class FrmGrpOrFunSEL
    Inherits Global.Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Selects the mode: "grp" for option parts or "fun" for functional parts. It must be set
    ''' before Load, because InitLvCol and InitLv both branch on it and add nothing for any other
    ''' value.
    ''' </summary>
    Public StrType As String
    ''' <summary>
    ''' SuperId, SuperVer and StrName are outputs that cmdOk_Click fills only when the dialog closes
    ''' with OK.
    ''' </summary>
    Public SuperId As String
    Public SuperVer As Short
    Public StrName As String
    ''' <summary>
    ''' Inserted into the SQL as the required value of c.viewtype.
    ''' </summary>
    Public Viewtype As Integer

    Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click
        ' Detail and condition rows are added with empty text, so this check lets only group
        ' header rows be chosen.
        If LV.FocusedItem Is Nothing OrElse Len(Trim$(LV.FocusedItem.Text)) = 0 Then
            If StrType = "grp" Then
                MsgBox(ResourceComm.GetResourceInfo("M_PSeleOptionPart"), MsgBoxStyle.Information)
            ElseIf StrType = "fun" Then
                '功能件
                MsgBox(ResourceComm.GetResourceInfo("M_PSeleFunctionalPart"), MsgBoxStyle.Information)
            End If
            Exit Sub
        End If

        ' SubItems(0) is the item text, so on a header row index 2 holds superId and index 3 holds
        ' superVer, matching the order InitLv adds them.
        SuperId = LV.FocusedItem.SubItems.Item(2).Text
        SuperVer = CShort(LV.FocusedItem.SubItems.Item(3).Text)
        StrName = Trim(LV.FocusedItem.Text)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdQuery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdQuery.Click
        Dim qsql As String
        Dim strid As String
        Dim strsuperid As String
        Dim strsuperver As Short
        ' Math.Round and CShort both round halves to even, so the range test matches the later
        ' conversion. For example, "32767.4" passes and becomes 32767, while "40000" is rejected.
        If Trim$(txtSuperver.Text) <> "" AndAlso (Not IsNumeric(txtSuperver.Text) OrElse Math.Round(CDbl(txtSuperver.Text)) > Short.MaxValue OrElse Math.Round(CDbl(txtSuperver.Text)) < Short.MinValue) Then
            MsgBox(ResourceComm.GetResourceInfo("M_ParPartVerShouBeNumber"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Trim$(txtId.Text) <> "" Then
            strid = CommFunc.ConversionSQL(Trim$(txtId.Text))
        Else
            ' A blank box becomes the LIKE wildcard "%", which matches every id.
            strid = "%"
        End If
        If Trim$(txtSuperid.Text) <> "" Then
            strsuperid = CommFunc.ConversionSQL(Trim$(txtSuperid.Text))
        Else
            strsuperid = "%"
        End If
        If Trim$(txtSuperver.Text) <> "" Then
            strsuperver = CShort(Trim$(txtSuperver.Text))
        Else
            ' A blank version box becomes 0, and 0 adds no superver condition to the filter.
            strsuperver = 0
        End If


        If strid = "" Then
            If strsuperid = "" Then
            ElseIf strsuperver = 0 Then
                qsql = " and (v.superid) like '" & strsuperid & "'"
            Else
                qsql = " and (v.superid) like '" & strsuperid & "' and v.superver=" & strsuperver & ""
            End If
        Else
            If strsuperid = "" Then
            ElseIf strsuperver = 0 Then
                qsql = " and (v.superid) like '" & strsuperid & "' and (groupname) like '" & strid & "'"
            Else
                ' Example: name blank, parent "A%", version 2 produces " and (v.superid) like 'A%'
                ' and v.superver=2 and (groupname) like '%'".
                qsql = " and (v.superid) like '" & strsuperid & "' and v.superver=" & strsuperver & " and (groupname) like '" & strid & "'"
            End If
        End If

        InitLv(qsql)

        If LV.Items.Count = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
        End If

        ' Needed because InitLv leaves the wait cursor on when it exits early with no records.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
    Private Sub frmGrpOrFunSEL_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' InitText runs first, so the mode-specific Label1 caption and form title below replace
        ' its generic ones.
        InitText()
        If StrType = "grp" Then
            Label1.Text = ResourceComm.GetResourceInfo("M_OptionPartId") & "："
            Me.Text = ResourceComm.GetResourceInfo("M_SeleOptionPart")
        ElseIf StrType = "fun" Then
            Label1.Text = ResourceComm.GetResourceInfo("M_FunctionalPartId") & "："
            Me.Text = ResourceComm.GetResourceInfo("M_SeleFunctionalPart")
        End If
        InitLvCol()

    End Sub

    Private Sub InitText()
        CmdQuery.Text = ResourceComm.GetResourceInfo("C_select") & "(&Q)"
        CmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        CmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
        Label3.Text = ResourceComm.GetResourceInfo("C_FStatus") & "："
        Label2.Text = ResourceComm.GetResourceInfo("C_parentpartID") & "："
        Label1.Text = ResourceComm.GetResourceInfo("C_VirtuPartId") & "："
        Me.Text = ResourceComm.GetResourceInfo("C_SeleVirtuPart")
    End Sub


    Private Sub InitLvCol()
        If StrType = "grp" Then
            ' Both modes build the same seven columns in the same order. A zero width hides
            ' "funnum" here and "number" in the fun branch.
            LV.Columns.Add("name", ResourceComm.GetResourceInfo("C_OptionPart"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("number", ResourceComm.GetResourceInfo("C_quantity"), CInt(VB6.TwipsToPixelsX(700)))
            LV.Columns.Add("superid", ResourceComm.GetResourceInfo("C_parentpartID"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("superver", ResourceComm.GetResourceInfo("C_FStatus"), CInt(VB6.TwipsToPixelsX(1000)))
            LV.Columns.Add("subid", ResourceComm.GetResourceInfo("C_childpartID"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("funnum", ResourceComm.GetResourceInfo("C_childpartqua"), CInt(VB6.TwipsToPixelsX(0)))
            LV.Columns.Add("cfg", ResourceComm.GetResourceInfo("C_ConfigCondition"), CInt(VB6.TwipsToPixelsX(5000)))
        ElseIf StrType = "fun" Then
            LV.Columns.Add("name", ResourceComm.GetResourceInfo("C_Functionalpart"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("number", ResourceComm.GetResourceInfo("C_quantity"), CInt(VB6.TwipsToPixelsX(0)))
            LV.Columns.Add("superid", ResourceComm.GetResourceInfo("C_parentpartID"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("superver", ResourceComm.GetResourceInfo("C_FStatus"), CInt(VB6.TwipsToPixelsX(1000)))
            LV.Columns.Add("subid", ResourceComm.GetResourceInfo("C_childpartID"), CInt(VB6.TwipsToPixelsX(2000)))
            LV.Columns.Add("funnum", ResourceComm.GetResourceInfo("C_childpartqua"), CInt(VB6.TwipsToPixelsX(1000)))
            LV.Columns.Add("cfg", ResourceComm.GetResourceInfo("C_ConfigCondition"), CInt(VB6.TwipsToPixelsX(5000)))
        End If
    End Sub
    Private Sub frmGrpOrFunSEL_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Any error raised while resizing or moving controls is ignored, and the remaining
        ' statements still run.
        On Error Resume Next

        ' The form width never drops below 9825 twips.
        If VB6.PixelsToTwipsX(Me.Width) < 9825 Then
            Me.Width = CInt(VB6.TwipsToPixelsX(9825))
        End If
        ' The list fills the width minus a 150 twip margin. It leaves 1200 twips of height for the
        ' bottom strip of labels, boxes and buttons.
        LV.Width = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Me.Width) - VB6.PixelsToTwipsX(LV.Left) - 150))
        LV.Height = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Me.Height) - 1200))

        CmdOK.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(LV.Top) + VB6.PixelsToTwipsY(LV.Height) + 150))
        CmdCancel.Top = CmdOK.Top
        ' Cancel is right-aligned with the list's right edge. OK sits 1200 twips to its left, and
        ' Query 1200 twips left of OK.
        CmdCancel.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(LV.Left) + VB6.PixelsToTwipsX(LV.Width) - VB6.PixelsToTwipsX(CmdCancel.Width)))
        CmdOK.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(CmdCancel.Left) - 1200))

        Label1.Left = LV.Left
        Label1.Top = CInt(VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(CmdOK.Top) + 50))
        ' AutoSize is set before Label1.Width is read, so txtId starts right after the caption
        ' text.
        Label1.AutoSize = True
        txtId.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Label1.Left) + VB6.PixelsToTwipsX(Label1.Width)))
        txtId.Top = CmdOK.Top

        ' The label and box pairs are chained left to right, with a 130 twip gap after each box.
        Label2.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(txtId.Left) + VB6.PixelsToTwipsX(txtId.Width) + 130))
        Label2.Top = Label1.Top
        txtSuperid.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Label2.Left) + VB6.PixelsToTwipsX(Label2.Width)))
        txtSuperid.Top = CmdOK.Top

        Label3.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(txtSuperid.Left) + VB6.PixelsToTwipsX(txtSuperid.Width) + 130))
        Label3.Top = Label1.Top
        txtSuperver.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Label3.Left) + VB6.PixelsToTwipsX(Label3.Width)))
        txtSuperver.Top = CmdOK.Top

        CmdQuery.Top = CmdOK.Top
        CmdQuery.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(CmdOK.Left) - 1200))


    End Sub
    ''' <summary>
    ''' Sql is appended verbatim after the WHERE clause, so it must start with " and".
    ''' </summary>
    Private Function InitLv(Optional ByRef Sql As String = "") As Boolean
        Dim l_oDs As BaseDataSet
        Dim ItmX As System.Windows.Forms.ListViewItem
        Dim sqlstr As String
        Dim resourceinfo As String
        resourceinfo = ""
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor ' 改变鼠标指针
        If StrType = "grp" Then
            ' The grp query joins group conditions on parent, version, group name, child and view
            ' type. The fun query joins cfgCondition on group name equal to c.subid. Both keep
            ' only rows where c.viewtype equals Viewtype.
            sqlstr = "select v.*,c.condition from V_TempG v LEFT OUTER JOIN CfgGroupCondition c ON v.SuperID = c.superid AND v.SuperVer = c.superver " & _
            " AND v.GroupName = c.name AND v.Subid = c.subid AND v.Tviewtype = c.viewtype " & _
            " WHERE (v.Tviewtype = v.Gviewtype) AND (v.GroupType = 0)  and (c.viewtype=" & Viewtype & ") "
        ElseIf StrType = "fun" Then
            '功能件
            sqlstr = "select v.*,c.LogicOperation,c.value,c.condition from V_TempG v LEFT OUTER JOIN " & _
            " cfgCondition c ON v.superid=c.superid and v.superver=c.superver " & _
            " and v.groupname=c.subid and " & _
            " v.tviewtype=c.viewtype " & _
            " where v.tviewtype=v.gviewtype and v.grouptype=1 " & _
            " and c.viewtype=" & Viewtype
        End If
        ' Sorting by GroupName and then superid keeps all rows of one parent and group pair
        ' together, so the header check below adds one header per run.
        sqlstr = sqlstr + Sql + " ORDER BY v.GroupName,v.superid"

        l_oDs = New BaseDataSet
        l_oDs.DbSelectFullSql(sqlstr, BaseDataSet.SelectType.Normal)

        ' An empty result clears the list, shows the message and returns while the wait cursor is
        ' still on.
        If l_oDs.RecordCount = 0 Then '如果没有记录
            LV.Items.Clear()
            MsgBox(ResourceComm.GetResourceInfo("M_Quresultnull"), MsgBoxStyle.Information)
            Exit Function
        End If

        LV.Items.Clear()

        While (Not l_oDs.EOF)
            ' resourceinfo holds the previous "superId<TAB>GroupName" key. Example: rows
            ' (P1,G1,S1), (P1,G1,S2), (P2,G1,S3) give a G1 header for P1, detail rows S1 and S2,
            ' then a G1 header for P2 and detail row S3.
            If Trim$(l_oDs.CurrentDataRow.Item("superId")) & vbTab & Trim$(l_oDs.CurrentDataRow.Item("GroupName")) <> resourceinfo Then

                If StrType = "grp" Then
                    ItmX = LV.Items.Add(Trim$(l_oDs.CurrentDataRow.Item("GroupName")), "part")
                ElseIf StrType = "fun" Then
                    '功能件
                    ItmX = LV.Items.Add(Trim$(l_oDs.CurrentDataRow.Item("GroupName")), "product")
                End If


                ItmX.SubItems.Add(CStr(l_oDs.CurrentDataRow.Item("Number")))

                ItmX.SubItems.Add(Trim$(l_oDs.CurrentDataRow.Item("superId")))
                resourceinfo = Trim$(l_oDs.CurrentDataRow.Item("superId")) & vbTab & Trim$(l_oDs.CurrentDataRow.Item("GroupName"))
                ItmX.SubItems.Add(CStr(l_oDs.CurrentDataRow.Item("superVer")))

                ' A functional header gets a condition summary only when LogicOperation equals the
                ' localized "disable" text or "quantity"+"as" text. Other values add no summary.
                If StrType = "fun" Then
                    '功能件
                    If Trim$(l_oDs.CurrentDataRow.Item("LogicOperation")) = ResourceComm.GetResourceInfo("C_Disable") Then
                        ItmX.SubItems.Add("（" & Trim$(l_oDs.CurrentDataRow.Item("Condition")) & "） " & ResourceComm.GetResourceInfo("C_Disable") & " （" & ResourceComm.GetResourceInfo("C_Disable") & "）")
                    ElseIf Trim$(l_oDs.CurrentDataRow.Item("LogicOperation")) = ResourceComm.GetResourceInfo("C_quantity") + ResourceComm.GetResourceInfo("M_As") Then
                        ItmX.SubItems.Add("（" & Trim$(l_oDs.CurrentDataRow.Item("Condition")) & "） " & ResourceComm.GetResourceInfo("C_Disable") & "  （" & ResourceComm.GetResourceInfo("C_quantity") & ResourceComm.GetResourceInfo("M_As") & "） " & l_oDs.CurrentDataRow.Item("Value"))
                    End If
                End If
            End If

            ' Each record also adds a detail row with blank text, which cmdOk_Click will refuse.
            ' The row carries parent, version, child id and, in fun mode, FunNum.
            ItmX = LV.Items.Add("")
            ItmX.SubItems.Add("")
            ItmX.SubItems.Add(Trim$(l_oDs.CurrentDataRow.Item("superId")))
            ItmX.SubItems.Add(CStr(l_oDs.CurrentDataRow.Item("superVer")))
            ItmX.SubItems.Add(Trim$(l_oDs.CurrentDataRow.Item("subID")))
            If StrType = "grp" Then
                ItmX.SubItems.Add("")
            ElseIf StrType = "fun" Then
                '功能件
                ItmX.SubItems.Add(CStr(l_oDs.CurrentDataRow.Item("FunNum")))
            End If


            If StrType = "grp" Then
                ' Grp mode adds a third row per record. Five blank subitems push the condition
                ' text into the seventh column, "cfg".
                ItmX = LV.Items.Add("")
                ItmX.SubItems.Add("")
                ItmX.SubItems.Add("")
                ItmX.SubItems.Add("")
                ItmX.SubItems.Add("")
                ItmX.SubItems.Add("")
                ItmX.SubItems.Add("（" & Trim$(l_oDs.CurrentDataRow.Item("Condition")) & "）" & "  " & ResourceComm.GetResourceInfo("C_Disable") & "  （" & ResourceComm.GetResourceInfo("C_SelectUse") & "）")

            End If
            l_oDs.MoveNext()
        End While
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Function

    Private Sub LV_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LV.DoubleClick
        ' A double-click runs the same check as OK, so double-clicking a detail row shows the
        ' selection prompt instead of closing.
        cmdOk_Click(CmdOK, New System.EventArgs())
    End Sub
End Class
