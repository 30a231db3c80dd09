' A Windows Forms user control that shows a main document or an attached document in one of two
' embedded ActiveX viewers: AxViewGwd for the default type and AxOfficeControl for the Office
' type. It also supports markup, signing, toolbars and background colour. Callers set file names,
' browser types, mark file locations and display options through properties, then call ShowFile.
' SetBrowserType turns the chosen BrowserType into Use* flags, and the display, markup, signing
' and colour methods branch on those flags to reach the live control. m_IsAttFile decides which of
' the paired fields (file name, browser type, mark file) is in play, and the switch button toggles
' it. ExitMarkUP writes back to the mark path that EnterMarkUp opened, so the two are used as a
' pair around an editing session.
Imports System.Drawing
Imports AxVIEWGWDLib
Imports AxOfficeControlLIB
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.Common.Resource
''' <summary>
''' Most property setters only store a value, and the viewer controls are touched when ShowFile or
''' the markup methods run; BrowserAttFileName and ShowAttFile also change the switch button, and
''' DefFilePath writes to Gwd directly.
''' </summary>
Public Class PDMBrowser
#Region "浏览器类型"
    ''' <summary>
    ''' Only DefaultBrowser and OffBrowser lead ShowFile to load a file into a control, while
    ''' AutovueBrowser, CaxaBrowser, PtcBrowser, KmBrowser, JTBrowser and Ti3DView clear the viewers
    ''' and show the LbInfo label instead.
    ''' </summary>
    Public Enum BrowserType
        DefaultBrowser = 0
        AutovueBrowser = 1
        VoloBrowser = 2
        CaxaBrowser = 3
        PdfBrowser = 4
        PtcBrowser = 5
        KmBrowser = 6
        SEBrowser = 7
        OffBrowser = 8
        SWBrowser = 9
        JTBrowser = 10
        Ti3DView = 11
        '调用方使用的别名: 未指定(控件的缺省浏览器), 文档模板(Office), 其它模板(PDF)
        None = DefaultBrowser
        PDM_DOC = OffBrowser
        PDM_PDF = PdfBrowser
    End Enum
#End Region
    '文件加载完毕事件
    Public Event EndLoadFile()
    '常量
    Const STATUSREADINGFINISHED As Integer = 16
    ''' <summary>
    ''' Full path of the main document; setting it through BrowserFileName also derives m_FileName.
    ''' </summary>
    Private m_BrowserFileName As String     '浏览文件名
    Private m_FileName As String    '文件名，不包含路径，例如 ahsjsjs.CATPart
    Private m_BrowserAttFileName As String     '浏览文件名
    '打开类型变量，加载非DefaultBrowser类型的组件在加载文件出错时，还原成默认浏览器
    Private m_mainBrowserType As BrowserType
    ''' <summary>
    ''' Used instead of m_mainBrowserType while m_IsAttFile is True; both stay 0, i.e.
    ''' DefaultBrowser, until a caller sets them.
    ''' </summary>
    Private m_attBrowserType As BrowserType
    '标记文件
    Private m_MarkFile As String    '标记文件名
    ''' <summary>
    ''' Joined with a backslash to m_MarkFile or m_AttMarkFile to form the mark copy path, so it is
    ''' given without a trailing backslash; D:\Marks with a.doc gives D:\Marks\a.doc.
    ''' </summary>
    Private m_MarkPath As String    '标记文件路径
    Private m_AttMarkFile As String '附属标记文件名
    '是否是附属浏览文件
    Private m_IsAttFile As Boolean
    ''' <summary>
    ''' When True, Gwd_EndLoadFile deletes the file that the default viewer loaded once loading
    ''' reports finished.
    ''' </summary>
    Private m_CleanFile As Boolean

    '背景色
    Private m_BackColor As Color
    '字体目录
    Private m_FontPath As String
    '是否显示工具栏
    Private m_ShowToolbar As Boolean
    '是否显示附属工具栏
    Private m_ShowAuxToolbar As Boolean
    '是否显示标记工具栏
    Private m_ShowMarkBar As Boolean
    '是否显示附属文件
    Private m_ShowAttFile As Boolean
    '是否为标记状态
    Private markUpState As Boolean

#Region "浏览器变量"
    '浏览器类型变量
    Private UseAutoVue As Boolean
    ''' <summary>
    ''' SetBrowserType sets the flag for the chosen type, and ShowFile tests the flags in a fixed
    ''' order (AutoVue, ViewGwd, CaXa, PTC, Km, Off, JT, T3DV), so the first True one wins; Clear
    ''' resets UseViewGwd and UseOff when it disposes their controls.
    ''' </summary>
    Private UseViewGwd As Boolean
    Private UseVolo As Boolean
    Private UsePDF As Boolean
    Private UseCaXa As Boolean
    Private UsePTC As Boolean
    Private UseKm As Boolean
    Private UseSE As Boolean
    Private UseOff As Boolean
    Private UseSW As Boolean
    Private UseJT As Boolean
    Private UseT3DV As Boolean
