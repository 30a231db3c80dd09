' Shows and edits the text annotations recorded against one document object within a workflow
' instance, with at most one file attachment per annotation. The caller sets the public fields and
' then shows the form; Load runs Init, which reads the matching TextPostil records into the
' postils array and lists their ids in cmbpos. Slot 1 always holds the current step's editable
' entry, and slots 2 and up hold read-only entries from other steps. SetShow displays one slot,
' txtPos_TextChanged copies edits back into slot 1, and SavePos writes slot 1 and any chosen file
' to the database. The attachment menu items rebuild the same document ID from the selected combo
' text.
Option Strict Off
Option Explicit On
Imports Evvovo.FenmeNo.DEL.Message
Imports Evvovo.FenmeNo.DEL.Postil
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.BRL.WorkFlow
Imports Evvovo.FenmeNo.UIL.View
''' <summary>
''' Inputs arrive through the public fields, which must be filled before the form loads because Load
''' calls Init straight away.
''' </summary>
Friend Class FrmPostil
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    '文件名
    Private fileName As String
    ''' <summary>
    ''' If this is blank, Init stops before loading anything.
    ''' </summary>
    Public m_PosOBJ As String ''预加:2006-7-10
    ''' <summary>
    ''' Set True by Init once data is loaded, and False when the inputs are missing.
    ''' </summary>
    Public m_Isabled As Boolean
    ''' <summary>
    ''' Filters the annotation query, and is stored on new records.
    ''' </summary>
    Public m_WkfIns As String
    ''' <summary>
    ''' The record whose WkfStepIns equals this value becomes slot 1. It is also the id of a new
    ''' entry and the prefix of the document ID on save.
    ''' </summary>
    Public m_WkfStepIns As String
    ''' <summary>
    ''' Joined with m_PosOBJ and m_ObjVer as ClsID@PosOBJ#ObjVer to form the document ID.
    ''' </summary>
    Public m_ClsID As String
    Public m_ObjVer As String

    Private Const moduleName As String = "frmPostil"

    '/*业务变量定义*/
    Private m_isDirty As Boolean
    ''' <summary>
    ''' 1-based index into postils of the entry on display.
    ''' </summary>
    Private m_Cursor As Integer
    ''' <summary>
    ''' While True, txtPos_TextChanged does not copy text or mark the form dirty, so loading text
    ''' from code is not taken as an edit.
    ''' </summary>
    Private m_preDirty As Boolean

    ''' <summary>
    ''' Step permission flag read in Init. It decides whether restricted content is shown, and it is
    ''' written as Popedom 1 or 0 on save.
    ''' </summary>
    Private bPopeDom As Boolean
    ''' <summary>
    ''' One annotation held in memory. canDirty is True only for the current step's entry.
    ''' </summary>
    Private Structure PDMpostil
        Dim id As String
        Dim obj As String
        Dim psn As String
        Dim content As String
        Dim curDate As Date
        Dim stpID As String
        Dim canDirty As Boolean
        Dim popeDom As Boolean ''权限
    End Structure
    ''' <summary>
    ''' Index 0 is unused, 1 is the current step, and 2 onward follow query order. The array stays
    ''' Nothing until Init passes its guard.
    ''' </summary>
    Dim postils() As PDMpostil
#Region "窗体控件"

