' Fills the lvInfo list view with the rows for whatever node is selected in the tvPS tree,
' choosing the content from the three-character prefix of the node's Tag. Product, group and
' function nodes add one row per part straight into lvInfo. Part nodes collect the part itself,
' its sub-parts and its group members into an array that is handed to lvInfo in one batch. Folder
' nodes list the documents of their parent part. Filter state held on the form (colPartProperty,
' objCfg, bCfg, bDate, bDocDate, strDate, viewtype) is copied onto each part or group object
' before it is queried, and any runtime error is reported through a single message box.
Option Explicit On 

Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.[Declare]
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.Common.Resource.ResourceComm
Imports Evvovo.FenmeNo.Common.[Function].FunctionComm
Imports Evvovo.FenmeNo.UIL.Common.CommCtrl
Imports Evvovo.FenmeNo.UIL.Common
Imports System.Reflection
Imports System.Drawing
Imports System.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Part.PartCommFunc
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.UIL.WorkFlow
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.RightClass

Partial Public Class FrmPSM
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' Rebuilds lvInfo for tvPS.SelectedNode. The Tag is expected to look like "prt__P100__3": a
    ''' three-letter kind, then fields separated by double underscores. Each branch below parses
    ''' only the fields its kind needs.
    ''' </summary>
    Private Sub FillLv()
        Dim items() As ListViewItem
        ' When intType is 1, 2 or 3 the list is left untouched, so the routine returns before
        ' reading the tree or changing any button or flag.
        If intType = 3 Or intType = 1 Or intType = 2 Then Exit Sub
        Dim cn As ColumnHeader
        Dim itmX As ListViewItem
        Dim objPDMPartGroup As PDMPartGroup
        Dim objPDMPart As PDMPart
        Dim colPart As Collection
        Dim ProductPartList As Collection
        Dim i As Integer
        Dim j As Integer
        Dim col As Integer
        Dim SplitStr As String
        Dim PType As String
        Dim IPos As Integer

        Dim nodeSel As TreeNode

        nodeSel = tvPS.SelectedNode
        ' With nothing selected the routine also returns here, before any visible state has
        ' changed.
        If nodeSel Is Nothing Then Exit Sub

        With nodeSel
            ' These flags and hidden buttons are set before the node kind is known, so they stay
            ' changed even if a branch later exits early or fails.
            bViewinfo = True
            bViewPic = False
            cmdApply.Visible = False
            cmdAllCheckOut.Visible = False
            cmdCancel.Visible = False
            cmdQuery.Visible = False
            cmdDel.Visible = False

            ' The AppStarting cursor marks the load. The normal exit, the error exit and the
            ' permission exit in the part branch all set it back.
            Me.Cursor = Cursors.AppStarting
            lvInfo.Items.Clear()
            SplitStr = .Tag.ToString
            ' The full tag is kept unchanged in doubleSelectNodeTag, while SplitStr is consumed
            ' field by field below.
            doubleSelectNodeTag = nodeSel.Tag.ToString
            PType = Strings.Left(SplitStr, 3)
            ' Errors from here on jump to Err_Handle. Examples are a tag missing a separator
            ' (InStr gives 0, so Strings.Left gets a length of -1) or a non-numeric version passed
            ' to CShort. Anything already added to lvInfo stays there.
            On Error GoTo Err_Handle
            Select Case PType
                Case "prd"
                    ' Drops the prefix and the first "__", so "prd__X1" leaves "X1" as the product
                    ' key passed to GetProductPart together with the current filter settings.
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    ProductPartList = GetProductPart(SplitStr, colPartProperty, objCfg, bCfg, bDate, strDate, bDocDate, viewtype)

                    ' Part layouts start with an "id" column. If lvInfo has no columns or shows
                    ' another layout, such as the document columns that start with FileName,
                    ' InitPartLv rebuilds them before any row is added. The prt, grp and fun
                    ' branches repeat this test.
                    If lvInfo.Columns.Count > 0 Then
                        If lvInfo.Columns(0).Name <> "id" Then
                            '要重新加载
                            InitPartLv()
                        End If
                    Else
                        '要重新加载
                        InitPartLv()

                    End If

                    For Each objPDMPart In ProductPartList
                        ' The first column holds the trimmed id. The loop from column 1 fills the
                        ' remaining cells by column Name, so each column's Name must be a key that
                        ' GetValue understands.
                        itmX = lvInfo.Items.Add(Trim(objPDMPart.GetValue("id")))
                        For col = 1 To lvInfo.Columns.Count - 1
                            cn = lvInfo.Columns(col)
                            ' DBNull values become empty strings, so an unset property shows as a
                            ' blank cell instead of breaking the string handling below.
                            SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                            If cn.Name = "createtime" Then
                                If SplitStr <> "" Then
                                    ' Non-empty creation times are reformatted to a fixed
                                    ' year-month-day, 24-hour pattern; blank values stay blank.
                                    SplitStr = VB6.Format(SplitStr, "yyyy-MM-dd HH:mm:ss")
                                End If
                                itmX.SubItems.Add(SplitStr)

                            ElseIf cn.Name = "status" Then
                                ' Status codes 0 and 1 both show the effective text, 2 shows the
                                ' checked-out text and 16 the disused text. Any other code is
                                ' shown as the raw number. Every branch uses this same mapping.
                                If SplitStr = "1" Or SplitStr = "0" Then
                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                ElseIf SplitStr = "2" Then
                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                ElseIf SplitStr = "16" Then
                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                End If
                                itmX.SubItems.Add(SplitStr)
                            Else
                                itmX.SubItems.Add(SplitStr)
                            End If
                        Next

                    Next
                Case "prt"

                    '根据Tag解析部件属性
                    objPDMPart = New PDMPart
                    '部件编号
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    ' After the prefix is dropped, "P100__3" remains. IPos finds the separator, so
                    ' Left gives the part ID "P100" and the text after the separator becomes the
                    ' version through CShort.
                    IPos = InStr(SplitStr, "__")
                    objPDMPart.PartID = Strings.Left(SplitStr, IPos - 1)

                    '版本
                    objPDMPart.Ver = CShort(Mid(SplitStr, IPos + 2))

                    ' The part carries the form's property list, configuration and date filters,
                    ' so the property load and the sub-part queries below return data for the same
                    ' view as the tree.
                    objPDMPart.PartProperty = colPartProperty
                    objPDMPart.Cfg = objCfg
                    objPDMPart.IsCfg = bCfg

                    objPDMPart.BDate = bDate
                    objPDMPart.BDocDate = bDocDate
                    objPDMPart.CfgDate = strDate
                    ' Outside ZfjVer mode, a part node that has a parent is checked for view right
                    ' on the partmaster object at this version; a root part node skips the check.
                    ' Without the right, the user is told and the routine returns after restoring
                    ' the cursor, leaving lvInfo empty.
                    If Not Define.g_ClientConfig.ZfjVer Then
                        '对于非军工模式下，只有虚拟认养模式下没有浏览权限的，才不能查看
                        If nodeSel.Parent IsNot Nothing Then
                            If Not Define.g_RightClass.IfHasObjRight("partmaster", objPDMPart.PartID, RightDEL.RightType.right_view, objPDMPart.Ver) Then
                                MsgBox(GetResourceInfoReplace("M_NoPerToViewPartStru"), MsgBoxStyle.Information)
                                Me.Cursor = Cursors.Default
                                Exit Sub
                            End If
                        End If
                    End If
                    ' GetProperty loads the values that GetValue reads for the part's own row
                    ' below.
                    objPDMPart.GetProperty()
                    objPDMPart.ViewType = viewtype


                    If lvInfo.Columns.Count > 0 Then
                        If lvInfo.Columns(0).Name <> "id" Then
                            '要重新加载
                            InitPartLv()
                        End If
                    Else
                        '要重新加载
                        InitPartLv()

                    End If
                    ' i counts rows from 1 while items is indexed from 0. The selected part itself
                    ' fills items(0), and each later row grows the array by one with ReDim
                    ' Preserve before filling items(i - 1).
                    i = 1
                    ReDim Preserve items(i - 1)
                    ' Unlike the other branches, the visible first column here is the
                    ' EvvovoObjectId, while the id value is stored in the item's Name once the row
                    ' is complete.
                    items(i - 1) = New ListViewItem(objPDMPart.GetValue("EvvovoObjectId"))
                    For col = 1 To lvInfo.Columns.Count - 1
                        cn = lvInfo.Columns(col)
                        SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                        If cn.Name = "createtime" Then
                            If SplitStr <> "" Then
                                SplitStr = VB6.Format(SplitStr, "yyyy-MM-dd HH:mm:ss")
                            End If
                            items(i - 1).SubItems.Add(SplitStr)
                        ElseIf cn.Name = "status" Then
                            If SplitStr = "1" Or SplitStr = "0" Then
                                SplitStr = GetResourceInfo("M_effect")  '有效
                            ElseIf SplitStr = "2" Then
                                SplitStr = GetResourceInfo("C_checkout") '检出
                            ElseIf SplitStr = "16" Then
                                SplitStr = GetResourceInfo("C_disuse")   '失效
                            End If
                            items(i - 1).SubItems.Add(SplitStr)
                        Else
                            items(i - 1).SubItems.Add(SplitStr)
                        End If

                    Next
                    ' Name carries the id, so the row can be looked up by key even though its
                    ' first column shows the object id.
                    items(i - 1).Name = objPDMPart.GetValue("id")

                    ' When bExpand is set, the sub-parts already loaded for the tree
                    ' (tvPS.CurSubPart) are reused instead of querying again. The flag is then
                    ' cleared so that the next fill queries afresh.
                    If bExpand Then
                        ProductPartList = tvPS.CurSubPart


                        bExpand = False
                    Else
                        ' Each attribute in attrSortSet is prefixed with p. if it is a parttopart
                        ' property or v. if it is a partrevision property; attributes of any other
                        ' kind are dropped. For example, {"seq","name"} classed as parttopart and
                        ' partrevision gives "order by p.seq,v.name,".
                        If attrSortSet.Count > 0 Then
                            Dim orderByStr As String
                            orderByStr = "order by "
                            For j = 1 To attrSortSet.Count
                                If CheckPropType(attrSortSet(j).ToString) = "parttopart" Then
                                    orderByStr = orderByStr & "p." & attrSortSet(j).ToString & ","
                                ElseIf CheckPropType(attrSortSet(j).ToString) = "partrevision" Then
                                    orderByStr = orderByStr & "v." & attrSortSet(j).ToString & ","
                                End If
                            Next
                            ' If no attribute qualified, only "order by " remains, which trims to
                            ' nothing, so an empty clause is passed. Otherwise the trailing comma
                            ' is cut and " asc" is appended, giving "order by p.seq,v.name asc".
                            If Trim(Replace(orderByStr, "order by ", "")) <> "" Then
                                orderByStr = Mid(orderByStr, 1, Len(orderByStr) - 1) & " asc"
                            Else
                                orderByStr = ""
                            End If
                            ' The rows returned by SubPart2 are read below as Collections keyed by
                            ' column name.
                            ProductPartList = objPDMPart.SubPart2(orderByStr) '取零阶
                        Else
                            ProductPartList = objPDMPart.SubPart2("") '取零阶
                        End If
                    End If

                    ' i moves past the part's own row, so the first sub-part lands in items(1).
                    i = i + 1
                    For Each colPart In ProductPartList
                        ReDim Preserve items(i - 1)
                        ' Sub-part rows use the same layout as the part row: the object id as
                        ' text, the id as Name, the creation time formatted and the status
                        ' translated.
                        items(i - 1) = New ListViewItem(CStr(colPart("EvvovoObjectId")))
                        For col = 1 To lvInfo.Columns.Count - 1
                            cn = lvInfo.Columns(col)
                            SplitStr = IIf(IsDBNull(colPart(cn.Name)), "", colPart(cn.Name))
                            If cn.Name = "createtime" Then
                                If SplitStr <> "" Then
                                    SplitStr = VB6.Format(SplitStr, "yyyy-MM-dd HH:mm:ss")
                                End If
                                items(i - 1).SubItems.Add(SplitStr)
                            ElseIf cn.Name = "status" Then
                                If SplitStr = "1" Or SplitStr = "0" Then
                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                ElseIf SplitStr = "2" Then
                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                ElseIf SplitStr = "16" Then
                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                End If
                                items(i - 1).SubItems.Add(SplitStr)
                            Else
                                items(i - 1).SubItems.Add(SplitStr)
                            End If

                        Next
                        items(i - 1).Name = colPart("id")
                        i = i + 1
                    Next

                    '最新版本再缺省显示“子件”、“配套件”的展开状态
                    If chkCfg.CheckState <> CheckState.Unchecked Then
                        ' When chkCfg is checked or indeterminate, each group of the part is
                        ' listed after the sub-parts. Group member rows get the status translation
                        ' but not the creation-time formatting.
                        For Each objPDMPartGroup In objPDMPart.SubGroup
                            objPDMPartGroup.ViewType = viewtype

                            ' For a type 0 group with exactly one member, red is set by every
                            ' column except status, so the row turns red whenever any non-status
                            ' column follows id. With several members, every row is red.
                            If objPDMPartGroup.GroupType = 0 Then

                                ProductPartList = objPDMPartGroup.SubPart
                                If ProductPartList.Count = 1 Then
                                    For Each objPDMPart In ProductPartList
                                        '部件节点全都以部件的形式存在

                                        ReDim Preserve items(i - 1)
                                        items(i - 1) = New ListViewItem(Trim(objPDMPart.GetValue("id")))


                                        For col = 1 To lvInfo.Columns.Count - 1
                                            cn = lvInfo.Columns(col)
                                            SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                                            If cn.Name = "status" Then
                                                If SplitStr = "1" Or SplitStr = "0" Then
                                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                                ElseIf SplitStr = "2" Then
                                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                                ElseIf SplitStr = "16" Then
                                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                                End If
                                                items(i - 1).SubItems.Add(SplitStr)

                                            Else
                                                items(i - 1).SubItems.Add(SplitStr)
                                                items(i - 1).ForeColor = Color.Red

                                            End If
                                        Next
                                        i = i + 1
                                    Next
                                Else


                                    For Each objPDMPart In ProductPartList
                                        '部件节点全都以部件的形式存在
                                        ReDim Preserve items(i - 1)
                                        items(i - 1) = New ListViewItem(Trim(objPDMPart.GetValue("id")))


                                        For col = 1 To lvInfo.Columns.Count - 1
                                            cn = lvInfo.Columns(col)
                                            SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                                            If cn.Name = "status" Then
                                                If SplitStr = "1" Or SplitStr = "0" Then
                                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                                ElseIf SplitStr = "2" Then
                                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                                ElseIf SplitStr = "16" Then
                                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                                End If
                                            End If
                                            items(i - 1).SubItems.Add(SplitStr)
                                            items(i - 1).ForeColor = Color.Red
                                        Next
                                        i = i + 1
                                    Next
                                End If

                            Else
                                ' Groups of any type other than 0 are listed the same way, also
                                ' with red rows.
                                ProductPartList = objPDMPartGroup.SubPart
                                For Each objPDMPart In ProductPartList
                                    '部件节点全都以部件的形式存在
                                    ReDim Preserve items(i - 1)
                                    items(i - 1) = New ListViewItem(Trim(objPDMPart.GetValue("id")))


                                    For col = 1 To lvInfo.Columns.Count - 1
                                        cn = lvInfo.Columns(col)
                                        SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                                        If cn.Name = "status" Then
                                            If SplitStr = "1" Or SplitStr = "0" Then
                                                SplitStr = GetResourceInfo("M_effect")  '有效
                                            ElseIf SplitStr = "2" Then
                                                SplitStr = GetResourceInfo("C_checkout") '检出
                                            ElseIf SplitStr = "16" Then
                                                SplitStr = GetResourceInfo("C_disuse")   '失效
                                            End If
                                            items(i - 1).SubItems.Add(SplitStr)

                                        Else
                                            items(i - 1).SubItems.Add(SplitStr)
                                            items(i - 1).ForeColor = Color.Red

                                        End If
                                    Next
                                    i = i + 1
                                Next
                            End If
                        Next

                    Else '版本查看
                        ' In version view (chkCfg unchecked), members of type 0 groups are red and
                        ' members of type 1 groups are blue. For Each keeps enumerating the
                        ' SubGroup collection it started with, so reusing ProductPartList for each
                        ' group's SubPart inside the loop does not disturb the outer loop.
                        ProductPartList = objPDMPart.SubGroup
                        For Each objPDMPartGroup In ProductPartList
                            objPDMPartGroup.ViewType = viewtype
                            ProductPartList = objPDMPartGroup.SubPart
                            For Each objPDMPart In ProductPartList
                                ReDim Preserve items(i - 1)
                                If objPDMPartGroup.GroupType = 0 Then
                                    items(i - 1) = New ListViewItem(Trim(objPDMPart.GetValue("id")))
                                    items(i - 1).ForeColor = Color.Red
                                ElseIf objPDMPartGroup.GroupType = 1 Then
                                    items(i - 1) = New ListViewItem(Trim(objPDMPart.GetValue("id")))
                                    items(i - 1).ForeColor = Color.Blue
                                End If


                                For col = 1 To lvInfo.Columns.Count - 1
                                    cn = lvInfo.Columns(col)
                                    SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                                    If cn.Name = "status" Then
                                        If SplitStr = "1" Or SplitStr = "0" Then
                                            SplitStr = GetResourceInfo("M_effect")  '有效
                                        ElseIf SplitStr = "2" Then
                                            SplitStr = GetResourceInfo("C_checkout") '检出
                                        ElseIf SplitStr = "16" Then
                                            SplitStr = GetResourceInfo("C_disuse")   '失效
                                        End If
                                        items(i - 1).SubItems.Add(SplitStr)

                                    Else
                                        items(i - 1).SubItems.Add(SplitStr)
                                    End If

                                Next

                                i = i + 1
                            Next
                        Next
                    End If

                    ' Only the prt branch assigns the collected array to FillListViewItem and
                    ' calls FillData, with VirtualFillMode switched off, instead of adding items
                    ' to lvInfo directly.
                    lvInfo.VirtualFillMode = False
                    lvInfo.FillListViewItem = items

                    lvInfo.FillData()

                Case "grp"
                    ' Group tags carry three fields after the prefix: owner part ID, owner version
                    ' and group name. For example, "grp__P100__3__Std" gives SuperId "P100",
                    ' SuperVer 3 and Name "Std". GroupType is fixed at 0 for this kind.
                    objPDMPartGroup = New PDMPartGroup
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    IPos = InStr(SplitStr, "__")
                    objPDMPartGroup.SuperId = Strings.Left(SplitStr, IPos - 1)

                    ' The second Mid skips the next separator, leaving "3__Std" to be split into
                    ' version and name.
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    IPos = InStr(SplitStr, "__")
                    objPDMPartGroup.SuperVer = CShort(Strings.Left(SplitStr, IPos - 1))
                    objPDMPartGroup.Name = Mid(SplitStr, IPos + 2)
                    objPDMPartGroup.GroupType = 0

                    ' The filter state is copied as in the part branch, so SubPart returns members
                    ' for the same configuration and dates.
                    objPDMPartGroup.PartProperty = colPartProperty
                    objPDMPartGroup.Cfg = objCfg
                    objPDMPartGroup.IsCfg = bCfg

                    objPDMPartGroup.BDate = bDate
                    objPDMPartGroup.BDocDate = bDocDate
                    objPDMPartGroup.CfgDate = strDate
                    objPDMPartGroup.ViewType = viewtype

                    If lvInfo.Columns.Count > 0 Then
                        If lvInfo.Columns(0).Name <> "id" Then
                            '要重新加载
                            InitPartLv()

                        End If
                    Else
                        '要重新加载
                        InitPartLv()

                    End If

                    ' Each member becomes a row added straight to lvInfo. Only the status column
                    ' is translated here, so createtime keeps its stored format.
                    ProductPartList = objPDMPartGroup.SubPart
                    For Each objPDMPart In ProductPartList

                        itmX = lvInfo.Items.Add(Trim(objPDMPart.GetValue("id")))
                        For col = 1 To lvInfo.Columns.Count - 1
                            cn = lvInfo.Columns(col)
                            SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                            If cn.Name = "status" Then
                                If SplitStr = "1" Or SplitStr = "0" Then
                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                ElseIf SplitStr = "2" Then
                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                ElseIf SplitStr = "16" Then
                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                End If
                                itmX.SubItems.Add(SplitStr)
                            Else
                                itmX.SubItems.Add(SplitStr)
                            End If

                        Next
                    Next


                Case "fun"
                    ' Function nodes use the same three-field tag as group nodes and differ only
                    ' in having GroupType 1.
                    objPDMPartGroup = New PDMPartGroup
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    IPos = InStr(SplitStr, "__")
                    objPDMPartGroup.SuperId = Strings.Left(SplitStr, IPos - 1)

                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    IPos = InStr(SplitStr, "__")
                    objPDMPartGroup.SuperVer = CShort(Strings.Left(SplitStr, IPos - 1))
                    objPDMPartGroup.Name = Mid(SplitStr, IPos + 2)
                    objPDMPartGroup.GroupType = 1

                    objPDMPartGroup.PartProperty = colPartProperty
                    objPDMPartGroup.Cfg = objCfg
                    objPDMPartGroup.IsCfg = bCfg

                    objPDMPartGroup.BDate = bDate
                    objPDMPartGroup.BDocDate = bDocDate
                    objPDMPartGroup.CfgDate = strDate
                    objPDMPartGroup.ViewType = viewtype

                    If lvInfo.Columns.Count > 0 Then
                        If lvInfo.Columns(0).Name <> "id" Then
                            '要重新加载
                            InitPartLv()

                        End If
                    Else
                        '要重新加载
                        InitPartLv()

                    End If

                    ' Rows are built exactly as for group nodes.
                    ProductPartList = objPDMPartGroup.SubPart
                    For Each objPDMPart In ProductPartList

                        itmX = lvInfo.Items.Add(Trim(objPDMPart.GetValue("id")))
                        For col = 1 To lvInfo.Columns.Count - 1
                            cn = lvInfo.Columns(col)
                            SplitStr = IIf(IsDBNull(objPDMPart.GetValue(cn.Name)), "", objPDMPart.GetValue(cn.Name))
                            If cn.Name = "status" Then
                                If SplitStr = "1" Or SplitStr = "0" Then
                                    SplitStr = GetResourceInfo("M_effect")  '有效
                                ElseIf SplitStr = "2" Then
                                    SplitStr = GetResourceInfo("C_checkout") '检出
                                ElseIf SplitStr = "16" Then
                                    SplitStr = GetResourceInfo("C_disuse")   '失效
                                End If
                                itmX.SubItems.Add(SplitStr)
                            Else
                                itmX.SubItems.Add(SplitStr)
                            End If

                        Next
                    Next


                Case "fld"
                    objPDMPart = New PDMPart
                    Dim itmY As ListViewItem
                    Dim strArr() As String

                    ' Folder nodes use the document layout, whose first column is FileName.
                    ' InitDocLv(True) rebuilds it when another layout is showing or when there are
                    ' no columns.
                    If lvInfo.Columns.Count > 0 Then
                        If lvInfo.Columns(0).Name <> "FileName" Then
                            InitDocLv(True)
                        End If
                    Else
                        InitDocLv(True)
                    End If

                    '找到父节点的Tag值
                    nodeSel = .Parent
                    ' A folder's documents belong to its parent part, so the parent's tag is
                    ' parsed as a part tag: "prt__P100__3" gives part P100 and version 3 for
                    ' GetPartDocFile. nodeSel now points at the parent, but the With block still
                    ' refers to the selected folder node. A folder with no parent raises an error
                    ' into Err_Handle.
                    SplitStr = nodeSel.Tag.ToString
                    PType = Strings.Left(SplitStr, 3)
                    SplitStr = Mid(SplitStr, InStr(SplitStr, "__") + 2)
                    IPos = InStr(SplitStr, "__")
                    Dim partdoclist1 As Collection = GetPartDocFile(Strings.Left(SplitStr, IPos - 1), CInt(Mid(SplitStr, IPos + 2)))
                    ' Each entry is a string array. Index 0 becomes the row Name, 1 the displayed
                    ' file name, 2 the size in bytes, 3 the version, 4 the row Tag, 5 the holder
                    ' and 6 the creator.
                    For Each strArr In partdoclist1

                        itmY = lvInfo.Items.Add(strArr(1))
                        If strArr(2) = "" Then
                            itmY.SubItems.Add("")
                        Else
                            ' Sizes are shown in KB rounded up. For example, 2048 bytes gives 2,
                            ' and 2049 gives 3 (2049 \ 1024 = 2, plus 1). An empty size gives a
                            ' blank cell.
                            If CLng(strArr(2)) Mod 1024 = 0 Then
                                itmY.SubItems.Add(CStr(CLng(strArr(2)) \ 1024)) '文件大小
                            Else
                                itmY.SubItems.Add(CStr(CLng(strArr(2)) \ 1024 + 1)) '文件大小
                            End If

                        End If
                        ' The content column is left blank. The version, holder and creater cells
                        ' are named so they can be read back by name.
                        itmY.SubItems.Add("") '文档内容
                        itmY.SubItems.Add(strArr(3)).Name = "version" '文档版本
                        itmY.SubItems.Add(strArr(5)).Name = "holder"
                        itmY.SubItems.Add(strArr(6)).Name = "creater"
                        itmY.Name = strArr(0)
                        itmY.Tag = strArr(4)

                    Next
                    ' bViewPic is set only for folder nodes, after every document row has been
                    ' added.
                    bViewPic = True
                ' Document nodes fall through with lvInfo cleared and no rows added.
                Case "doc"

            End Select

            ' Every kind that completes, including doc, shows lvInfo instead of stBom.
            ' selectedNode is taken from the tree rather than from nodeSel, because the folder
            ' branch moved nodeSel to the parent.
            lvInfo.Visible = True
            stBom.Visible = False

            selectedNode = tvPS.SelectedNode

            Me.Cursor = Cursors.Arrow
            Exit Sub
' On any error, the reason text is shown followed by Err.Description. lvInfo, stBom and
' selectedNode are left as they were when the failure happened, and only the cursor is restored.
Err_Handle:
            MsgBox(GetResourceInfo("M_ErrorReason") & Err.Description)
            Me.Cursor = Cursors.Arrow
        End With
    End Sub


End Class