#End Region

#Region "Activex控件定义"
    '支持多个浏览器定义
    Private Gwd As AxViewGwd
    ''' <summary>
    ''' Both controls start as Nothing and are created by ShowFile the first time their type is
    ''' shown; members that dereference them directly depend on that having happened.
    ''' </summary>
    Private OffCtl As AxOfficeControl
#End Region

#Region "属性"
    '浏览器中打开的文件名
    Public Property BrowserFileName() As String
        Get
            Return m_BrowserFileName
        End Get
        Set(ByVal value As String)
            m_BrowserFileName = value
            If Not m_BrowserFileName Is Nothing Then
                ' m_FileName is updated only when a backslash appears after position 0, so
                ' C:\a\b.CATPart gives b.CATPart, while a bare name or Nothing leaves m_FileName
                ' at its previous value.
                If m_BrowserFileName.LastIndexOf("\") > 0 Then
                    '不包含路径文件名
                    m_FileName = m_BrowserFileName.Substring(m_BrowserFileName.LastIndexOf("\") + 1)
                End If
            End If
        End Set
    End Property
    '不包含路径的文件名，例如ABCD1234.CATPart
    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property

    '附属浏览文件名
    Public Property BrowserAttFileName() As String
        Get
            Return m_BrowserAttFileName
        End Get
        Set(ByVal value As String)
            m_BrowserAttFileName = value
            ' Comparing with "" in VB also treats Nothing as empty, so clearing the name turns
            ' attachment display off and hides the switch button. A non-empty name shows the
            ' button only if ShowAttFile was already True, so set ShowAttFile first for the button
            ' to appear.
            If m_BrowserAttFileName = "" Then
                m_ShowAttFile = False
                Me.ToolStripButtonMainToAttach.Visible = False
            Else
                If m_ShowAttFile = True Then
                    Me.ToolStripButtonMainToAttach.Visible = True
                Else
                    Me.ToolStripButtonMainToAttach.Visible = False
                End If
            End If
        End Set
    End Property

    '主浏览文件浏览器类型
    Public WriteOnly Property BrowserTypeSelect() As BrowserType
        Set(ByVal Value As BrowserType)
            ' Stored only; it takes effect at the next ShowFile or document switch.
            m_mainBrowserType = Value
        End Set
    End Property
    '附属浏览文件浏览器类型
    Public WriteOnly Property AttBrowserTypeSelect() As BrowserType
        Set(ByVal Value As BrowserType)
            m_attBrowserType = Value
        End Set
    End Property

    '标记文件名
    Public Property MarkFile() As String
        Get
            Return m_MarkFile
        End Get
        Set(ByVal value As String)
            m_MarkFile = value
        End Set
    End Property
    '标记文件路径
    Public Property MarkPath() As String
        Get
            Return m_MarkPath
        End Get
        Set(ByVal value As String)
            m_MarkPath = value
        End Set
    End Property
    '附属文件的标记文件
    Public Property AttMarkFile() As String
        Get
            Return m_AttMarkFile
        End Get
        Set(ByVal value As String)
            m_AttMarkFile = value
        End Set
    End Property
    '是否是附属文件文件
    Public Property IsAttFile() As Boolean
        Get
            Return m_IsAttFile
        End Get
        Set(ByVal value As Boolean)
            ' Selects which file, browser type and mark file later calls use; it does not reload
            ' the view by itself.
            m_IsAttFile = value
        End Set
    End Property

    Public WriteOnly Property CleanFile() As Boolean
        Set(ByVal Value As Boolean)
            Me.m_CleanFile = Value
        End Set
    End Property

    '背景色
    Public Property BkColor() As Color
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Color)
            m_BackColor = value
        End Set
    End Property

    '字体目录
    Public WriteOnly Property FontPath() As String
        Set(ByVal Value As String)
            m_FontPath = Value
        End Set
    End Property
    '是否显示工具栏
    Public WriteOnly Property ShowToolBar() As Boolean
        Set(ByVal Value As Boolean)
            m_ShowToolbar = Value
        End Set
    End Property

    Public WriteOnly Property ShowAuxToolbar() As Boolean
        Set(ByVal Value As Boolean)
            m_ShowAuxToolbar = Value
        End Set
    End Property

    Public WriteOnly Property ShowMarkBar() As Boolean
        Set(ByVal Value As Boolean)
            m_ShowMarkBar = Value
        End Set
    End Property
    '是否显示附属文件
    Public WriteOnly Property ShowAttFile() As Boolean
        Set(ByVal Value As Boolean)
            m_ShowAttFile = Value
            ' Unlike BrowserAttFileName, this shows the button even when no attachment name is
            ' set; the switch handler then hides it on the first click.
            Me.ToolStripButtonMainToAttach.Visible = Value
        End Set
    End Property
    '配置文件路径
    Public WriteOnly Property DefFilePath() As String
        Set(ByVal Value As String)
            ' Writes straight to Gwd, so a default-type ShowFile must already have created Gwd,
            ' and the value is lost when Clear disposes that control.
            Gwd.DefFilePath = Value
        End Set
    End Property

#End Region

    '显示文件
    Public Sub ShowFile()
        Me.Cursor = Cursors.WaitCursor
        Me.LbInfo.Visible = False
        ' The document and its viewer type are both chosen from m_IsAttFile, and the wait cursor
        ' is put back to Arrow on both the normal and the failing path.
        If m_IsAttFile Then
            SetBrowserType(Me.m_attBrowserType)
        Else
            SetBrowserType(Me.m_mainBrowserType)
        End If
        Try
            '浏览器通过BrowserType设置
            If Me.UseAutoVue = True Then
                ' These types have no embedded control in this class, so any existing viewer is
                ' disposed and the LbInfo label is shown in its place.
                Me.Clear()
                Me.LbInfo.Visible = True
            ElseIf Me.UseViewGwd = True Then
                '使用看看吧
                If Gwd Is Nothing Then
                    ' Built once and then reused; the EndLoadFile handler is attached only here
                    ' and detached in Clear, which keeps one subscription per control instance.
                    Gwd = New AxViewGwd
                    Me.Controls.Add(Gwd)
                    Gwd.Dock = DockStyle.Fill
                    Gwd.BringToFront()
                    AddHandler Gwd.EndLoadFile, AddressOf Gwd_EndLoadFile
                Else
                    Gwd.BringToFront()
                End If
                ' Toolbar and markup bar visibility are reapplied from the stored flags on every
                ' call, not only when the control is created.
                If m_ShowToolbar = True Then
                    Gwd.ShowMainToolBar = True
                Else
                    Gwd.ShowMainToolBar = False
                End If
                If m_ShowMarkBar = True Then
                    Gwd.ShowMarkupBar = True
                Else
                    Gwd.ShowMarkupBar = False
                End If
                Gwd.FontPath = m_FontPath
                If Not m_IsAttFile Then
                    ' SRC receives the path chosen by m_IsAttFile; Gwd_EndLoadFile later reads SRC
                    ' back to know which file to delete.
                    Gwd.SRC = m_BrowserFileName
                Else
                    Gwd.SRC = m_BrowserAttFileName
                End If
                Gwd.ZoomFit()
            ElseIf Me.UseCaXa = True Then
                Me.Clear()
                Me.LbInfo.Visible = True
            ElseIf Me.UsePTC = True Then
                Me.Clear()
                Me.LbInfo.Visible = True
            ElseIf Me.UseKm = True Then
                Me.Clear()
                Me.LbInfo.Visible = True
            ElseIf UseOff = True Then
                'Office浏览
                If OffCtl Is Nothing Then
                    OffCtl = New AxOfficeControlLIB.AxOfficeControl
                    Me.Controls.Add(OffCtl)
                    OffCtl.Dock = DockStyle.Fill
                    OffCtl.BringToFront()
                    ' Maker and product captions and keys are set only when the control is
                    ' created, before any file is opened in it.
                    OffCtl.MakerCaption = "Example Software Ltd."
                    OffCtl.MakerKey = "YOUR_MAKER_KEY"
                    OffCtl.ProductCaption = "Example Software Ltd."
                    OffCtl.ProductKey = "YOUR_PRODUCT_KEY"
                Else
                    OffCtl.BringToFront()
                End If
                If Not m_IsAttFile Then
                    ' The file is opened first and then made read-only, with file commands,
                    ' toolbars and menu bar turned off for plain viewing; EnterMarkUp turns the
                    ' bars back on when m_ShowMarkBar is set.
                    OffCtl.OpenLocalFile(m_BrowserFileName, True, Nothing)
                Else
                    OffCtl.OpenLocalFile(m_BrowserAttFileName, True, Nothing)
                End If
                OffCtl.SetReadOnly(True)
                OffCtl.FileClose = False
                OffCtl.FileNew = False
                OffCtl.FileOpen = False
                OffCtl.FilePageSetup = False
                OffCtl.FilePrint = False
                OffCtl.FilePrintPreview = False
                OffCtl.FileSave = False
                OffCtl.FileSaveAs = False
                OffCtl.FileProperties = False
                OffCtl.Toolbars = False
                OffCtl.Menubar = False
            ElseIf UseJT = True Then
                Me.Clear()
                Me.LbInfo.Visible = True
            ElseIf UseT3DV = True Then
                Me.Clear()
                Me.LbInfo.Visible = True
            End If
            Me.ChangeBackColor(m_BackColor)
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            ' Error 429 is the VB runtime code for an ActiveX object that cannot be created, and
            ' only that case shows the missing-browser message. Every failure disables the
            ' toolbar, switch and colour buttons.
            If Err.Number = 429 Then
                '当前浏览器在客户端不存在
                MsgBox(ResourceComm.GetResourceInfo("M_NoBrowserPrompt"), MsgBoxStyle.Information)
            End If
            ToolStripButtonShowToolbar.Enabled = False
            ToolStripButtonMainToAttach.Enabled = False
            ToolStripButtonBackColor.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Viewer controls are removed and disposed and the flags reset, so the next ShowFile builds new viewer controls.
    ''' </summary>
    Public Sub Clear()
        ' Each existing control is hidden, removed from the form, disposed and its flag reset; the
        ' other Use* flags keep their values.
        If Not Gwd Is Nothing Then
            Gwd.Visible = False
            RemoveHandler Gwd.EndLoadFile, AddressOf Gwd_EndLoadFile
            Me.Controls.Remove(Gwd)
            Gwd.Dispose()
            Gwd = Nothing
            Me.UseViewGwd = False
        End If
        If Not OffCtl Is Nothing Then
            OffCtl.Visible = False
            Me.Controls.Remove(OffCtl)
            OffCtl.Dispose()
            OffCtl = Nothing
            Me.UseOff = False
        End If
    End Sub

#Region "设置浏览组件类型"
    ''' <summary>
    ''' Each case sets its own flag True and the listed others False; UseJT is written only by the
    ''' JTBrowser and Ti3DView cases, so the other cases keep its previous value.
    ''' </summary>
    Private Sub SetBrowserType(ByVal BrowType As BrowserType)
        ' A value outside the enum matches no case and leaves every flag unchanged.
        Select Case BrowType
            Case BrowserType.DefaultBrowser
                UseAutoVue = False
                UseViewGwd = True
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.AutovueBrowser
                UseAutoVue = True
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.VoloBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = True
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.CaxaBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = True
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.PdfBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = True
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.PtcBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = True
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.KmBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = True
                UseSE = False
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.SEBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = True
                UseOff = False
                UseSW = False
                UseT3DV = False
            Case BrowserType.OffBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = True
                UseSW = False
                UseT3DV = False
            Case BrowserType.SWBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = True
                UseT3DV = False
            Case BrowserType.JTBrowser
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseJT = True
                UseT3DV = False
            Case BrowserType.Ti3DView
                UseAutoVue = False
                UseViewGwd = False
                UseVolo = False
                UseCaXa = False
                UsePDF = False
                UsePTC = False
                UseKm = False
                UseSE = False
                UseOff = False
                UseSW = False
                UseJT = False
                UseT3DV = True
        End Select
    End Sub
#End Region


#Region "进入标记状态"
    '是否进入标记状态，浏览器当前标色状态，true 已标记状态，solidWorks等可通过此变量判定
    '进入浏览文件的标记状态
    Public Sub EnterMarkUp()
        Dim tempMarkFile As String  '当前标记文件
        ' ShowFile picks the viewer from m_IsAttFile; the Office path skips it once its control
        ' exists, because it reopens the mark copy below.
        If Not Me.UseOff OrElse OffCtl Is Nothing Then
            Me.ShowFile()
        End If
        ' The mark file follows the document being shown: m_AttMarkFile for the attachment,
        ' m_MarkFile for the main file.
        If m_IsAttFile Then
            tempMarkFile = m_AttMarkFile
        Else
            tempMarkFile = m_MarkFile
        End If
        Me.Cursor = Cursors.WaitCursor
        '浏览器通过BrowserType设置
        If Me.UseAutoVue = True Then
        ElseIf Me.UseViewGwd = True Then
            ' The default viewer is given the mark folder and name and runs markup itself through
            ' EnterMkMode.
            Gwd.BWSPath = m_MarkPath
            Gwd.BWSName = tempMarkFile
            '进入标记状态
            Gwd.EnterMkMode()
        ElseIf Me.UseCaXa = True Then
        ElseIf Me.UseOff = True Then
            OffCtl.BringToFront()
            ' m_ShowMarkBar decides whether the Office toolbars and menus come back for editing.
            If m_ShowMarkBar Then
                OffCtl.IsShowToolMenu = True
                OffCtl.Toolbars = True
                OffCtl.Menubar = True
            Else
                OffCtl.IsShowToolMenu = False
                OffCtl.Toolbars = False
                OffCtl.Menubar = False
            End If
            ' The first markup copies the source document into the mark folder so edits land on
            ' that copy; later calls find the copy and reopen it, keeping earlier marks.
            If Not My.Computer.FileSystem.FileExists(m_MarkPath + "\" + tempMarkFile) Then
                If Not m_IsAttFile Then
                    My.Computer.FileSystem.CopyFile(m_BrowserFileName, m_MarkPath + "\" + tempMarkFile)
                Else
                    My.Computer.FileSystem.CopyFile(m_BrowserAttFileName, m_MarkPath + "\" + tempMarkFile)
                End If
            End If
            OffCtl.OpenLocalFile(m_MarkPath + "\" + tempMarkFile)
        End If
        ' Set even for types with no markup branch; the switch handler reads it to exit and
        ' re-enter markup around a document change.
        Me.markUpState = True
        Me.Cursor = Cursors.Arrow
    End Sub

    '退出标记状态
    Public Sub ExitMarkUP()
        ' Clearing m_ShowMarkBar means a later EnterMarkUp opens Office with its bars hidden
        ' unless the flag is set again, as the switch handler does.
        m_ShowMarkBar = False
        Me.Cursor = Cursors.WaitCursor
        '浏览器通过BrowserType设置
        If Me.UseAutoVue = True Then
        ElseIf Me.UseViewGwd = True Then
            '退出标记状态
            Gwd.ExitMkMode()
        ElseIf UseOff Then
            ' Saves to the same path EnterMarkUp opened; IIf picks the mark file from m_IsAttFile,
            ' so that flag must still name the document being left when this runs.
            OffCtl.SaveToLocal(m_MarkPath + "\" + CStr(IIf(m_IsAttFile, m_AttMarkFile, m_MarkFile)), True)
        End If
        ' The switch button, hidden elsewhere, is shown again only when attachment display is on.
        If m_ShowAttFile Then
            Me.ToolStripButtonMainToAttach.Visible = True
        End If
        Me.markUpState = False
        Me.Cursor = Cursors.Arrow
    End Sub
#End Region

    '返回浏览器字符串
    Public Function GetBrowserStr() As String
        ' Builds display names and type codes as two @-separated lists joined by "@##". The names
        ' become @<default>@<office> and the types @0@8, then 0@8 after trimming, giving
        ' @<default>@<office>@##0@8. The codes 0 and 8 equal DefaultBrowser and OffBrowser.
        Dim BrowserName As String
        ' This local string hides the BrowserType enum name for the rest of the function.
        Dim BrowserType As String
        BrowserName = ""
        BrowserType = ""
        BrowserName = BrowserName & "@" & ResourceComm.GetResourceInfo("T_DefaultBrowser")
        BrowserType = BrowserType & "@" & 0
        BrowserName = BrowserName & "@" & ResourceComm.GetResourceInfo("T_OfficeBrowser")
        BrowserType = BrowserType & "@" & 8
        ' Only the type list loses its leading @, so splitting both lists on @ yields one more
        ' name field (an empty first one) than type fields.
        If BrowserType.Substring(0, 1) = "@" Then
            BrowserType = BrowserType.Substring(1, Len(BrowserType) - 1)
        End If
        Return BrowserName & "@##" & BrowserType
    End Function

#Region "手写签名"
    '手写签名
    Public Sub BmpSign(ByVal bmpFilePath As String, ByVal fieldName As String)
        ' Both signing methods reach only the default viewer; with any other active type the call
        ' does nothing.
        If UseViewGwd = True Then
            Gwd.BmpSign(bmpFilePath, fieldName)
        End If
    End Sub

    Public Sub TextSign(ByVal textContent As String, ByVal fieldName As String, ByVal chHeight As Double)
        If UseViewGwd = True Then
            Gwd.TextSign(textContent, fieldName, chHeight)
        End If
    End Sub
#End Region

    Private Sub ToolStripButtonShowToolbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonShowToolbar.Click
        ' Toggles the bars of whichever control is active; the Office toolbars and menu bar switch
        ' together, keyed on the current Toolbars value.
        If Me.UseAutoVue = True Then
        ElseIf Me.UseViewGwd = True Then
            '使用看看吧
            If Gwd.ShowMainToolBar = True Then
                Gwd.ShowMainToolBar = False
            Else
                Gwd.ShowMainToolBar = True
            End If
        ElseIf Me.UsePTC = True Then

        ElseIf Me.UseOff = True Then
            'Office浏览
            If OffCtl.Toolbars = True Then
                OffCtl.Toolbars = False
                OffCtl.Menubar = False
            Else
                OffCtl.Toolbars = True
                OffCtl.Menubar = True
            End If
        End If
    End Sub

    Private Sub ToolStripButtonMainToAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonMainToAttach.Click
        ' With no attachment name the button hides itself and the current document stays on
        ' screen.
        If m_BrowserAttFileName = "" Then
            Me.ToolStripButtonMainToAttach.Visible = False
            Exit Sub
        End If
        ' The flag flips before the tooltip is set, so the tooltip names the document that the
        ' next click returns to.
        m_IsAttFile = Not m_IsAttFile
        If m_IsAttFile Then
            Me.ToolStripButtonMainToAttach.ToolTipText = ResourceComm.GetResourceInfo("T_ShowFirstDoc")
        Else
            Me.ToolStripButtonMainToAttach.ToolTipText = ResourceComm.GetResourceInfo("T_ShowSecondDoc")
        End If
        If markUpState = True Then
            ' During markup the flag is flipped back so ExitMarkUP saves to the mark file of the
            ' document being left, then flipped again. For example, leaving the main file saves
            ' m_MarkFile, and re-entry opens m_AttMarkFile with the mark bar forced on.
            m_IsAttFile = Not m_IsAttFile
            ExitMarkUP()
            m_IsAttFile = Not m_IsAttFile
            Me.m_ShowMarkBar = True
            ' The flags are set here as well as in ShowFile because EnterMarkUp reads UseOff and
            ' OffCtl before deciding whether to call ShowFile.
            If m_IsAttFile Then
                SetBrowserType(Me.m_attBrowserType)
            Else
                SetBrowserType(Me.m_mainBrowserType)
            End If
            EnterMarkUp()
        Else
            If m_IsAttFile Then
                SetBrowserType(Me.m_attBrowserType)
            Else
                SetBrowserType(Me.m_mainBrowserType)
            End If
            ShowFile()
        End If

    End Sub

    Private Sub ToolStripButtonBackColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonBackColor.Click
        ' The dialog starts from the current colour and its result is not checked, so closing it
        ' without a choice reassigns that same colour.
        Me.ColorDialog.Color = m_BackColor
        Me.ColorDialog.ShowDialog()
        '改变背景色
        m_BackColor = Me.ColorDialog.Color
        '更改浏览背景色
        Me.ChangeBackColor(m_BackColor)
    End Sub


    '改变浏览背景色
    Private Sub ChangeBackColor(ByVal Bg As Color)
        ' Only the active control is recoloured; ShowFile calls this after each load, so the
        ' stored colour carries over to a newly created control.
        If Me.UseAutoVue = True Then
        ElseIf Me.UseViewGwd = True Then
            Gwd.BackColor = Bg
        ElseIf Me.UseOff = True Then
            OffCtl.BackColor = Bg
        End If
    End Sub

    '文件加载完毕事件
    Private Sub Gwd_EndLoadFile(ByVal sender As System.Object, ByVal e As AxVIEWGWDLib._DViewGwdEvents_EndLoadFileEvent)
        ' On Error Resume Next keeps a failing subscriber or a failed Kill from raising an error
        ' out of this handler.
        On Error Resume Next
        RaiseEvent EndLoadFile()
        ' The class event is raised on every load notification, but the loaded file is deleted
        ' only when isEnd is positive and CleanFile was set.
        If e.isEnd > 0 And m_CleanFile Then
            Kill(Gwd.SRC)
        End If
    End Sub

    Private Sub PDMBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Toolbar icons are loaded from ResourceComm each time the control's Load event fires.
        Me.ToolStripButtonShowToolbar.Image = ResourceComm.GetResourceImage("IMA_SYSTEM")
        Me.ToolStripButtonMainToAttach.Image = ResourceComm.GetResourceImage("ICO_MainToAttach")
        Me.ToolStripButtonBackColor.Image = ResourceComm.GetResourceImage("ICO_BrowserColor")
    End Sub
End Class
