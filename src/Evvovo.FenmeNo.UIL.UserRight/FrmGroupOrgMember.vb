' A selection dialog that moves entries between a source list (lstSou) and a destination list
' (lstDes). The caller sets IsWkf, OperObj and Namestr before the form loads, and these pick one
' of three fillings: leaf document types in workflow mode, part and document types when OperObj is
' "right", or otherwise the members of FrmOrg.colX split by their Tag. In that last mode, adding
' or removing an entry also sets the matching colX Tag to 1 or 0. OK and Cancel only set Me.Tag
' and hide the form, so the caller can still read Me.Tag and lstDes afterwards.
#Region "命名空间的调用"
Imports Evvovo.FenmeNo
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Microsoft.VisualBasic.Compatibility
#End Region
Public Class FrmGroupOrgMember
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "窗体变量定义"
    Public frmX As BRL.UserControl.CustomForm
    Public IsWkf As Boolean      '用在工作流密级与密级在设置时，取组织成员时为人员，非组织成员时取密级和工作组
    ''' <summary>
    ''' When IsWkf is False, the value "right" selects the part and document type lists, and any
    ''' other value selects organisation-member mode.
    ''' </summary>
    Public OperObj As String
    ''' <summary>
    ''' In workflow mode, the names to move into lstDes on load: either one name, or names each
    ''' followed by a comma.
    ''' </summary>
    Public Namestr As String
#End Region

    ''' <summary>
    ''' Moves every selected source entry to lstDes. The loop runs backwards so RemoveAt does not
    ''' shift items not yet visited: with indices 1 and 3 selected, index 3 is removed first, so
    ''' index 1 still points at the right item.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
        Dim i As Short
        Dim StrObj As String
        Dim objOrg As User.OrgSele
        For i = lstSou.Items.Count - 1 To 0 Step -1
            If lstSou.GetSelected(i) Then
                StrObj = VB6.GetItemString(lstSou, i)
                lstDes.Items.Add(StrObj)
                lstSou.Items.RemoveAt(i)
                ' Only organisation-member mode marks the first colX object whose Item equals the
                ' moved text with Tag 1.
                If Not IsWkf And OperObj <> "right" Then
                    For Each objOrg In FrmOrg.colX
                        If objOrg.Item = StrObj Then
                            objOrg.Tag = 1
                            Exit For
                        End If
                    Next
                End If
            End If
        Next i
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.Tag = "Cancel"
        Me.Hide()
    End Sub

    Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
        Dim managerId As String
        Dim i As Short
        Dim StrObj As String
        Dim objOrg As User.OrgSele
        If lstDes.SelectedItems.Count > 0 Then
            If Not IsWkf And OperObj <> "right" Then
                Dim strOrgId As String = FrmOrg.CurrentOrg.OrgId
                ' managerId is compared below against each selected entry so the organisation's
                ' manager cannot be removed.
                User.UserCommFunc.GetOrgManager(strOrgId, managerId, "")
            End If
            For i = lstDes.Items.Count - 1 To 0 Step -1
                If lstDes.GetSelected(i) Then
                    StrObj = VB6.GetItemString(lstDes, i)
                    If Not IsWkf And OperObj <> "right" Then
                        ' The id is the text before the first four-space run, compared
                        ' case-insensitively; "zhang    Zhang San" yields "zhang".
                        If LCase(managerId) = LCase(Mid(StrObj, 1, InStr(1, StrObj, "    ") - 1)) Or LCase(managerId) = LCase(Mid(StrObj, 1, InStr(1, StrObj, "    ") - 1)) Then
                            MsgBox(ResourceComm.GetResourceInfo("M_orgleader"), MsgBoxStyle.Information)
                            ' Skips only this entry and jumps to Next i, so the other selected
                            ' entries are still processed.
                            GoTo Label1
                        End If
                    End If
                    lstSou.Items.Add(StrObj)
                    lstDes.Items.RemoveAt(i)
                    ' Resetting Tag to 0 makes a later load list this member in the source list
                    ' again.
                    If Not IsWkf And OperObj <> "right" Then
                        For Each objOrg In FrmOrg.colX
                            If objOrg.Item = StrObj Then
                                objOrg.Tag = 0
                                Exit For
                            End If
                        Next
                    End If
                End If
