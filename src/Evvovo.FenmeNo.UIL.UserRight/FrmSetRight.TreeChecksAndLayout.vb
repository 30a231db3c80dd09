' Manages the tri-state check tree lvPChild, resizes the form's tabbed layout, and handles deletes
' from the part-property context menu. Each node's "Check" column value picks its state image. A
' left click on that image toggles the node through SetCheckedNode, which pushes the new state
' down to all descendants and then recomputes every ancestor, all inside one BeginUpdate/EndUpdate
' pair. Focusing a node copies that row's yes/no cells into the lvPChildRight check list. The
' resize handler sizes every tab's controls from SSTab1, which is itself sized from the form.
#Region "   Option   "
Option Strict Off
Option Explicit On
#End Region

#Region "   Imports  "

Imports Evvovo.FenmeNo.UIL.Common

Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils

Imports System.Drawing
Imports System.Windows.Forms

Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Resource = Evvovo.FenmeNo.Common.Resource.ResourceComm

#End Region

Partial Public Class FrmSetRight
    Inherits CustomForm


#Region "   处理属性权限下文件的节点设置问题"

    ''' <summary>
    ''' Any node with a Tag enables cmdRightOk. Leaf rows fill the lvPChildRight checks from their
    ''' own cells, and every other tagged node clears all of those checks.
    ''' </summary>
    Private Sub lvPChild_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles lvPChild.FocusedNodeChanged

        Dim node As TreeListNode = e.Node

        If e.Node Is Nothing Then Exit Sub
        If e.Node.Tag Is Nothing Then
            Exit Sub
        End If

        cmdRightOk.Enabled = True

        '显示值
        Dim i As Integer, j As Integer
        If node.Tag.ToString = "leaf" Then

            For i = 0 To lvPChildRight.Items.Count - 1
                ' Cell columns start two past the check list, so item 0 reads column 2 and item 1
                ' reads column 3. A check is set only when the cell text equals the localized
                ' "M_yes" string exactly.
                If CStr(node(i + 2)) = Resource.GetResourceInfo("M_yes") Then
                    Me.lvPChildRight.Items.Item(i).Checked = True
                Else
                    Me.lvPChildRight.Items.Item(i).Checked = False
                End If
            Next i
        Else
            For j = 0 To lvPChildRight.Items.Count - 1
                Me.lvPChildRight.Items.Item(j).Checked = False
            Next j
        End If
    End Sub

    ''' <summary>
    ''' Unchecked maps to image 0, Checked to 1, and any other value, such as Indeterminate, to 2.
    ''' The state image list must follow that order.
    ''' </summary>
    Private Sub lvPChild_GetStateImage(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.GetStateImageEventArgs) Handles lvPChild.GetStateImage
        Dim nodeState As CheckState = CType(e.Node.GetValue("Check"), CheckState)
        If nodeState = CheckState.Unchecked Then
            e.NodeImageIndex = 0
        ElseIf nodeState = CheckState.Checked Then
            e.NodeImageIndex = 1
        Else
            e.NodeImageIndex = 2
        End If
    End Sub

    Private Sub lvPChild_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPChild.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim hInfo As TreeListHitInfo = lvPChild.CalcHitInfo(New System.Drawing.Point(e.X, e.Y))

            ' Only a hit on the state image toggles the node. A click on the row's text just
            ' focuses it.
            If hInfo.HitInfoType = HitInfoType.StateImage Then
                SetCheckedNode(hInfo.Node)
            End If

        End If
    End Sub

    ''' <summary>
    ''' A Checked node becomes Unchecked, and an Unchecked or Indeterminate node becomes Checked.
    ''' Children must be set before parents are recomputed, because the parent pass reads the
    ''' sibling values.
    ''' </summary>
    Private Sub SetCheckedNode(ByVal node As TreeListNode)
        Dim nodeState As CheckState = CType(node.GetValue("Check"), CheckState)
        If nodeState = CheckState.Indeterminate Or nodeState = CheckState.Unchecked Then
            nodeState = CheckState.Checked
        Else
            nodeState = CheckState.Unchecked
        End If
        lvPChild.BeginUpdate()
        node("Check") = nodeState
        SetCheckedChildNodes(node, nodeState)
        SetCheckedParentNodes(node, nodeState)
        lvPChild.EndUpdate()
    End Sub

    ''' <summary>
    ''' Depth-first recursion gives every descendant the same state, at any depth.
    ''' </summary>
    Private Sub SetCheckedChildNodes(ByVal node As TreeListNode, ByVal check As CheckState)
        Dim i As Integer
        For i = 0 To node.Nodes.Count - 1

            node.Nodes(i)("Check") = check
            SetCheckedChildNodes(node.Nodes(i), check)
        Next
    End Sub

    ''' <summary>
    ''' The parent becomes Indeterminate if any of its children, the clicked node included, differs
    ''' from check, and otherwise takes check. Each recursive step passes the original check, not
    ''' the parent's new value. For example, if child A is checked while sibling B is unchecked, the
    ''' parent becomes Indeterminate. The grandparent then finds that parent differs from Checked,
    ''' so it also becomes Indeterminate.
    ''' </summary>
    Private Sub SetCheckedParentNodes(ByVal node As TreeListNode, ByVal check As CheckState)
        If node.ParentNode Is Nothing Then Return
        Dim state As Boolean = False
        Dim i As Integer
        For i = 0 To node.ParentNode.Nodes.Count - 1
            ' One mismatch is enough, so the loop stops at the first one.
            If Not check.Equals(node.ParentNode.Nodes(i)("Check")) Then
                state = Not state
                Exit For
            End If
        Next
        node.ParentNode("Check") = IIf(state, CheckState.Indeterminate, check)
        SetCheckedParentNodes(node.ParentNode, check)
    End Sub

#End Region

#Region "   窗口大小设置问题       "

    ''' <summary>
    ''' All sizes are pixel offsets from SSTab1, so controls inside the tabs must be laid out after
    ''' SSTab1 is sized. Any exception raised during layout is shown in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub frmSetRight_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try

            SSTab1.Top = 2
            SSTab1.Width = Me.Width - 7
            ' The 70 pixels left below the tab strip hold the buttons. Cancel sits 7 pixels under
            ' the tab, 10 pixels in from its right edge, and OK sits 80 pixels to the left of
            ' Cancel.
            SSTab1.Height = Me.Height - 70

            cmdCancel.Top = SSTab1.Top + SSTab1.Height + 7
            cmdRightOk.Top = cmdCancel.Top
            cmdCancel.Left = SSTab1.Left + SSTab1.Width - cmdCancel.Width - 10
            cmdRightOk.Left = cmdCancel.Left - 80

            Me.lvDocView.Width = Me.SSTab1.Width - 10
            ' The document list leaves 150 pixels below it for the rights frame, which starts 12
            ' pixels under the list.
            Me.lvDocView.Height = Me.SSTab1.Height - 150

            Me.Frame2.Top = Me.lvDocView.Top + Me.lvDocView.Height + 12
            Me.Frame2.Width = Me.lvDocView.Width
            Me.lvDocRight.Width = Me.Frame2.Width - 7

            Me.lvChangeDoc.Width = Me.lvDocView.Width
            Me.lvChangeDoc.Height = Me.lvDocView.Height

            Me.Frame4.Top = Me.Frame2.Top
            Me.Frame4.Width = Me.Frame2.Width
            Me.lvChDocRight.Left = Me.lvDocRight.Left
            Me.lvChDocRight.Width = Me.lvDocRight.Width

            ' lvDocForm gives up SSTab4's width, and SSTab4 is then placed directly to its right.
            Me.lvDocForm.Width = Me.lvDocView.Width - Me.SSTab4.Width
            Me.lvDocForm.Height = Me.lvDocView.Height

            Me.Frame7.Top = Me.Frame2.Top
            Me.Frame7.Width = Me.Frame2.Width
            Me.lvDocFormRight.Width = Me.lvDocRight.Width

            Me.SSTab4.Left = Me.lvDocForm.Left + Me.lvDocForm.Width
            Me.SSTab4.Height = Me.lvDocView.Height

            Me.lvDocFormRight.Left = Me.lvChDocRight.Left

            Me.lvFormAttr.Height = Me.SSTab4.Height - 60
            Me.lvFormFlow.Height = Me.SSTab4.Height - 60

            ' Frame1 and Frame6 split the usable width in a 1.82 to 1.18 ratio. For example, a
            ' 610-pixel tab leaves 600, so Frame1 gets 364 and Frame6 gets 236.
            Me.Frame1.Width = CInt((SSTab1.Width - 10) * 1.82 / 3)
            Me.Frame1.Height = SSTab1.Height - 30

            Me.lvPartProp.Width = Me.Frame1.Width - 10
            Me.lvPartProp.Height = Me.Frame1.Height - 60

            Me.Frame6.Left = Me.Frame1.Left + Me.Frame1.Width
            Me.Frame6.Width = CInt((SSTab1.Width - 10) * 1.18 / 3)
            Me.Frame6.Height = Me.Frame1.Height

            Me.lvPartRight.Top = OptionPartall.Top + OptionPartall.Height + 5
            Me.lvPartRight.Width = Me.Frame6.Width - 10

            Me.SSTab2.Top = Me.lvPartRight.Top + Me.lvPartRight.Height + 5
            Me.SSTab2.Width = Me.lvPartRight.Width
            ' SSTab2 fills what remains of Frame6 below lvPartRight, less 40 pixels.
            Me.SSTab2.Height = Me.Frame6.Height - Me.lvPartRight.Height - 40

            Me.lvPEdit.Width = Me.SSTab2.Width - 10
            Me.lvPEdit.Height = Me.SSTab2.Height - 60

            Me.lvPPEdit.Width = Me.lvPEdit.Width
            Me.lvPPEdit.Height = Me.lvPEdit.Height

            Me.lvFlowEdit.Width = Me.lvPEdit.Width
            Me.lvFlowEdit.Height = Me.lvPEdit.Height

            Me.lvPChild.Width = Me.lvDocView.Width
            Me.lvPChild.Height = Me.lvDocView.Height

            Me.Frame10.Top = Me.Frame2.Top
            Me.Frame10.Width = Me.Frame2.Width
            Me.lvPChildRight.Left = Me.lvDocRight.Left
            Me.lvPChildRight.Width = Me.lvDocRight.Width

            Me.Frame12.Height = Me.SSTab1.Height - 30
            Me.Frame14.Height = Me.Frame12.Height

            Me.Frame14.Width = Me.SSTab1.Width - Me.Frame12.Width - 7
            Me.lvTemplate.Width = Me.Frame14.Width - 7
            Me.lvTemplate.Height = Me.Frame14.Height - 117

            Me.Frame15.Top = Me.lvTemplate.Top + Me.lvTemplate.Height + 4
            Me.Frame15.Width = Me.lvTemplate.Width

            Me.lvTemRight.Width = Me.Frame15.Width - 7

            ' If only lvView is visible, it takes the full width. If only lvSys is visible, it
            ' takes the full width instead. In every other case the two lists sit side by side at
            ' equal width, with lvSys on the left.
            If Me.lvView.Visible = True And Me.lvSys.Visible = False Then
                Me.lvView.Left = 7
                Me.lvView.Width = Me.SSTab1.Width - 14
                Me.lvView.Height = Me.SSTab1.Height - 127

                Me.Frame3.Left = Me.lvView.Left
                Me.Frame3.Width = Me.lvView.Width
                Me.Frame3.Top = Me.lvView.Top + Me.lvView.Height + 4

                Me.lvViewRight.Left = 4
                Me.lvViewRight.Width = Me.Frame3.Width - 7


                ' Both option buttons are right-aligned to lvViewRight's right edge, with a
                ' 4-pixel gap between them.
                Me.OptionViewDel.Left = Me.lvViewRight.Left + Me.lvViewRight.Width - Me.OptionViewDel.Width
                Me.Optionviewall.Left = Me.OptionViewDel.Left - Me.Optionviewall.Width - 4


            ElseIf Me.lvView.Visible = False And Me.lvSys.Visible = True Then
                Me.lvSys.Left = 7
                Me.lvSys.Width = Me.SSTab1.Width - 14
                Me.lvSys.Height = Me.SSTab1.Height - 127

                Me.Frame5.Left = Me.lvSys.Left
                Me.Frame5.Width = Me.lvSys.Width
                Me.Frame5.Top = Me.lvSys.Top + Me.lvSys.Height + 4

                Me.lvSysRight.Left = 4
                Me.lvSysRight.Width = Me.Frame5.Width - 7
                Me.OptionDelsys.Left = Me.lvSysRight.Left + Me.lvSysRight.Width - Me.OptionDelsys.Width
                Me.Optionsys.Left = Me.OptionDelsys.Left - Me.Optionsys.Width - 4


            Else
                ' For example, a 612-pixel tab gives each list 300 pixels, and lvView starts 302
                ' pixels after lvSys.Left.
                Me.lvSys.Width = CInt((SSTab1.Width - 12) * 1 / 2)
                Me.lvSys.Height = Me.SSTab1.Height - 127

                Me.Frame5.Top = Me.lvSys.Top + Me.lvSys.Height + 7
                Me.Frame5.Width = Me.lvSys.Width
                Me.lvSysRight.Width = Me.Frame5.Width - 7

                Me.lvView.Width = Me.lvSys.Width

                Me.lvView.Left = Me.lvSys.Left + Me.lvSys.Width + 2

                Me.lvView.Height = Me.lvSys.Height
                Me.Frame3.Left = Me.lvView.Left
                Me.Frame3.Width = Me.lvView.Width
                Me.Frame3.Top = Me.Frame5.Top
                Me.Frame3.Width = Me.lvView.Width
                Me.lvViewRight.Width = Me.Frame3.Width - 7
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

