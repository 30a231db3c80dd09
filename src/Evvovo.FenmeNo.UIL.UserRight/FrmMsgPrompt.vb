' Shows a small popup in the bottom-right corner of the primary screen with a sender, topic and
' send time. Load places it, slides it up, fills its text from the public fields and starts a
' five-second timer. The timer or a click on the label then runs UnloadForm, which slides the form
' down off the screen before it closes.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class FrmMsgPrompt
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    '==========================================================================
    '文件名称：frmMsg.frm
    '功能说明：显示信息
    '-------------------------------------------------------------------------
    '创建时间：2005-08-03
    '-------------------------------------------------------------------------
    Private Declare Function AnimateWindow Lib "user32" (ByVal hwid As IntPtr, ByVal dwTime As Integer, ByVal dwFlags As Integer) As Long
    Private Const AW_HOR_POSITIVE As Integer = &H1S       '从左到右打开窗口
    Private Const AW_HOR_NEGATIVE As Integer = &H2S       '从右到左打开窗口
    Private Const AW_VER_POSITIVE As Integer = &H4S       '从上到下打开窗口
    Private Const AW_VER_NEGATIVE As Integer = &H8S       '从下到上打开窗口
    Private Const AW_CENTER As Integer = &H10S            '若使用了AW_HIDE，则使窗口向内重叠；
    '若未使用AW_HIDE，则使窗口向外扩展。
    Private Const AW_HIDE As Integer = &H10000            '隐藏窗口
    Private Const AW_ACTIVATE As Integer = &H20000        '激活窗口
    Private Const AW_SLIDE As Integer = &H40000           '使用滑动类型。缺省则为滚动动画类型。
    '当使用AW_CENTER时，该标志被忽略。
    Private Const AW_BLEND As Integer = &H80000           '使用淡入效果
    Public MsgSendor As String '消息发送者代号，显示前由 TiMessage 的 FrmMain 设置
    ''' <summary>
    ''' Like MsgSendor, these fields are read only once, in InitText during Load, so changing them
    ''' after the form is shown does not update the text.
    ''' </summary>
    Public MsgSendtime As String
    Public MsgTopic As String
    
    Private Sub LblSendor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LblSendor.Click
        UnloadForm()
        Me.Close()
    End Sub

    Private Sub FrmMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' This leaves 20 pixels to the right edge and 35 to the bottom; on a 1920-pixel-wide
        ' screen, a 300-pixel form gets Left 1600.
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width - 20
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height - 35
        Try
            ' The combined flags slide the window upward from its bottom edge over 200
            ' milliseconds and activate it.
            AnimateWindow(Me.Handle, 200, AW_SLIDE Or AW_ACTIVATE Or AW_VER_NEGATIVE)
        Catch ex As TypeLoadException '没有 user32 的 AnimateWindow 时（如 Mono）不滑入，直接显示
        End Try
        Timer1.Interval = 5000
        Timer1.Enabled = True
        InitText()
    End Sub
    '加载资源文字
    Private Sub InitText()
        LblSendor.Text = Evvovo.FenmeNo.BRL.GlobalDefine.Define.g_Person.GetPsnName(MsgSendor) & ": " & MsgTopic & vbCrLf & MsgSendtime
        Me.Text = Global.Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("T_mesTip")
        Me.Icon = Global.Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceICO("ICO_SYSTEM")
        Me.Picture1.BackgroundImage = Global.Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceImage("IMA_MESSAGEBOX")
    End Sub
    Private Sub UnloadForm()
        Dim Y As Short
        Dim I As Short
        ' Y counts down by 5 from the form height in twips, and Top becomes the screen height
        ' minus Y, so the form sinks until only 1 twip shows. The 500 repeated SetBounds calls at
        ' each step only slow the motion.
        For Y = VB6.PixelsToTwipsY(Me.Height) To 1 Step -5
            For I = 1 To 500
                Me.SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width) - VB6.PixelsToTwipsX(Me.Width) - 500), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height) - Y), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
            Next I
        Next Y
        ' Stopping the timer means that, after a label click, a pending tick cannot run the slide
        ' a second time.
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlike the click path, this path ends the form by setting DialogResult rather than calling
    ''' Close.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        UnloadForm()
        Me.DialogResult = DialogResult.Cancel '由 ShowDialog 显示；几条提示相叠时 Mono 丢掉外层对话框的 Close
    End Sub
End Class