Label1:
            Next i
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.Tag = "OK"
        Me.Hide()
    End Sub

    Private Sub frmGroupOrgMember_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim objOrg As User.OrgSele
        Dim ColX As Collection
        Dim typeTable(,) As String
        Dim i As Short
        Dim j As Short
        InitText()
        
        If IsWkf = True Then
            ' The resource string is listed first, followed by element (1) of each leaf document
            ' type.
            lstSou.Items.Add(ResourceComm.GetResourceInfo("l"))
            ColX = Define.g_DocType.GetLeafDocType
            For i = 1 To ColX.Count
                lstSou.Items.Add(ColX.Item(i)(1))
            Next i
            If Namestr <> "" Then    '当轮替时，会取权限
                If InStr(1, Namestr, ",") = 0 Then
                    For i = 0 To lstSou.Items.Count - 1
                        ' A single name moves at most one entry, and the handler ends at the first
                        ' match.
                        If Namestr = VB6.GetItemString(lstSou, i) Then '原来有构件又有文档时,只有文档转过来时,构件不应该在转过来
                            lstDes.Items.Add(Namestr)
                            lstSou.Items.RemoveAt(i)
                            Exit Sub
                        End If
                    Next i
                Else
                    ' j is the insert position, so lstDes keeps the order of Namestr. For "A,B,",
                    ' A goes to index 0 and B to index 1, and Namestr shrinks to "B," and then to
                    ' "", which ends the loop.
                    j = 0
                    Do While Namestr <> ""      '防止权限少
                        Dim commaPos As Short
                        commaPos = InStr(1, Namestr, ",", 1)
                        Dim strName As String
                        strName = Microsoft.VisualBasic.Left(Namestr, commaPos - 1)
                        For i = 0 To lstSou.Items.Count - 1
                            If strName = VB6.GetItemString(lstSou, i) Then
                                lstDes.Items.Insert(j, strName)
                                j = j + 1
                                lstSou.Items.RemoveAt(i)
                                Exit For
                            End If
                        Next i
                        Namestr = Microsoft.VisualBasic.Mid(Namestr, commaPos + 1)
                    Loop
                End If
                Exit Sub
            End If
        Else
            ' The part type table is created on first use before it is read below.
            If Define.g_PartTypeProcess Is Nothing Then
                Call Define.InitPartType()
            End If
            If OperObj = "right" Then
                typeTable = VB6.CopyArray(Define.g_PartTypeProcess.ColPartType)
                For j = 0 To UBound(typeTable, 2) - 1
                    ' An entry is the row-0 value with the row-1 value in parentheses, so X and Y
                    ' give "X(Y)"; entries already in lstDes are not offered again.
                    If Me.bExist(typeTable(0, j) + "(" + typeTable(1, j) + ")", lstDes) = False Then
                        lstSou.Items.Add(typeTable(0, j) + "(" + typeTable(1, j) + ")")
                    End If
                Next j
                typeTable = VB6.CopyArray(Define.g_DocType.ColDocType)
                For j = 1 To UBound(typeTable, 2)
                    ' Document types whose row-0 value begins with "change" or "putout" in any
                    ' case are never offered.
                    If LCase(Microsoft.VisualBasic.Left(typeTable(0, j), 6)) <> "change" And LCase(Microsoft.VisualBasic.Left(typeTable(0, j), 6)) <> "putout" Then
                        If Me.bExist(typeTable(1, j), lstDes) = False Then
                            lstSou.Items.Add(typeTable(1, j))
                        End If
                    End If
                Next
                Exit Sub
            Else
                ' Objects with Tag 0 go to the source list and any other Tag goes to lstDes,
                ' mirroring what CmdAdd_Click and cmdDel_Click set.
                For j = 1 To FrmOrg.colX.Count
                    objOrg = FrmOrg.colX.Item(j)                    '  显示权限
                    With objOrg
                        If .Tag = 0 Then
                            lstSou.Items.Add(.Item)
                        Else
                            lstDes.Items.Add(.Item)
                        End If
                    End With
                Next
            End If
        End If
    End Sub

    Private Sub InitText()
        ' The &C and &O suffixes give the buttons Alt-key mnemonics.
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") & "(&C)"
        Me.cmdOK.Text = ResourceComm.GetResourceInfo("C_confirm") & "(&O)"
    End Sub

    ''' <summary>
    ''' A double click acts like the matching button on the current selection.
    ''' </summary>
    Private Sub lstDes_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDes.DoubleClick
        cmdDel_Click(cmdDel, New System.EventArgs())
    End Sub

    Private Sub lstSou_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSou.DoubleClick
        CmdAdd_Click(cmdAdd, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Exact, case-sensitive linear search; it returns the Boolean default False when nothing
    ''' matches.
    ''' </summary>
    Private Function bExist(ByRef strTemp As String, ByRef lst As ListBox) As Boolean
        Dim i As Short
        For i = 0 To lst.Items.Count - 1
            If strTemp = VB6.GetItemString(lst, i) Then
                bExist = True
                Exit For
            End If
        Next i
    End Function
End Class