#End Region

#Region "   #property> Menu <#      "

    ''' <summary>
    ''' In the focused row, the text is the property name, sub item 2 is the operator, and sub item
    ''' 3 is the value passed to both deletes. The localized "M_allPart" row removes the
    ''' role's whole partmaster right and all its part edit entries, instead of a single property.
    ''' </summary>
    Private Sub DeletePropRightToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeletePropRightToolStripMenuItem.Click
        Dim itemx As ListViewItem

        itemx = lvPartProp.FocusedItem
        Dim propOperate As String
        Dim strPartProp As String = Trim(itemx.Text)
        propOperate = Trim(itemx.SubItems(2).Text)
        Dim propValue As String = Trim(itemx.SubItems(3).Text)
        Try
            If strPartProp = Resource.GetResourceInfoReplace("M_allPart") Then
                g_RightClass.DeleteRoleRight(m_roleId, "partmaster")
            Else
                g_RightClass.DeletePropPower("partprop", m_roleId, strPartProp, propValue, propOperate)
            End If
            ' Every delete removes the edit entries as well as the right. The empty arguments
            ' widen the edit delete to cover the whole part right.
            If strPartProp = Resource.GetResourceInfoReplace("M_allPart") Then
                g_RightClass.DeletePropEdit("part", m_roleId, "", "", "", "")
            Else
                g_RightClass.DeletePropEdit("part", m_roleId, "", strPartProp, propValue, propOperate)
            End If
            ' The list is reloaded so that the deleted row disappears.
            Call InitPartPropLv()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' ContextMenuStrip1 is attached only when the right-click lands on a row, so the delete menu
    ''' never opens over empty space.
    ''' </summary>
    Private Sub lvPartProp_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPartProp.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim itemx As ListViewItem = Me.lvPartProp.GetItemAt(e.X, e.Y)
            If itemx Is Nothing Then
                Me.lvPartProp.ContextMenuStrip = Nothing
            Else
                Me.lvPartProp.ContextMenuStrip = Me.ContextMenuStrip1
            End If
        End If
    End Sub

#End Region
End Class
