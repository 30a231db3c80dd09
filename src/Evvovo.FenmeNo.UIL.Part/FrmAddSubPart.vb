' Collects one child item to attach under a parent: a part, an option group or a function group,
' chosen by three option buttons. On load it adds a label and text box for each "parttopart"
' property in g_GetPartProp. It also swaps UilPartCommFunc.AddSubPartHandler for RelatePart so a
' part picked elsewhere fills the id box, and closing the form puts the earlier handler back. OK
' validates the input for the chosen kind and leaves the results in public fields before hiding
' the form. bGroup and iGroupType must be set before the form loads, because InitControl reads
' them during Load.
#Region "IMPORTS"
Imports Evvovo.FenmeNo.UIL.Order
Imports Evvovo.FenmeNo.UIL.DataObject
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
#End Region

Public Class FrmAddSubPart
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "Declare Vars"
    ''' <summary>
    ''' Vertical step between stacked dynamic property rows; InitControl uses it both to place each
    ''' row and to grow the form by the rows it added.
    ''' </summary>
    Const txtSpace As Int32 = 31
    Const lblHeight As Int32 = 12
    Const txtHeight As Int32 = 21
    Const txtWidth As Int32 = 178
    ''' <summary>
    ''' With bGroup set, the option frame is hidden; iGroupType 0 hides the quantity box, and 1
    ''' shows it and makes it required on OK.
    ''' </summary>
    Public bGroup As Boolean
    Public iGroupType As Int32
    Public iType As Int32
    Public strId As String
    Public intVer As Int32
    Public fNumber As Double
    ''' <summary>
    ''' Starts True and becomes False only at the very end of a successful OK, so Cancel and every
    ''' validation exit leave it True.
    ''' </summary>
    Public bCancel As Boolean
    Public strSuperId As String
    Public strSuperVer As String
    Public remark As String
    ''' <summary>
    ''' txtCol and lblCol are filled in step and keyed by property name, so item i of one belongs
    ''' with item i of the other; OK and both visibility routines rely on this pairing.
    ''' </summary>
    Dim txtCol As New Collection
    Dim lblCol As New Collection
    Public ViewType As Integer, grpSuperId As String
    Public grpSuperVer As Integer
    Dim parttype As Integer 'PartClass ("PartMaster")-0,PartOptionGroup-1,PartFunctionGroup-2
    ''' <summary>
    ''' Parallel name/value lists built on OK in part mode only, with "remark" always appended last.
    ''' </summary>
    Public colAttr As Collection, colAttrValue As Collection
    Public Id As String
    ''' <summary>
    ''' Keeps whatever handler was installed before this form loaded, so FormClosed can restore it.
    ''' </summary>
    Dim addSubPart As UilPartCommFunc.AddSubPartEventHandle
#End Region

#Region "INITIALIZE"
    ''' <summary>
    ''' Checking optPart here runs before InitControl, so any handler it fires sees no dynamic rows
    ''' yet; InitControl then sets their visibility itself.
    ''' </summary>
    Private Sub frmAddSubPart_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        optPart.Checked = True
        bCancel = True
        InitControl()
        ' Save the current handler first, then point it at RelatePart; without the save the close
        ' handler would have nothing to restore.
        addSubPart = UilPartCommFunc.AddSubPartHandler
        UilPartCommFunc.AddSubPartHandler = AddressOf RelatePart
        '装入资源文件
        Call InitText()
    End Sub
#End Region

