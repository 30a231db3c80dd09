' Lets the user pick the configuration status for one product and saves the choice as a per-user
' option keyed by the product's inner code. On load, the combo box is filled with
' "name(description)" entries from ConfigurationUserCode and the entry matching the saved option
' is preselected. OK writes back only the name part. The view button, and later combo changes
' while the panel is open, run PopStatus, which grows the form to list that status's variables and
' values or shrinks it again. ProductID and InnerCode are read in Load, so they are set before the
' form is shown.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Configuration

Public Class FrmSelCFGStatus

    '定义窗口参数
    Dim m_Productid As String
    Dim m_InnerCode As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsInitializing = True
        InitializeComponent()
        IsInitializing = False
    End Sub

    Public WriteOnly Property ProductID() As String
        Set(ByVal Value As String)
            m_Productid = Value
        End Set
    End Property
    Public WriteOnly Property InnerCode() As String
        Set(ByVal Value As String)
            m_InnerCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Created in Load, which reads the saved status from it, and used again by CmdOK to store the
    ''' new choice.
    ''' </summary>
    Dim objopt As UserOption
    ''' <summary>
    ''' 加载当前产品的配置状态
    ''' </summary>
    Private Sub FrmSelCFGStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objstatus As New ConfigurationUserCode
        Dim lstStatus As ArrayList
        Try
            ' An unset ProductID compares equal to "" in VB, so the form then loads nothing.
            If m_Productid = "" Then Exit Sub
            objopt = New UserOption
            objopt.OptType = "prdst"
            objopt.UserId = Define.g_PdmSystem.CurUser
            objopt.Init()
            ' Holds the status name last saved for this product, compared below without regard to
            ' case or surrounding spaces.
            Dim status As String = objopt.GetValue(m_InnerCode)
            objstatus.GetCFGStatus(m_InnerCode, lstStatus)
            If lstStatus Is Nothing Then
                MsgBox(ResourceComm.GetResourceInfo("M_ErrorProductNoConfigurationState") & "。", MsgBoxStyle.Information)
                Me.Close()
                Exit Sub
            Else
                CmbCFGStatus.Items.Clear()

                Dim sindex As Integer
                Dim itm As ArrayList
                Dim str As String
                Dim count As Integer = 0
                For Each itm In lstStatus
                    ' Each row carries the status name at index 1 and its description at index 2,
                    ' shown as for example "A(Draft)".
                    str = itm(1).ToString.Trim + "(" + itm(2).ToString.Trim + ")"
                    CmbCFGStatus.Items.Add(str)
                    count = count + 1
                    ' Cuts the text before the first "(", so "A(Draft)" gives "A", and matches it
                    ' against the saved name. The last match wins, and with no match sindex stays
                    ' 0, selecting the first entry.
                    If Strings.Left(str, InStr(str, "(") - 1).ToString.Trim.ToLower = status.ToString.Trim.ToLower Then
                        sindex = count - 1
                    End If
                Next
                ' Setting Tag to "init" makes SelectedIndexChanged skip PopStatus while the
                ' selection is set in code.
                CmbCFGStatus.Tag = "init"
                CmbCFGStatus.SelectedIndex = sindex
                CmbCFGStatus.Tag = ""
            End If
            Me.Label1.Text = ResourceComm.GetResourceInfo("M_product") + "：" + m_Productid
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        ' Stores only the name before "(", the same cut Load uses, so the next load can find the
        ' entry again.
        objopt.SetValue(m_InnerCode, Strings.Left(CmbCFGStatus.Text.ToString.Trim, InStr(CmbCFGStatus.Text.ToString.Trim, "(") - 1))
        objopt.Update()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub PopStatus(ByVal sender As Object)
        Dim objstatus As New ConfigurationUserCode
        Dim lstStatusC As ArrayList
        Try
            Me.LvStatus.Items.Clear()
            ' And binds tighter than Or, so a ComboBox sender always expands and refreshes the
            ' list. A Button sender expands only when the form is shorter than the panel needs,
            ' and otherwise falls to the collapse branch.
            If (Me.Height < (Me.GroupBox1.Height + GroupBox2.Top + 35)) And TypeOf (sender) Is Button Or TypeOf (sender) Is ComboBox Then
                Me.Height = GroupBox2.Top + GroupBox2.Height + 35

                Dim status As String = Strings.Left(Me.CmbCFGStatus.Text, InStr(CmbCFGStatus.Text.ToString, "(") - 1)

                objstatus.GetStatusCode(status, m_InnerCode, lstStatusC)
                If Not lstStatusC Is Nothing Then
                    Dim li As ListViewItem
                    Dim itm As ArrayList
                    Dim i As Integer
                    i = 1
                    For Each itm In lstStatusC

                        ' Keys run "status1", "status2" and so on; the columns show itm(0) with
                        ' itm(2), and itm(1) with itm(3).
                        li = LvStatus.Items.Add("status" & CStr(i), itm(0).ToString.Trim + "(" + itm(2).ToString.Trim + ")")
                        li.SubItems.Add(itm(1).ToString.Trim + "(" + itm(3).ToString.Trim + ")")
                        i = i + 1
                    Next
                    GroupBox2.Text = "[" & status & "]" & ResourceComm.GetResourceInfo("M_ConfigurationVarAndValue")
                Else
                    GroupBox2.Text = ""
                End If
            Else
                ' Collapses by removing the group box height, so the next button click expands
                ' again.
                Me.Height = Me.Height - GroupBox2.Height
                GroupBox2.Text = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CmbCFGStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCFGStatus.SelectedIndexChanged
        If CmbCFGStatus.Tag.ToString = "" Then
            ' Refreshes only when the form is exactly at the expanded height that PopStatus sets,
            ' so a selection change while collapsed does not open the panel.
            If Me.Height = (GroupBox2.Top + GroupBox2.Height + 35) Then
                PopStatus(sender)
            End If
        End If
    End Sub

    Private Sub CmdViewStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdViewStatus.Click
        PopStatus(sender)
    End Sub

End Class