#End Region
    '/*子程序段 */
    Private Sub cmbPos_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbpos.SelectedIndexChanged
        ' Ignores selections with blank text, so an empty combo does not index into postils.
        If Trim(cmbpos.Text) = "" Then Exit Sub
        cmbpos.ToolTipText = cmbpos.Text
        ' Combo index 0 is always postils(1), because the current step's entry is inserted at the top
        ' and the others are appended in order.
        m_Cursor = cmbpos.SelectedIndex + 1
        SetShow(m_Cursor)
    End Sub
    Private Sub frmPostil_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Captions and the 900-character limit are set before Init fills the controls. fileName is
        ' cleared only after Init, so no attachment is pending at start.
        InitText()
        SecInit()
        Init()
        fileName = ""
    End Sub
    ''' <summary>
    ''' Fills every caption, tooltip and icon from the resource table by key.
    ''' </summary>
    Private Sub InitText()
        write.Text = ResourceComm.GetResourceInfo("C_annotation")
        write.ToolTipText = ResourceComm.GetResourceInfo("C_writeannota")
        save.Text = ResourceComm.GetResourceInfo("C_save")
        save.ToolTipText = ResourceComm.GetResourceInfo("C_saveanno")
        ToolStripDropDownButtonFile.Text = ResourceComm.GetResourceInfo("C_annofile")
        ToolStripMenuItemAdd.Text = ResourceComm.GetResourceInfo("C_add")
        ToolStripMenuItemDel.Text = ResourceComm.GetResourceInfo("C_delete")
        ToolStripMenuItemDownload.Text = ResourceComm.GetResourceInfo("C_download")
        ToolStripMenuItemView.Text = ResourceComm.GetResourceInfo("C_view")

        tuichu.Text = ResourceComm.GetResourceInfo("C_exit")
        tuichu.ToolTipText = ResourceComm.GetResourceInfo("C_exit")

        Label5.Text = ResourceComm.GetResourceInfo("M_time")
        Label3.Text = ResourceComm.GetResourceInfo("C_annotaper")
        Label2.Text = ResourceComm.GetResourceInfo("C_object")
        Label1.Text = ResourceComm.GetResourceInfo("C_tipsyseffatbecon")
        Me.Text = ResourceComm.GetResourceInfo("C_txtannta")

        save.Image = ResourceComm.GetResourceImage("IMA_Save")
        tuichu.Image = ResourceComm.GetResourceImage("ICO_Exit")
        ToolStripDropDownButtonFile.Image = ResourceComm.GetResourceImage("ICO_EndorseFile")
    End Sub
    ''' <summary>
    ''' Save stays disabled until the write button is pressed or SetShow shows an editable entry.
    ''' </summary>
    Private Sub SecInit()
        Me.Toolbar1.Items("save").Enabled = False
        Me.txtPos.MaxLength = 900
    End Sub
    '/*打开或关闭某个按键*/


    Private Sub Init()
        ' postils is not allocated on this path, so nothing else in the form has data to show.
        If Trim(m_PosOBJ) = "" Or Trim(m_WkfIns) = "" Then
            m_Isabled = False
            Exit Sub
        End If
        Dim iCur As Integer
        Dim sDocID As String
        Dim objStepIns As New StepInstance
        ' Doubling single quotes keeps the id inside the SQL string literal.
        objStepIns.DbSelect("WHERE id='" & Replace(m_WkfStepIns, "'", "''") & "'")
        If objStepIns.RecordCount > 0 Then
            ' With no step record, bPopeDom keeps its default False, so restricted content is
            ' hidden.
            bPopeDom = objStepIns.PopeDom
        End If
        objStepIns = Nothing
        ' Allocates indices 0 and 1 only. Other entries are added one at a time below.
        ReDim postils(1)
        iCur = 1
        cmbpos.Items.Clear()
        ' Example: ClsID "C", PosOBJ "P", ObjVer "1" gives "C@P#1".
        sDocID = m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer

        '/*取批注 */
        Dim objPostil As New TextPostil
        ' The leading % matches any prefix. Records saved by SavePos as step id plus "C@P#1" are
        ' therefore found for every step.
        objPostil.DbSelect("where docID like '%" & Replace(sDocID, "'", "''") & "' and wkfIns='" & Replace(m_WkfIns, "'", "''") & "'")
        Do While Not objPostil.EOF
            ' Each matching record overwrites slot 1 and inserts its id at the top of the combo.
            If objPostil.WkfStepIns = m_WkfStepIns Then '/*可以输入的 */
                postils(1).id = objPostil.Id
                postils(1).obj = objPostil.DocId
                postils(1).psn = objPostil.Person
                postils(1).stpID = objPostil.WkfStepIns
                ' Content is shown when the step has permission or the record is unrestricted.
                ' Otherwise placeholder text replaces it.
                If bPopeDom Or objPostil.Popedom <> 1 Then
                    postils(1).content = objPostil.Content
                Else
                    postils(1).content = ResourceComm.GetResourceInfo("M_dontacccont")
                End If
                postils(1).canDirty = True
                postils(1).curDate = objPostil.PosDate
                postils(1).popeDom = IIf(objPostil.Popedom = 1, True, False)
                cmbpos.Items.Insert(0, postils(1).id)
            Else
                ' Grows the array by one and keeps the entries already filled.
                ReDim Preserve postils(iCur + 1)
                postils(iCur + 1).id = objPostil.Id
                postils(iCur + 1).obj = objPostil.DocId
                postils(iCur + 1).psn = objPostil.Person
                postils(iCur + 1).stpID = objPostil.WkfStepIns
                If bPopeDom Or objPostil.Popedom <> 1 Then
                    postils(iCur + 1).content = objPostil.Content
                Else
                    postils(iCur + 1).content = ResourceComm.GetResourceInfo("M_dontacccont")
                End If
                postils(iCur + 1).canDirty = False
                postils(iCur + 1).curDate = objPostil.PosDate
                postils(iCur + 1).popeDom = IIf(objPostil.Popedom = 1, True, False)
                cmbpos.Items.Add(postils(iCur + 1).id)
                iCur = iCur + 1
            End If
            objPostil.MoveNext()
        Loop
        '/*当前可输入的 */
        If postils(1).id = "" Then
            postils(1).id = m_WkfStepIns
            postils(1).obj = m_WkfStepIns & "@" & m_ClsID & m_PosOBJ & "#" & m_ObjVer
            postils(1).psn = g_PdmSystem.CurUser
            postils(1).stpID = m_WkfStepIns
            postils(1).canDirty = True
            postils(1).curDate = DelCommFunc.DatNow
            cmbpos.Items.Insert(0, postils(1).id)
        End If
        ' Disables save again. SetShow then re-enables it because slot 1 is editable.
        SecInit()
        '/*显示 */
        m_Isabled = True
        m_isDirty = False
        m_Cursor = 1
        ' Raised around SetShow so that filling txtPos does not set m_isDirty.
        m_preDirty = True
        SetShow(m_Cursor)
        m_preDirty = False
    End Sub

    ''' <summary>
    ''' Asks to save only when there are unsaved changes and either text or a chosen file exists.
    ''' </summary>
    Private Sub frmPostil_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim NoSave As Boolean
        Dim strMsg As String
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Select Case UnloadMode
            Case System.Windows.Forms.CloseReason.UserClosing
                If m_isDirty And (Trim(txtPos.Text) <> "" Or Trim(fileName) <> "") Then
                    If MsgBox(ResourceComm.GetResourceInfo("M_wriannoalupd"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        SavePos()
                    End If
                End If
                ' Hides on a user close. Cancel is copied back unchanged, so the close still goes
                ' ahead.
                Me.Hide()
            Case System.Windows.Forms.CloseReason.FormOwnerClosing
                ' The question is prefixed with the step instance id so the user knows which
                ' annotation is meant.
                strMsg = m_WkfStepIns & ResourceComm.GetResourceInfo("M_annoalupdsavewhe")
                If m_isDirty And (Trim(txtPos.Text) <> "" Or Trim(fileName) <> "") Then
                    If MsgBox(strMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        SavePos()
                    End If
                End If
        End Select
        eventArgs.Cancel = Cancel
    End Sub
    ''' <summary>
    ''' One handler serves the three toolbar buttons and switches on the clicked item's Name.
    ''' </summary>
    Private Sub Toolbar1_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles write.Click, save.Click, tuichu.Click
        Dim Button As System.Windows.Forms.ToolStripItem = eventSender
        Dim iCur As Integer
        Dim objpos As TextPostil
        Select Case Button.Name
            Case "write"
                '/*edit*/
                If postils Is Nothing Then Exit Sub
                m_Cursor = 1
                SetShow(m_Cursor)
                Me.Toolbar1.Items("save").Enabled = True
            Case "save"
                SavePos()
            Case "tuichu"
                Me.Close()
        End Select
    End Sub
    ''' <summary>
    ''' Clears m_isDirty first, and the Catch restores it on failure. An early Exit Sub inside Try
    ''' still runs Finally, which resets the cursor.
    ''' </summary>
    Private Sub SavePos()
        Dim sDocID As String
        Dim objpos As TextPostil
        Dim sLog As String
        Me.Cursor = Cursors.WaitCursor
        Try
            m_isDirty = False
            If postils(1).canDirty = False Then Exit Sub
            ' Example: step "S" with the values above gives "SC@P#1".
            sDocID = m_WkfStepIns & m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer
            objpos = New TextPostil
            ' Looks for an existing record by both id and document ID. If one is found its fields
            ' are updated; if not, a new row is added with the workflow and step links.
            objpos.DbSelect("where id='" & Replace(postils(1).id, "'", "''") & "'  and docid='" & Replace(sDocID, "'", "''") & "'")
            If objpos.RecordCount > 0 Then
                objpos.Content = postils(1).content
                objpos.Person = g_PdmSystem.CurUser
                objpos.PosDate = DelCommFunc.DatNow
                ' Permission comes from the step, not from the record's earlier value.
                objpos.Popedom = IIf(bPopeDom, 1, 0)
            Else
                objpos.AddNew()
                objpos.Id = postils(1).id
                objpos.DocId = sDocID
                objpos.Content = postils(1).content
                objpos.Person = g_PdmSystem.CurUser
                objpos.PosDate = DelCommFunc.DatNow
                objpos.WkfIns = m_WkfIns
                objpos.WkfStepIns = postils(1).stpID
                objpos.Popedom = IIf(bPopeDom, 1, 0)
            End If
            ' Commits whichever branch ran.
            objpos.Update()
            '上传参考文档 2006-7-5加
            If Trim(fileName) <> "" Then
                ' The file is uploaded under the same document ID as the annotation record.
                DocCommFunc.UpLoadFile(fileName, sDocID, "1", "")
            End If
            MsgBox(ResourceComm.GetResourceInfo("M_annosavesucc"), MsgBoxStyle.Information)
        Catch ex As Exception
            m_isDirty = True
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Index 0 is ignored because postils(0) is unused.
    ''' </summary>
    Private Sub SetShow(ByRef iCur As Integer)
        Dim sObj As String
        Dim sPsn As String
        Dim dDate As Date
        If iCur = 0 Then
            Exit Sub
        End If
        With postils(iCur)
            lbObj.Text = IIf(Trim(.obj) = "", m_PosOBJ, .obj)
            lbPsn.Text = IIf(Trim(.psn) = "", g_PdmSystem.CurUser, .psn)
            lbDate.Text = IIf(Trim(.obj) = "", Now, .curDate)
        End With

        txtPos.BackColor = System.Drawing.Color.White
        ' Tag holds the Boolean, and txtPos_TextChanged reads it as the string "True".
        txtPos.ReadOnly = Not postils(iCur).canDirty
        txtPos.Tag = postils(iCur).canDirty
        ToolStripMenuItemAdd.Enabled = postils(iCur).canDirty
        ToolStripMenuItemDel.Enabled = postils(iCur).canDirty
        '预加:2006-7-11
        If postils(iCur).canDirty Then
            ' Putting the editable entry at the top of the combo can raise SelectedIndexChanged,
            ' which calls back here with index 1.
            cmbpos.SelectedIndex = 0
            Toolbar1.Items("save").Enabled = True
            ' "me" tells the download handler to build the document ID from m_WkfStepIns.
            Me.Tag = "me"
        Else
            Me.Tag = ""
        End If
        ' The text is set last so that TextChanged sees the Tag for this entry.
        txtPos.Text = postils(iCur).content
    End Sub

    Private Sub txtPos_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPos.TextChanged
        With txtPos
            ' MaxLength is 900, so this fires once the box is full; text of exactly 900 characters
            ' is still copied into postils(1).
            If Len(.Text) >= 900 Then
                MsgBox(ResourceComm.GetResourceInfo("M_annocontlenless900"), MsgBoxStyle.Information)
                If Len(.Text) > 900 Then Exit Sub
            End If
            ' Tag is empty until SetShow has run, for example after Init left early.
            If Trim(.Tag) = "" Then Exit Sub
            If CStr(.Tag) = "True" And Not m_preDirty Then
                ' Only postils(1) is ever edited, because it is the only entry with canDirty True.
                postils(1).content = Trim(.Text)
                m_isDirty = True
            End If
        End With
    End Sub

#Region "添加附件"
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAdd.Click
        ' Only records the local path. The upload happens in SavePos, and m_isDirty makes closing
        ' prompt to save.
        AddFileDialog.CheckFileExists = True
        AddFileDialog.CheckPathExists = True
        AddFileDialog.ShowReadOnly = False
        AddFileDialog.Filter = ResourceComm.GetResourceInfo("M_allfile")
        AddFileDialog.FileName = ""
        AddFileDialog.Title = ResourceComm.GetResourceInfo("M_addannofile")
        AddFileDialog.ShowDialog()
        ' A cancelled dialog leaves FileName empty, because it was reset above.
        If AddFileDialog.FileName <> "" Then
            fileName = AddFileDialog.FileName
            m_isDirty = True
        End If
    End Sub
#End Region
#Region "显示附件"
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemView.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim fileType As PDMGlobal.pdmfileType
            ''本地文件,只是讲本地文件信息传到主窗体
            If InStr(1, fileName, "\") > 0 Then
                ' Takes the text after the last dot. For "C:\a\b.txt", Len 10 minus position 7
                ' gives "txt". A name with no dot yields the whole name.
                fileType = g_FileType.GetFileType(Microsoft.VisualBasic.Right(fileName, Len(fileName) - InStrRev(fileName, ".")), "ext")
                PDMView.DocView(fileName, fileType)
            Else
                Dim sDocID As String
                ' The combo text is the entry id. For a new current-step entry this equals
                ' m_WkfStepIns, which matches the prefix SavePos uses.
                sDocID = Trim(cmbpos.Text) & m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer
                If DocCommFunc.GetFileToLocal(sDocID, fileName, "1") Then
                    fileType = g_FileType.GetFileType(Microsoft.VisualBasic.Right(fileName, Len(fileName) - InStrRev(fileName, ".")), "ext")
                    PDMView.DocView(fileName, fileType, "", True) ''动态下载的临时文档,需删除
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
#Region "删除附件"
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDel.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sDocID As String
            sDocID = Trim(cmbpos.Text) & m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer
            ' An empty result means no attachment is stored under this document ID.
            If DocCommFunc.GetDrwFile(sDocID, "1", m_ClsID) = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_currobjnoannofile"), MsgBoxStyle.Information)
                Exit Sub
            Else
                DocCommFunc.DeleteBinaryFiles(sDocID, "1", "")
                ' Clearing the path stops a later save from uploading the file again and stops the
                ' close prompt for it.
                fileName = ""
                MsgBox(ResourceComm.GetResourceInfo("M_annofiledelsucc"), MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region
#Region "下载附件"
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDownload.Click
        Try
            Dim FileStreams As Object
            Dim destfile As String
            Dim SourceFilePath As String
            Dim sDocID As String
            ' The editable entry uses the step id. Other entries use the id selected in the combo.
            If Me.Tag = "me" Then
                sDocID = m_WkfStepIns & m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer
            Else
                sDocID = Trim(cmbpos.Text) & m_ClsID & "@" & m_PosOBJ & "#" & m_ObjVer
            End If
            If DocCommFunc.GetDrwFile(sDocID, "1", "") = "" Then
                MsgBox(ResourceComm.GetResourceInfo("M_currobjnoafenotdw"), MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' An empty path means the folder dialog was cancelled.
            SourceFilePath = UilCommFunc.GetFolderBrowserPath(ResourceComm.GetResourceInfo("C_dwanntatext"))
            If SourceFilePath = "" Then
                Exit Sub
            End If
            If DocCommFunc.DownLoadDoc(sDocID, "", "1", "", destfile, SourceFilePath) Then
                MsgBox(" [" & sDocID & "] " & ResourceComm.GetResourceInfo("M_downloadcom") & "。", MsgBoxStyle.Information)
                ' Logs the download against the document ID with suffix ",1", the current user,
                ' and localized action names.
                SaveToLog(sDocID & ",1", sDocID, ResourceComm.GetResourceInfo("C_annofile"), g_PdmSystem.CurUser, ResourceComm.GetResourceInfo("C_download"))
            Else
                MsgBox("[ " & sDocID & " ]" & ResourceComm.GetResourceInfo("M_downloadfailure") & "。", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region


End Class