#Region "COMM_Function"
    Private Sub InitText()
        Me.ToolTip1.SetToolTip(Me.cmdQuery, ResourceComm.GetResourceInfo("C_select"))

        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel") + "(&C)"
        Me.cmdOk.Text = ResourceComm.GetResourceInfo("C_confirm") + "(&O)"
        Me.optFuncGroup.Text = ResourceComm.GetResourceInfo("C_Functionalpart")
        Me.optSelGroup.Text = ResourceComm.GetResourceInfo("C_OptionPartGroup")
        Me.optPart.Text = ResourceComm.GetResourceInfo("l")
        Me.lbRemark.Text = ResourceComm.GetResourceInfo("C_note") + "："
        Me.Label2.Text = ResourceComm.GetResourceInfo("C_quantity") + "："
        Me.Label1.Text = ResourceComm.GetResourceInfo("C_id") + "："
        Me.Text = ResourceComm.GetResourceInfo("C_AddSubPart")

        Me.cmdQuery.Image = CType(ResourceComm.GetResourceImage("ICO_Query"), System.Drawing.Image)
    End Sub
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        bCancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each branch validates only what its kind needs; any failure exits early and leaves the form
    ''' open with bCancel still True.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        bCancel = True
        strId = CommFunc.ReplaceApp(Trim(txtId.Text))
        If Len(strId) = 0 Then
            MsgBox(ResourceComm.GetResourceInfo("M_IdIsNotNull"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Id is derived from the trimmed id text and is what the existence check below receives.
        Id = PartCommFunc.GetPropValue(strId, "id", 0)
        If optPart.Checked = True Then
            iType = 0
            ' Quantity is required unless this is a group of type 0, where the box is hidden.
            If (Not bGroup) Or ((bGroup) And (iGroupType = 1)) Then
                If Len(Trim(txtNumber.Text)) = 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_QanIsNotNull"), MsgBoxStyle.Information)
                    txtNumber.Focus()
                    Exit Sub
                Else
                    If Not IsNumeric(Trim(txtNumber.Text)) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_InputQanNotInCorr"), MsgBoxStyle.Information)
                        txtNumber.Focus()
                        Exit Sub
                    End If
                    ' Must be strictly positive: "0" and "-3" are rejected, "2.5" is accepted.
                    fNumber = CDbl(Trim(txtNumber.Text))
                    If fNumber <= 0 Then
                        MsgBox(ResourceComm.GetResourceInfo("M_InputQanNotInCorr"), MsgBoxStyle.Information)
                        txtNumber.Focus()
                        Exit Sub
                    End If
                End If
            End If
            remark = Trim(txtRemark.Text)
            ' The version is the value RelatePart placed in txtId.Tag; it is cleared at the end of
            ' OK.
            intVer = CInt(Val(txtId.Tag))
            Dim strInfo As String = ""
            If PartCommFunc.CheckPartForExist(Id, 0, strInfo, Id) = False Then
                MsgBox(ResourceComm.GetResourceInfoReplace("M_AddPartNotExist"), MsgBoxStyle.Information)
                bCancel = True
                Exit Sub
            Else
                colAttr = New Collection()
                colAttrValue = New Collection()
                Dim iLoop As Int32
                ' Rows whose label Tag is "int" or "float" must hold a number or be blank; "abc"
                ' stops the save, "" passes.
                For iLoop = 1 To lblCol.Count
                    Dim lbl As System.Windows.Forms.Label = CType(lblCol(iLoop), System.Windows.Forms.Label)
                    Dim txt As System.Windows.Forms.TextBox = CType(txtCol(iLoop), System.Windows.Forms.TextBox)
                    If lbl.Tag.ToString = "int" Or lbl.Tag.ToString = "float" Then
                        If Not IsNumeric(Trim(txt.Text)) And Trim(txt.Text) <> "" Then
                            MsgBox(ResourceComm.GetResourceInfo("C_proerty") + " [" + lbl.Text + "] " + ResourceComm.GetResourceInfo("M_ShouldbeNumber"), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                    End If
                    ' The box name equals the property name, so colAttr holds property names.
                    colAttr.Add(txt.Name)
                    colAttrValue.Add(txt.Text)
                Next iLoop
                colAttr.Add("remark")
                colAttrValue.Add(remark)
            End If
        ElseIf optSelGroup.Checked = True Then
            iType = 1
            If (Not bGroup) Or ((bGroup) And (iGroupType = 1)) Then
                If Len(Trim(txtNumber.Text)) = 0 Then
                    MsgBox(ResourceComm.GetResourceInfo("M_QanIsNotNull"), MsgBoxStyle.Information)
                    Exit Sub
                Else
                    If Not IsNumeric(Trim(txtNumber.Text)) Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NumberOfErr"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                    ' CInt rounds, so "2.6" becomes 3; zero and -1 pass the check below, any other
                    ' negative is rejected.
                    fNumber = CInt(Trim(txtNumber.Text))
                    If fNumber < 0 And fNumber <> -1 Then
                        MsgBox(ResourceComm.GetResourceInfo("M_NumberOfErr"), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
            remark = Trim(txtRemark.Text)
            intVer = 0
        ElseIf optFuncGroup.Checked = True Then
            ' A function group reads no quantity and no remark.
            iType = 2
            intVer = 0
        End If
        ' Clears the stored version so a later id typed by hand does not inherit it.
        txtId.Tag = 0
        bCancel = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' parttype follows the checked option button and picks how the id is looked up.
    ''' </summary>
    Private Sub cmdQuery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdQuery.Click
        If parttype = 0 Then
            ' Nothing is read back from this call; this form's only route for a selected part is
            ' RelatePart, installed as AddSubPartHandler on load.
            If UilCommFunc.delegateQueryFolder IsNot Nothing Then
                UilCommFunc.delegateQueryFolder.Invoke("PartMaster", True, "")
            Else
                MsgBox(ResourceComm.GetResourceInfo("M_FInteNoFeaClientOp"), MsgBoxStyle.Information)
            End If
        ElseIf parttype = 1 Then
            ' Option groups are picked in a modal dialog with StrType "grp"; on OK it fills the id
            ' text and the superior id and version.
            Dim myFrmGroup As New FrmGrpOrFunSEL
            Dim dlgResult As DialogResult
            myFrmGroup.StrType = "grp"
            myFrmGroup.Viewtype = ViewType
            dlgResult = myFrmGroup.ShowDialog
            If dlgResult = DialogResult.OK Then
                txtId.Text = myFrmGroup.StrName
                grpSuperId = myFrmGroup.SuperId
                grpSuperVer = myFrmGroup.SuperVer
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            myFrmGroup.Dispose()
        ElseIf parttype = 2 Then
            Dim myFrmGroup As New FrmGrpOrFunSEL
            Dim dlgResult As DialogResult
            ' Same flow as the option-group branch, but StrType "fun" lists function groups.
            myFrmGroup.StrType = "fun"
            myFrmGroup.Viewtype = ViewType
            dlgResult = myFrmGroup.ShowDialog
            If dlgResult = DialogResult.OK Then
                txtId.Text = myFrmGroup.StrName
                grpSuperId = myFrmGroup.SuperId
                grpSuperVer = myFrmGroup.SuperVer
            End If
            myFrmGroup.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Restoring the saved handler hands part selection back to whatever owned it before this form
    ''' opened.
    ''' </summary>
    Private Sub frmAddSubPart_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        UilPartCommFunc.AddSubPartHandler = addSubPart
        fNumber = 0
    End Sub

    ''' <summary>
    ''' Quantity and remark show for both parts and option groups, while the dynamic property rows
    ''' show only for parts.
    ''' </summary>
    Private Sub EnableNumber()
        txtNumber.Visible = True
        Label2.Visible = True
        If optPart.Checked Then
            lbRemark.Visible = True
            txtRemark.Visible = True
            txtRemark.ReadOnly = False
            ' &H80000005 is the OLE system colour for a window background, converted here to a
            ' Color.
            txtRemark.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
            Dim i As Integer
            For i = 1 To lblCol.Count
                CType(lblCol(i), System.Windows.Forms.Label).Visible = True
                CType(txtCol(i), System.Windows.Forms.TextBox).Visible = True
            Next i
        Else
            lbRemark.Visible = True
            txtRemark.Visible = True
            txtRemark.ReadOnly = False
            txtRemark.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
            Dim i As Integer
            For i = 1 To lblCol.Count
                CType(lblCol(i), System.Windows.Forms.Label).Visible = False
                CType(txtCol(i), System.Windows.Forms.TextBox).Visible = False
            Next i
        End If
    End Sub

    ''' <summary>
    ''' A function group takes no quantity, remark or properties, so every input row is hidden.
    ''' </summary>
    Private Sub DisableNumber()
        txtNumber.Visible = False
        Label2.Visible = False
        lbRemark.Visible = False
        txtRemark.Visible = False
        Dim i As Integer
        For i = 1 To txtCol.Count
            Dim txt As System.Windows.Forms.TextBox = CType(txtCol(i), System.Windows.Forms.TextBox)
            txt.Visible = False
            Dim lbl As System.Windows.Forms.Label = CType(lblCol(i), System.Windows.Forms.Label)
            lbl.Visible = False
        Next i
    End Sub

    Private Sub optFuncGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optFuncGroup.CheckedChanged

        If optFuncGroup.Checked = True Then
            DisableNumber()
        End If
        parttype = 2
    End Sub

    Private Sub optPart_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optPart.CheckedChanged
        If optPart.Checked = True Then
            EnableNumber()
        End If
        parttype = 0
    End Sub

    Private Sub optSelGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSelGroup.CheckedChanged
        If optSelGroup.Checked = True Then
            EnableNumber()
        End If
        parttype = 1
    End Sub

    ''' <summary>
    ''' Only digits, "." and Backspace get through; any other key becomes character 0 and is marked
    ''' handled, with a beep. Several dots can still be typed, so OK runs IsNumeric again.
    ''' </summary>
    Private Sub txtNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If ((KeyAscii < Asc("0")) Or (KeyAscii > Asc("9"))) And Not (KeyAscii = Asc(".")) And Not (KeyAscii = Asc(vbBack)) Then
            KeyAscii = 0
            Beep()
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub InitControl()
        ' Without configuration the option buttons are hidden, so the form stays in the part mode
        ' checked on load.
        If g_FunctionConfig.HasConfigure = False Then
            optPart.Visible = False
            optSelGroup.Visible = False
            optFuncGroup.Visible = False
            Frame1.Visible = False
        End If

        ' Group mode never offers the kind choice; iGroupType decides whether the quantity box
        ' shows.
        If bGroup = True Then
            Frame1.Visible = False
            If iGroupType = 0 Then
                txtNumber.Visible = False
                Label2.Visible = False
                lbRemark.Visible = False
                txtRemark.Visible = False
            Else
                txtNumber.Visible = True
                Label2.Visible = True
                lbRemark.Visible = False
                txtRemark.Visible = False
            End If
        Else
            txtRemark.ReadOnly = False
            txtRemark.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
            Dim i As Int32, iY As Int32 = 1
            ' Each property with ClsId "parttopart", other than number and remark, gets a row
            ' under the remark box. With three such properties the rows sit at txtRemark.Top plus
            ' 31, 62 and 93, iY ends at 4, and the form grows by 93.
            For i = 1 To g_GetPartProp.Count
                Dim aProp As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty = (CType(g_GetPartProp.Item(i), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty))
                If aProp.Name <> "number" And aProp.Name <> "remark" And aProp.ClsId = "parttopart" Then
                    Dim txt As New System.Windows.Forms.TextBox
                    Dim lbl As New System.Windows.Forms.Label
                    Me.Controls.Add(txt)
                    Me.Controls.Add(lbl)
                    AddHandler txt.Enter, AddressOf txtXEnter
                    ' The collections are keyed by property name, so a second property with the
                    ' same name would raise an error here.
                    txtCol.Add(txt, aProp.Name)
                    lblCol.Add(lbl, aProp.Name)
                    txt.Left = txtRemark.Left
                    txt.Top = txtRemark.Top + iY * txtSpace
                    txt.Height = txtHeight
                    txt.Width = txtRemark.Width
                    txt.Text = ""
                    txt.Name = aProp.Name
                    txt.Visible = True
                    lbl.Left = lbRemark.Left
                    lbl.Top = txt.Top
                    lbl.Height = lblHeight
                    lbl.Text = aProp.PdmAlias + "："
                    ' The data type kept in the label Tag is what OK checks for "int" or "float".
                    lbl.Tag = aProp.DataType
                    lbl.Visible = True
                    txt.ReadOnly = False
                    txt.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
                    iY = iY + 1
                End If
            Next
            Me.Height = Me.Height + (iY - 1) * txtSpace
            ' With iY at 4, Label3 lands 124 below the remark box and the buttons 10 below it.
            Label3.Top = txtRemark.Top + iY * txtSpace
            cmdOk.Top = Label3.Top + 10
            cmdCancel.Top = cmdOk.Top
        End If
    End Sub
    ''' <summary>
    ''' Shared Enter handler for the dynamic boxes; it lays the cobX combo over a box whose property
    ''' offers a fixed list of values.
    ''' </summary>
    Private Sub txtXEnter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim txt As System.Windows.Forms.TextBox = CType(eventSender, System.Windows.Forms.TextBox)
        ' A box painted with the OLE button-face colour is skipped and gets no drop-down.
        If System.Drawing.ColorTranslator.ToOle(txt.BackColor) = &H8000000F Then Exit Sub

        Dim cls As Evvovo.FenmeNo.DEL.ClassProp.ClassProperty = CType(g_GetPartProp.Item(txt.Name), Evvovo.FenmeNo.DEL.ClassProp.ClassProperty)
        Dim val() As String = Nothing
        Dim i As Int32
        If cls.IsCombox(val) = True Then
            cobX.Items.Clear()
            ' Items are copied from index 1 upward, so element 0 of the returned array is never
            ' listed.
            For i = 1 To UBound(val)
                cobX.Items.Add(val(i))
            Next
            ' cobX.Tag remembers which box the combo covers, so cobX_Leave knows where to write
            ' back.
            cobX.Tag = txt.Name
            ' Only X, Y and Width are applied, so the height of 0 is ignored and the combo keeps
            ' its own height.
            cobX.SetBounds(txt.Left, txt.Top, txt.Width, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)
            cobX.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Looks up the covered box by the name key stored in Tag, copies the chosen text into it and
    ''' hides the combo.
    ''' </summary>
    Private Sub cobX_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cobX.Leave
        Dim txt As System.Windows.Forms.TextBox = CType(txtCol(cobX.Tag.ToString), System.Windows.Forms.TextBox)
        txt.Text = cobX.Text
        cobX.Visible = False
    End Sub
#End Region

#Region "RESPONSE_EVENT_FUNCTION"
    ''' <summary>
    ''' Takes only the first entry: element 0 becomes the id text, element 1 the version kept in
    ''' txtId.Tag, and element 10 the Id. An empty collection leaves all three unchanged.
    ''' </summary>
    Private Sub RelatePart(ByVal colObj As Collection)
        '从零件管理选择零件，关联所选的零件
        Dim i As Int32
        For i = 1 To colObj.Count
            Dim arr() As String = CType(colObj.Item(i), String())
            txtId.Text = arr(0)
            txtId.Tag = arr(1)
            Id = arr(10)
            Exit For
        Next
    End Sub
#End Region
End Class
