' Receives standard-part data from a CAD integration as two delimited strings and shows one list
' row per part. On submit it stores the checked parts, their drawing files and the part–drawing
' links in the PDM inside one global transaction. The caller fills AttrString and FileString
' before the form loads. Load parses them through HasStandardAttr into paraName, colParts,
' mainFile and standardDoc, loads part-class attributes into allClassAttrs, then builds columns
' and rows with WriteLv and ShowSPI. The submit handler reads the rows back, matches list columns
' to class attributes by name, and creates, updates or links each part according to CheckPart's
' code, recording handled files in fileCollection so later steps skip them; IsChechInSuccess tells
' the caller whether the work was committed.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.Common.BrlCommFunc
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.StandardPartIntegration
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common

Public Class FrmStandardPutin
    'This form is used for Integration, so which is form has no the right of mdichild
    Inherits CustomForm

    Public Const VROOT As String = "标准件"
    ''' <summary>
    ''' Raw attribute text from the caller: a header segment of parameter names, then one segment
    ''' per part, separated by "&lt;&amp;&amp;&gt;". It must be set before the form loads, because
    ''' Load parses it at once.
    ''' </summary>
    Public AttrString As String
    ''' <summary>
    ''' Raw file list from the caller: three leading characters that are discarded, then file paths
    ''' each ended by "&lt;$@$&gt;". The first path becomes mainFile.
    ''' </summary>
    Public FileString As String
    ''' <summary>
    ''' Set True only after the transaction commits; every failure path in the submit handler leaves
    ''' it False, so the caller can read it once the form has closed.
    ''' </summary>
    Public IsChechInSuccess As Boolean
    ''' <summary>
    ''' Assigned only for the PROENGINEER integration, from the "prt" entry; its fileId is passed to
    ''' SaveDocToPDM as the stored file type.
    ''' </summary>
    Private fileType As PDMGlobal.pdmfileType
    ''' <summary>
    ''' Parameter names from the header of AttrString, in order; its count fixes the size of each
    ''' part's value array and yields one list column per name.
    ''' </summary>
    Private paraName As Collection
    Private docDictAttr() As PDMGlobal.pdmDict
    Private partDictAttr() As PDMGlobal.pdmDict
    ''' <summary>
    ''' Paths of drawing files already stored or uploaded during the current submission. IsExistDoc
    ''' checks it so that a file shared by several parts, or listed again in standardDoc, is handled
    ''' once.
    ''' </summary>
    Private fileCollection As Collection = New Collection
    ''' <summary>
    ''' Document object built by SaveDocToPDM for the file being stored.
    ''' </summary>
    Private curOBJ As PdmDocFactories
    ''' <summary>
    ''' First path of FileString, shown as the corresponding drawing of every row.
    ''' </summary>
    Private mainFile As String
    ''' <summary>
    ''' Every path in FileString, mainFile included, in order; after the part loop, entries not yet
    ''' in fileCollection are stored and linked under the first stored drawing.
    ''' </summary>
    Private standardDoc As Collection
    ''' <summary>
    ''' One String array per part record: element 0 is the row text, element 1 the part code,
    ''' element 2 the part name, and the rest follow paraName.
    ''' </summary>
    Private colParts As Collection
    ''' <summary>
    ''' Recreated at each submit and used to file new drawings and parts under the folder id in
    ''' FolderTree1.Tag.
    ''' </summary>
    Private m_pdmFolder As PDMFolder
    ''' <summary>
    ''' Keyed by part class id; each entry is a Collection of that class's user-defined
    ''' ClassProperty items whose ClsId is "partrevision", built by GetAllPartProps.
    ''' </summary>
    Private allClassAttrs As Collection 'Attr was defined in document and part

    ''' <summary>
    ''' Saves the folder's display text and its id (from Tag) under section "folder", keys "name"
    ''' and "id", in FenmeNoConfig.ini beside the executable, so Load can preselect it next time;
    ''' nothing is written when no folder was chosen.
    ''' </summary>
    Private Sub FrmStandardPutin_FormClosing(ByVal sender As Object, _
  ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sItem As String
        Dim sKey As String
        Dim sValue As String
        Dim sFileName As String
        If FolderTree1.Tag Is Nothing Then Exit Sub

        sItem = "folder" ''''标准件等任务名作为sItem   
        sKey = "name" '''''标准件等里的目录'   
        sFileName = My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini"
        PDMDeclare.WritePrivateProfileString(sItem, sKey, FolderTree1.Text, sFileName) '覆盖   

        sItem = "folder"    ''''标准件等任务名作为sItem   
        sKey = "id" '''''标准件等里的目录'   
        sValue = FolderTree1.Tag.ToString()
        sFileName = My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini"
        PDMDeclare.WritePrivateProfileString(sItem, sKey, sValue, sFileName) '覆盖   
    End Sub
    ''' <summary>
    ''' Order matters: HasStandardAttr must fill paraName, colParts and mainFile before WriteLv
    ''' builds columns and rows, and GetAllPartProps must fill allClassAttrs before submit looks
    ''' attributes up. On a parse error the message is shown and the form closes without building
    ''' the list.
    ''' </summary>
    Private Sub FrmStandardPutin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitText() '加载国际化信息
        Dim sRt As String

        sRt = HasStandardAttr(AttrString, FileString)
        If (sRt <> "") Then
            MsgBox(sRt, MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If
        Dim tempString As String, sPath As String, fileName As String


        FolderTree1.InitControl()
        ' GetPrivateProfileString writes a null-terminated value into this 128-character buffer;
        ' the text before the first Chr(0) is the stored value, and an absent key yields an empty
        ' string through the "" default.
        tempString = New String(Chr(32), 128)
        fileName = "folder"
        sPath = "name"
        PDMDeclare.GetPrivateProfileString(fileName, sPath, "", tempString, 128, _
         My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        FolderTree1.Text = Strings.Left(tempString, InStr(tempString, Chr(0)) - 1)
        '设置默认的目录名称
        tempString = New String(Chr(32), 128)
        fileName = "folder"
        sPath = "id"
        PDMDeclare.GetPrivateProfileString(fileName, sPath, "", tempString, 128, _
              My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
        ' The id comes back as a string; submit converts Tag to Integer for the folder rights
        ' check.
        FolderTree1.Tag = Strings.Left(tempString, InStr(tempString, Chr(0)) - 1)
        GetAllPartProps()
        '获取所有零件的属性，它们对应的属性Key，以及属性所属的IDataType
        WriteLv()
    End Sub
    Private Sub InitText()
        ToolStripButtonLVSel.Text = ResourceComm.GetResourceInfo("C_chooseall")
        ToolStripButtonLVSelNone.Text = ResourceComm.GetResourceInfo("C_reselect")
        ToolStripButtonOk.Text = ResourceComm.GetResourceInfo("T_standpartsubmit")
        ToolStripButtonExit.Text = ResourceComm.GetResourceInfo("C_exit")
        ToolStripLabel1.Text = ResourceComm.GetResourceInfoReplace("C_stordatadir") & "："
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_inorder")
        Me.Text = ResourceComm.GetResourceInfo("T_standpartsubmit")
        Me.ToolStripButtonLVSel.Image = ResourceComm.GetResourceImage("ICO_SeleteAll")
        Me.ToolStripButtonLVSelNone.Image = ResourceComm.GetResourceImage("ICO_ReSelete")
        Me.ToolStripButtonOk.Image = ResourceComm.GetResourceImage("IMA_PDMCheckin")
        Me.ToolStripButtonExit.Image = ResourceComm.GetResourceImage("ICO_Exit")
    End Sub
    '======================================================================================
    '写入列表数据之前先加上表头
    '=====================================================================================
    Private Sub WriteLv()
        ' One column is added per parameter name, in paraName order, so column i lines up with
        ' element i of each colParts array. A name equal to the customer name of a part (type "2")
        ' dictionary entry gets that entry's system name as column key; otherwise the name is its
        ' own key. Submit matches class attribute names against these keys case-insensitively.
        LVSearch.Columns.Clear()
        Dim aType As String
        aType = IntegrationCommFunc.DocTypeId
        Dim bln As Boolean, dictDef() As PDMGlobal.pdmDict
        Dim i As Integer, j As Integer
        '合并自定义对象字典到图文档字典中        
        bln = False
        ' dictDef is 1-based, which is why the inner loop starts at 1. If no dictionary is defined
        ' for the document type, the method returns before ShowSPI, the list stays empty and
        ' submit stops at its first check.
        NewInitPDMDict(aType, dictDef, False, "", True, False)
        If (dictDef Is Nothing) Then
            MsgBox(ResourceComm.GetResourceInfo("M_imgdoctype") & " [" & IntegrationCommFunc.DocTypeFileName & "] " & ResourceComm.GetResourceInfo("M_nodefextrel"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        For i = 1 To paraName.Count
            '添加字典定义的参数显示名称
            bln = False
            For j = 1 To UBound(dictDef)
                If (paraName.Item(i) = dictDef(j).customerName And dictDef(j).type = "2") Then
                    LVSearch.Columns.Add(dictDef(j).systemName, CStr(paraName.Item(i)))
                    bln = True
                    Exit For
                End If
            Next j
            '没有定义，则直接添加
            If (Not bln) Then
                LVSearch.Columns.Add(CStr(paraName.Item(i)), CStr(paraName.Item(i)))
            End If
        Next i
        ' Three fixed columns close the list: corresponding drawing, subordinate drawing and part
        ' type. Submit relies on them being last when it stops its attribute search at
        ' Columns.Count - 4.
        LVSearch.Columns.Add(ResourceComm.GetResourceInfo("C_corrimgdoc"), ResourceComm.GetResourceInfo("C_corrimgdoc"))
        LVSearch.Columns.Add(ResourceComm.GetResourceInfo("C_SubordinateDrawdoc"), ResourceComm.GetResourceInfo("C_SubordinateDrawdoc"))
        LVSearch.Columns.Add(ResourceComm.GetResourceInfoReplace("C_parttype"), ResourceComm.GetResourceInfoReplace("C_parttype"))
        '显示所有的数据
        ShowSPI()
    End Sub
    ''' <summary>
    ''' Adds one row per entry of colParts: item text from element 0, elements 1 onward as subitems,
    ''' then mainFile, an empty subordinate column and the part type derived from the code.
    ''' </summary>
    Private Sub ShowSPI()
        Try
            Dim i As Integer
            Dim partNum As String
            Dim lvItem As ListViewItem, j As Integer
            Dim iReturn As Integer
            Dim sPartType As String
            Dim objPart As Object
            LVSearch.Items.Clear()
            For i = 1 To colParts.Count
                '先添加零件作为一个item
                objPart = colParts(i)
                lvItem = LVSearch.Items.Add(objPart(0))
                partNum = colParts(i)(1)    '零件号
                For j = 1 To objPart.Length - 1  '零件不止1个属性
                    If (IsDBNull(objPart)) Then
                        objPart = ""
                    End If
                    lvItem.SubItems.Add(CStr(objPart(j)))   '添加零件属性到item的子内容里
                Next
                lvItem.SubItems.Add(mainFile)
                lvItem.SubItems.Add("")
                'iReturn = 0表示可标记库里不存在的零件 返回 3 表示编码不存在 ，需要新增零件，1 表示零件已标记，0 表示零件类型和编码与系统库中的零件均不一致，2 表示编码存在，零件类型相同，需要更新零件
                iReturn = StandardPartIntegrationCommFunc.CheckPart(partNum)        '检查零件 
                ' Codes 1 and 2 lead to the update branches on submit, so those rows are drawn in
                ' red; a row whose code comes back as 3 keeps the default colour and is created on
                ' submit.
                If iReturn = 1 Or iReturn = 2 Then  '如果零件已经标记，则显示红色            
                    lvItem.ForeColor = System.Drawing.Color.Red
                End If
                sPartType = GetPartType(Trim(partNum))
                lvItem.SubItems.Add(sPartType)
            Next
        Catch ex As Exception
            ' Any error while filling the list is shown, and the rows added so far stay in place.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every row; submit only processes checked rows.
    ''' </summary>
    Private Sub ToolStripButtonLVSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSel.Click
        Dim i As Integer
        For i = 1 To LVSearch.Items.Count
            LVSearch.Items.Item(i - 1).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row.
    ''' </summary>
    Private Sub ToolStripButtonLVSelNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSelNone.Click
        Dim i As Integer
        For i = 1 To LVSearch.Items.Count
            LVSearch.Items.Item(i - 1).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Validates in a fixed order before touching the database: rows exist, a document type is
    ''' chosen, a folder is chosen, the user may create objects there, the folder is bound to the
    ''' document type, and at least one row is checked. All later work runs in one global
    ''' transaction; L1 rolls back after a failure already reported to the user, and L2 rolls back
    ''' after an unexpected runtime error and reports Err.Description.
    ''' </summary>
    Private Sub ToolStripButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.Click
        Dim sDocId As String, sDocTypeName As String, sDocTypeId As String, sDocName As String
        Dim sPartCode As String, sPartName As String
        Dim isAsm As String
        Dim iReturn As Integer, iCreateResult As Integer, i As Integer, sDocFile As String
        Dim listDocAttr As Collection = New Collection, listPartAttr As Collection = New Collection
        Dim lvItem As ListViewItem
        Dim sPartNewCode As String, ribbonCColPart As Collection = New Collection   'get code、name、type value from spitin windows
        Dim classPartAttr As ClassProperty
        Dim objSPI As New ColProperties()
        Dim sPartType As String
        Dim pdmWks As PdmWorkSpace
        Dim bln As Boolean
        Dim sFirstDocId As String
        If standardDoc Is Nothing Then standardDoc = New Collection
        IsChechInSuccess = False
        If Me.LVSearch.Items.Count < 1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_nostandpartsubmit"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (IntegrationCommFunc.DocTypeFileName = vbNullString) Then    '文档图像类型
            MsgBox(ResourceComm.GetResourceInfo("M_selestorimgpagetype"), MsgBoxStyle.Information)
            Exit Sub
        End If
        sDocTypeName = IntegrationCommFunc.DocTypeFileName
        sDocTypeId = IntegrationCommFunc.DocTypeId
        If (FolderTree1.Text = vbNullString) Then   '存储数据目录
            MsgBox(ResourceComm.GetResourceInfoReplace("M_selestordatadir"))
            Exit Sub
        End If
        Me.m_pdmFolder = New PDMFolder()
        m_pdmFolder.FolderType = 2
        Dim ret As Integer
        'check the right for folder
        If Not UilCommFunc.IsHasRight(CType(FolderTree1.Tag, Integer), 1) Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_notindatadir") & " [" & FolderTree1.Text & "] " & ResourceComm.GetResourceInfo("M_creobjautho"), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not IsHaveRightCreateSelDoc() Then
            MsgBox(ResourceComm.GetResourceInfoReplace("M_seledatadirnobindimt") & "【" & sDocTypeName & "】，" & ResourceComm.GetResourceInfo("M_cantcrethisimgdoc"), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Cleared per submission, so files recorded by an earlier rolled-back attempt are not
        ' treated as already stored.
        fileCollection = Nothing
        fileCollection = New Collection
        If LVSearch.CheckedItems.Count < 1 Then
            MsgBox(ResourceComm.GetResourceInfo("M_selestorstandpart"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' From here any runtime error, including one raised inside a called helper that has no
        ' handler of its own, jumps to L2 and rolls back the transaction.
        On Error GoTo L2

        Me.Cursor = Cursors.WaitCursor
        AccessDatabase.StartGlobalTransaction()        '启动事务

        For Each lvItem In LVSearch.CheckedItems            '循环所有选中的零件
            'check its code and name 
            If lvItem.SubItems(1).Text = vbNullString Or lvItem.SubItems(2).Text = vbNullString Then

                ' A row without code or name is reported by its 1-based position and skipped; the
                ' loop continues, and the other rows can still commit.
                MsgBox(ResourceComm.GetResourceInfoReplace("M_partidornameisnotnull") & "【" & lvItem.Index + 1 & "】" & ResourceComm.GetResourceInfo("M_recordnottreat"), MsgBoxStyle.Information)
            Else                            '零件编码和零件名称不为空时
                sPartCode = lvItem.SubItems(1).Text
                sPartName = lvItem.SubItems(2).Text
                '取得对应图文档文件名称
                sDocFile = LVSearch.Items.Item(0).SubItems(LVSearch.Columns(ResourceComm.GetResourceInfo("C_corrimgdoc")).Index).Text
                sDocId = GetOid(sDocFile)
                sDocName = sDocId

                If IntegrationCommFunc.SoftUseStyle.Soft = "PROENGINEER" Then
                    fileType = g_FileType.GetFileType("prt", "ext")
                End If
                iReturn = StandardPartIntegrationCommFunc.CheckPart(sPartCode)  '检查零件 返回 3 表示编码不存在 ，需要新增零件，1 表示零件已标记，0 表示零件类型和编码与系统库中的零件均不一致，2 表示编码存在，零件类型相同，需要更新零件
                ' For codes 2 and 3 the drawing is handled first, unless this submission already
                ' did so. A new document is saved and filed in the folder unless its type is a
                ' part attachment, and an existing one is uploaded only if the user agrees; either
                ' way the path is recorded in fileCollection.
                If iReturn = 2 Or iReturn = 3 Then '零件不存在，未标记或已同步

                    If Not IsExistDoc(sDocFile) Then '不存在
                        If DocCommFunc.DocIsExisted(sDocName) = False Then  '图文档不存在
                            ret = SaveDocToPDM(sDocFile, sDocId, sDocName, sDocTypeName, "1", fileType.fileId) '直接存储 
                            If ret = 0 Then
                                MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_storfail"), MsgBoxStyle.Information)
                                GoTo L1
                            End If
                            If Not g_DocType.IsPartAttachment(sDocTypeName, False) Then            'add doc into folder
                                If FolderTree1.Text <> vbNullString Then  '存储数据目录不为空时插入图样到目录树
                                    m_pdmFolder.InsertObj(sDocId, 1, sDocTypeId, sDocTypeName, FolderTree1.Tag, "", 0)
                                End If
                            End If
                        Else  '图文档存在  
                            '提示已存储是否上传                           
                            If MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_imgexiststor"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                If Not DocCommFunc.UpLoadFile(sDocFile, sDocId, "1", sDocTypeId) Then
                                    MsgBox(ResourceComm.GetResourceInfo("M_imgdocuploadfail"))
                                    GoTo L1
                                End If
                            End If
                        End If
                    End If
                    ''''''''''修改storagename用于OLE打开''''''
                    fileCollection.Add(sDocFile, , , )
                    ' sFirstDocId keeps the id of the first stored drawing. It is used later as the
                    ' assembly parent for the other files.
                    If fileCollection.Count = 1 Then
                        sFirstDocId = sDocId
                    End If
                End If
                '================================================================================================
                ''''''''''获取零件属性，准备更新零件''''''''''
                '================================================================================================
                ribbonCColPart = New Collection
                ' listPartAttr receives exactly one value per class attribute, in the same order,
                ' so the two collections can be passed together to CreateSinglePart and
                ' UpdatePart. Columns 0 to 2 (row text, code, name) and the three fixed trailing
                ' columns are not searched. Example: with attributes Length and Material and a
                ' column keyed "length", listPartAttr becomes the row's length value followed by
                ' "".
                listPartAttr = New Collection
                sPartType = GetPartType(sPartCode)          '根据标准件编码获取标准件所属零件类
                ' The attribute list is looked up by the part type derived from the code; a type
                ' with no entry in allClassAttrs raises an error, which jumps to L2 and rolls back
                ' the whole submission.
                ribbonCColPart = CType(allClassAttrs(sPartType), Collection)    '获取标准件所属零件类的属性
                ' ribbonCColPart is Ribbon Class Attr
                '----------------------------
                '遍历字典，查看列表是否包含相应的属性值，有则添加到属性集合，没有则添加空值。
                '----------------------------     
                For Each classPartAttr In ribbonCColPart    '遍历标准件所属类的每个属性
                    bln = False
                    For i = 3 To LVSearch.Columns.Count - 4    '遍历List控件的列集合
                        If LCase(classPartAttr.Name) = LCase(LVSearch.Columns.Item(i).Name) Then            '比较标准件所属类中的每个属性名称
                            bln = True
                            listPartAttr.Add(lvItem.SubItems(i).Text, , , )
                            Exit For
                        End If
                    Next i
                    If bln = False Then  '值不存在用“”标识
                        listPartAttr.Add("", , , )
                    End If
                Next classPartAttr
                ' Code 3 creates the part, passing the code for both of its first two arguments. A
                ' result of 3 (code exists) or 2 (name exists under another code) aborts and rolls
                ' back; otherwise the new part is filed in the chosen folder.
                If iReturn = 3 Then
                    iCreateResult = PartCommFunc.CreateSinglePart(sPartCode, sPartCode, sPartName, sPartType, ribbonCColPart, listPartAttr)  '创建零件并标记
                    If iCreateResult = 3 Then    '零件号已经存在
                        MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfo("M_alreadyexist") & "。", MsgBoxStyle.Information)
                        GoTo L1
                    ElseIf iCreateResult = 2 Then  '名称已经存在，而编码不同
                        MsgBox(ResourceComm.GetResourceInfoReplace("C_FdLL") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfoReplace("M_ErrCheckPartProwheCorr"), MsgBoxStyle.Information)
                        GoTo L1
                    End If
                    If FolderTree1.Text <> vbNullString Then   '存储数据目录不为空时插入零件到目录树
                        m_pdmFolder.InsertObj(sPartCode, 1, "PartMaster", ResourceComm.GetResourceInfo("l"), FolderTree1.Tag, "", 0)
                    End If
                End If
                ' For code 2 the name and attributes are updated only if the user answers Yes.
                ' Answering No leaves the part unchanged, but the drawing link below is still
                ' made.
                If iReturn = 2 Then     '零件存在，且零件的编码和类型与library的完全一致
                    pdmWks = New PdmWorkSpace()
                    If (MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfo("l"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                        If (Not pdmWks.UpdateName(sPartCode, "1", sPartType, sPartName)) Then '更新零件
                            MsgBox(ResourceComm.GetResourceInfoReplace("M_updpart") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfo("M_propertyerr"), MsgBoxStyle.Information)
                            GoTo L1
                        End If
                        ' '修改零件属性
                        PartCommFunc.UpdatePart(sPartCode, "1", ribbonCColPart, listPartAttr, sPartType, sPartName, "")
                    End If
                End If
                ' Code 1 updates the name and attributes without asking; the drawing is uploaded
                ' again only if this submission has not handled it yet and the user agrees. Code 0
                ' matches none of the branches, so such a row changes nothing.
                If iReturn = 1 Then '零件已经标记
                    'Update PartName
                    pdmWks = New PdmWorkSpace
                    If Not pdmWks.UpdateName(sPartCode, "1", sPartType, sPartName) Then   '更新零件名称失败
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_updpart") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfo("M_propertyerr"), MsgBoxStyle.Information)
                        GoTo L1
                    End If
                    ' '修改零件属性
                    PartCommFunc.UpdatePart(sPartCode, "1", ribbonCColPart, listPartAttr, sPartType, sPartName, sPartCode)
                    'Update Doc 
                    If Not IsExistDoc(sDocFile) Then '该文档没有提交
                        ' When IsChangedDocId returns an id, the user is told, and that id
                        ' replaces the one derived from the file name for the upload.
                        Dim sId As String = StandardPartIntegrationCommFunc.IsChangedDocId(sPartCode, sDocId)
                        If sId <> vbNullString Then
                            MsgBox(ResourceComm.GetResourceInfo("M_standpart") & " [ " & sPartCode & " ]" & ResourceComm.GetResourceInfo("M_corrimgdocid") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_incooricodeconuse") & " [ " & sId & " ] 。", MsgBoxStyle.Information)
                            sDocId = sId
                        End If
                        If MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_imgexiststor"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            If Not DocCommFunc.UpLoadFile(sDocFile, sDocId, "1", sDocTypeId) Then
                                MsgBox(ResourceComm.GetResourceInfo("M_imgdocuploadfail"))
                                GoTo L1
                            End If
                        End If
                        ''''''''''修改storagename用于OLE打开''''''
                        fileCollection.Add(sDocFile, , , )
                    End If
                End If
                'add relation for doc and part
                If iReturn = 2 Or iReturn = 3 Then
                    ' Codes 2 and 3 end by linking part and drawing, updating the part's document
                    ' status, and registering the part for the integration with the row text as
                    ' its new code; any failure rolls back everything.
                    If Not DocCommFunc.PartRelatedDoc(sPartCode, "1", sDocId, "1", sDocTypeName, g_PdmSystem.CurUser, sDocName, 1) Then
                        MsgBox(ResourceComm.GetResourceInfoReplace("M_partandimgrelcfail"), MsgBoxStyle.Information)
                        GoTo L1
                    End If
                    PartCommFunc.UpdatePartWithDocStatus(sPartCode, "1", "1")
                    sPartNewCode = lvItem.Text
                    If Not StandardPartIntegrationCommFunc.InsertPart(IntegrationCommFunc.SoftUseStyle.Soft, sPartCode, sPartNewCode, isAsm, sDocId) Then
                        MsgBox(ResourceComm.GetResourceInfo("l") & " [ " & sPartCode & " ] " & ResourceComm.GetResourceInfo("M_insertspfail"), MsgBoxStyle.Information)
                        GoTo L1
                    End If
                End If
            End If
        Next

        '结束遍历
        For i = 1 To standardDoc.Count      '循环标准件
            ''修改文档 如果入库的标准件在以前已经入库则不再更新，否则更新
            sDocFile = Trim(standardDoc(i))
            ' Second pass over every path from FileString; mainFile is skipped here if the part
            ' loop already recorded it. Each remaining file is linked as an assembly child of
            ' sFirstDocId, then saved directly when IsPartUsed reports the id as used, and
            ' otherwise uploaded only if the user agrees.
            sDocId = GetOid(sDocFile)
            sDocName = sDocId
            If Not IsExistDoc(sDocFile) Then
                If Not DocCommFunc.SaveDocAssembly(sFirstDocId, "1", sDocId, "1", GetClassID(sDocTypeName)) Then
                    MsgBox(ResourceComm.GetResourceInfo("M_creimgdocrelfail"), MsgBoxStyle.Information)
                    GoTo L1
                End If
                If DocCommFunc.IsPartUsed(sDocId) Then   '图文档已使用
                    ret = SaveDocToPDM(sDocFile, sDocId, sDocName, sDocTypeName, "1", fileType.fileId) '直接存储                        
                    If ret = 0 Then
                        MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_storfail"), MsgBoxStyle.Information)
                        GoTo L1
                    End If
                Else
                    If MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & sDocId & " ] " & ResourceComm.GetResourceInfo("M_instorexistimg"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then  '提示已存储是否上传
                        If Not DocCommFunc.UpLoadFile(sDocFile, sDocId, "1", sDocTypeId) Then
                            MsgBox(ResourceComm.GetResourceInfo("M_imgdocuploadfail"))
                            GoTo L1
                        End If
                    End If
                End If
                ' Recorded so that a path listed twice in FileString is handled once.
                fileCollection.Add(sDocFile, , , )
            End If
        Next
        ' Reached only when no step jumped to L1 or L2; the commit applies the changes from both
        ' loops together.
        AccessDatabase.CommitGlobalTransaction()       '提交事务
        Me.Cursor = Cursors.Arrow
        MsgBox(ResourceComm.GetResourceInfo("M_Submitcomspchein"), MsgBoxStyle.Information)
        IsChechInSuccess = True
        Me.Close()
        Exit Sub
' Failures already reported to the user end here. The transaction is rolled back and the form
' stays open, so the user can change the selection and submit again.
L1:
        AccessDatabase.RollbackGlobalTransaction() '失败回滚事务
        Me.Cursor = Cursors.Arrow
        IsChechInSuccess = False
        Exit Sub
' Unexpected runtime errors end here: everything is rolled back and the error text is appended to
' the failure message.
L2:
        AccessDatabase.RollbackGlobalTransaction() '失败回滚事务
        Me.Cursor = Cursors.Arrow
        MsgBox(ResourceComm.GetResourceInfo("M_SubmitFailRsn") & Err.Description, MsgBoxStyle.Information)
        Me.IsChechInSuccess = False
    End Sub
    '================================================================================================
    '''''''''得到标准件中的属性
    '================================================================================================
    Sub PartdocDict(ByVal Dict() As PDMGlobal.pdmDict, ByRef coldocAttr() As PDMGlobal.pdmDict, ByRef colpartAttr() As PDMGlobal.pdmDict)
        Dim j As Integer
        Dim docNum As Integer
        Dim partNum As Integer
        ' Splits a 1-based dictionary into document entries (type "1") and part entries (type
        ' "2"), skipping entries with an empty system name. Both outputs grow with ReDim Preserve
        ' from index 1, leaving element 0 empty; if no entry of a kind exists, that ByRef array is
        ' left as the caller passed it.
        docNum = 1
        partNum = 1
        '添加PDM文档属性字典
        For j = 1 To UBound(Dict)
            If Dict(j).type = "1" Then
                If Dict(j).systemName <> vbNullString Then
                    ReDim Preserve coldocAttr(docNum)
                    coldocAttr(docNum) = Dict(j)
                    docNum = docNum + 1
                End If
            ElseIf Dict(j).type = "2" Then   '添加PDM零件属性字典
                If Dict(j).systemName <> vbNullString Then
                    ReDim Preserve colpartAttr(partNum)
                    colpartAttr(partNum) = Dict(j)
                    partNum = partNum + 1
                End If
            End If
        Next
    End Sub
    '=============================================================================================================
    '''''''''是否上传过此文档
    '=============================================================================================================
    Private Function IsExistDoc(ByVal fileNameString As String) As Boolean
        ' Linear search over fileCollection using string equality on the path as written; returns
        ' False when nothing matches or the collection is Nothing.
        Dim i As Integer
        If fileCollection Is Nothing Then Exit Function
        For i = 1 To fileCollection.Count
            If fileNameString = fileCollection.Item(i) Then   '如果存在，则为True
                IsExistDoc = True
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Creates a document record for a file and uploads the file, returning 1 on success and 0
    ''' otherwise. It returns 0 without a message when a document with this id already exists or no
    ''' type name is given, which is why the submit loop checks DocIsExisted before calling it.
    ''' </summary>
    Public Function SaveDocToPDM(ByVal fileNameString As String, ByVal docID As String, ByVal docName As String, ByVal docTypeName As String, ByVal docVersion As String, ByVal fileTypeName As String) As Integer
        '保存文档信息到PDM库
        '返回值：0 - 不成功 1 - 成功
        Dim iRtn As Integer
        Dim op As PDMGlobal.OpType
        Dim bNewDoc As Boolean
        Dim ws As New PdmWorkSpace      '收藏夹目录
        ' DocIsExisted decides the early return; bNewDoc is then reused to hold the result of the
        ' add or update.
        bNewDoc = DocCommFunc.DocIsExisted(docID)
        If bNewDoc Then Return 0   '存在，则返回“不成功”
        If Trim(docTypeName) = vbNullString Then Return 0   '没有选择文档类型，则返回“不成功”
        curOBJ = New PdmDocFactories()
        curOBJ.ClsId = g_DocType.GetTypeId(docTypeName)
        curOBJ.ClassName = docTypeName
        curOBJ.ClassprosInitialize("")

        curOBJ.NewObj()
        CType(curOBJ("oid"), ClassProperty).Value = docID
        CType(curOBJ("name"), ClassProperty).Value = docName
        CType(curOBJ("CreateTime"), ClassProperty).Value = DelCommFunc.DatNow()
        CType(curOBJ("creater"), ClassProperty).Value = g_PdmSystem.CurUser
        CType(curOBJ("status"), ClassProperty).Value = 1
        ' Only the file name is stored: for "C:\lib\bolt.prt.1" InStrRev finds the last backslash
        ' and Mid keeps "bolt.prt.1"; a path without a backslash is kept whole.
        CType(curOBJ("fileName"), ClassProperty).Value = Mid(fileNameString, InStrRev(fileNameString, "\") + 1)
        CType(curOBJ("filetype"), ClassProperty).Value = fileTypeName
        CType(curOBJ("securitylevel"), ClassProperty).Value = 4
        CType(curOBJ("EvvovoObjectId"), ClassProperty).Value = docID
        ' Errors raised in the property setup above are not caught by this handler and reach the
        ' caller's handler instead.
        On Error GoTo L0
        If op = PDMGlobal.OpType.AddNew And Not bNewDoc Then
            CType(curOBJ("version"), ClassProperty).Value = "1"
            bNewDoc = DocCommFunc.AddNewDoc(curOBJ, False)
        ElseIf op = PDMGlobal.OpType.PDMReadOnly Then
            MsgBox(ResourceComm.GetResourceInfo("M_picturetxt") & " [ " & docID & " ] " & ResourceComm.GetResourceInfo("M_alexiandeffcheckout"), MsgBoxStyle.Information)
            Return 0
        ElseIf op = PDMGlobal.OpType.Modify And Not bNewDoc Then
            Dim docversion1 As New PdmDocVersion
            CType(curOBJ("version"), ClassProperty).Value = docVersion
            CType(curOBJ("version"), ClassProperty).Frozen()
            bNewDoc = docversion1.Update(curOBJ)
        End If
        ' After a successful save, the document is also entered in or renamed in the workspace
        ' unless its type is a part attachment, and then the file itself is uploaded. iRtn keeps
        ' its initial 0, so each failure return gives 0.
        If bNewDoc Then
            If Not g_DocType.IsPartAttachment(curOBJ.ClsId, True) Then
                If op = PDMGlobal.OpType.addcon Or op = PDMGlobal.OpType.AddNew Then
                    ws.AddNew(CStr(CType(curOBJ("oid"), ClassProperty).Value), docVersion, curOBJ.ClassName, docName, g_PdmSystem.CurUser, "", False)
                Else
                    ws.UpdateName(CStr(CType(curOBJ("oid"), ClassProperty).Value), docVersion, curOBJ.ClassName, docName)
                End If
            End If
            If Not DocCommFunc.UpLoadFile(fileNameString, docID, docVersion, curOBJ.ClsId) Then
                MsgBox(ResourceComm.GetResourceInfo("M_imgdocuploadfail"), MsgBoxStyle.Information)
                Return iRtn
            End If
        Else
            Return iRtn
        End If
        Return 1
' Any runtime error after the handler was set is shown and reported as 0.
L0:
        MsgBox(Err.Description, MsgBoxStyle.OkOnly)
        Return iRtn
    End Function

    ' 函数      ：HasStandardAttr()
    ' 功能描述  ：解析传来的属性、属性值、文件名
    ' 参数说明  ：
    ' AttrString     : 属性、属性值字符串
    ' FileString     : 文件名字符串
    ' 返回说明  ：若有错误则返回错误描述，否则为“”
    Private Function HasStandardAttr(ByVal AttrString As String, ByVal FileString As String) As String
        Dim temp As String
        Dim iCount As Long
        On Error GoTo L0
        ' Example for FileString "1.-C:\a\p.prt.1<$@$>C:\a\q.prt.1<$@$>": the first three
        ' characters are dropped, mainFile becomes "C:\a\p.prt.1", and standardDoc gets both
        ' paths; text after the last "<$@$>" is ignored. Missing input, or a FileString without
        ' "<$@$>", returns the matching message instead of "".
        If Trim(AttrString) = "" Or Trim(FileString) = "" Then
            HasStandardAttr = ResourceComm.GetResourceInfo("M_submitstapartisnull") '提交的标准件参数为空
            Exit Function
        End If
        Dim temp1 As String
        temp1 = Strings.Right(FileString, Len(FileString) - 3) '去掉前面3个字符（例如：1.- ）
        iCount = InStr(temp1, "<$@$>")
        If iCount > 0 Then
            mainFile = Strings.Left(temp1, iCount - 1)
        Else
            HasStandardAttr = ResourceComm.GetResourceInfo("M_submitstapartnosfile") '提交的标准件不包含任何文件
            Exit Function
        End If
        iCount = InStr(temp1, "<$@$>")      '文件合并
        standardDoc = Nothing
        standardDoc = New Collection
        Do While iCount > 0
            standardDoc.Add(Strings.Left(temp1, iCount - 1), , , )
            ' The delimiter "<$@$>" has five characters, so keeping Len - iCount - 4 characters
            ' from the right starts just after it. Example: with the delimiter at position 13 of a
            ' 30-character string, it occupies 13 to 17 and the 13 characters from 18 onward
            ' remain.
            temp1 = Strings.Right(temp1, Len(temp1) - iCount - 4)
            iCount = InStr(temp1, "<$@$>")
        Loop
        ' The header is the text before the first "<&&>"; without that marker no part can be read
        ' and the matching message is returned.
        iCount = InStr(AttrString, "<&&>")      '零件属性，在此处
        If iCount > 0 Then
            temp1 = Strings.Left(AttrString, iCount - 1)
        Else
            HasStandardAttr = ResourceComm.GetResourceInfo("M_submitstapartnoproinfor") '提交的 标准件不包含任何属性信息
            Exit Function
        End If

        colParts = Nothing
        colParts = New Collection
        paraName = Nothing
        paraName = New Collection
        ' Header layout: the first name ends at "@->", after which the marker and the next five
        ' characters are dropped (iCount + 7), and each further name ends at "<$@$>". A header
        ' without "@->" makes Left fail, and L0 turns that into its message with Err.Description.
        iCount = InStr(temp1, "@->")
        paraName.Add(Strings.Left(temp1, iCount - 1), , , )
        temp1 = Strings.Right(temp1, Len(temp1) - iCount - 7)
        iCount = InStr(temp1, "<$@$>")
        Do While iCount > 0
            paraName.Add(Strings.Left(temp1, iCount - 1), , , )
            temp1 = Strings.Right(temp1, Len(temp1) - iCount - 4)
            iCount = InStr(temp1, "<$@$>")
        Loop

        ' Records start after the first "<&&>", whose four characters explain the - 3. Each
        ' segment up to the next "<&&>" is one part, and the text after the last one is parsed as
        ' the final part. An error inside GetAttrValue lands in L0 here as well, since
        ' GetAttrValue has no handler of its own.
        temp1 = Strings.Right(AttrString, Len(AttrString) - InStr(AttrString, "<&&>") - 3)

        iCount = InStr(temp1, "<&&>")
        Do While iCount > 0
            temp = Strings.Left(temp1, iCount - 1)
            Call GetAttrValue(temp)
            temp1 = Strings.Right(temp1, Len(temp1) - iCount - 3)
            iCount = InStr(temp1, "<&&>")
        Loop
        Call GetAttrValue(temp1)
        HasStandardAttr = ""
        Exit Function
L0:
        HasStandardAttr = ResourceComm.GetResourceInfo("M_submitstapartinforerr") & Err.Description '提交的标准件信息有误:
        Exit Function
    End Function
    '''''处理属性和属性值
    Private Sub GetAttrValue(ByVal temp As String)
        Dim i As Integer, iCount As Integer
        ' Each record has the same layout as the header: the first value ends at "@->", with the
        ' same five following characters dropped, and later values end at "<$@$>". The array has
        ' one slot per header name, so a record with more values than names raises an index error,
        ' and one with fewer leaves the trailing slots Nothing. Example: with three names, a
        ' record "x@->", five characters, then "12<$@$>bolt<$@$>" yields {"x", "12", "bolt"}.
        Dim arrPara(0 To paraName.Count - 1) As String
        iCount = InStr(temp, "@->")
        arrPara(0) = Strings.Left(temp, iCount - 1)
        temp = Strings.Right(temp, Len(temp) - iCount - 7)
        iCount = InStr(temp, "<$@$>")
        i = 0
        Do While iCount > 0
            i = i + 1
            arrPara(i) = Strings.Left(temp, iCount - 1)
            temp = Strings.Right(temp, Len(temp) - iCount - 4)
            iCount = InStr(temp, "<$@$>")
        Loop
        colParts.Add(arrPara, , , )

    End Sub
    ''' <summary>
    ''' Derives a document id from the text after the last backslash, cut two characters before the
    ''' first "asm." (checked first) or else before the first "prt.", ignoring case. Example:
    ''' "C:\lib\bolt.prt.1" gives "bolt.prt.1"; "prt." is found at 6, and Left(temp, 4) returns
    ''' "bolt", dropping the dot. With neither marker, or no backslash at all, the result is
    ''' Nothing.
    ''' </summary>
    Private Function GetOid(ByVal FileNameString As String) As String
        Dim iCount As Long
        Dim temp As String
        iCount = InStr(FileNameString, "\")
        Do While iCount > 0
            temp = Strings.Right(FileNameString, Len(FileNameString) - iCount)
            iCount = InStr(CInt(iCount + 1), FileNameString, "\")
        Loop
        iCount = InStr(1, temp, "asm.", CompareMethod.Text)
        If iCount > 0 Then
            GetOid = Strings.Left(temp, iCount - 2)
        Else
            If InStr(1, temp, "prt.", CompareMethod.Text) > 0 Then
                GetOid = Strings.Left(temp, InStr(1, temp, "prt.", CompareMethod.Text) - 2)
            End If
        End If
    End Function

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub
#Region "设置右下角状态"
    ''' <summary>
    ''' Status-bar hints: entering a toolbar button shows its caption text, and leaving restores the
    ''' default prompt.
    ''' </summary>
    Private Sub lvToolStripButtonSel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSel.MouseEnter
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_chooseall")
    End Sub

    Private Sub lvToolStripButtonSel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSel.MouseLeave
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_inorder")
    End Sub

    Private Sub lvToolStripButtonSelNone_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSelNone.MouseEnter
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_reselect")
    End Sub

    Private Sub lvToolStripButtonSelNone_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonLVSelNone.MouseLeave
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_inorder")
    End Sub

    Private Sub ToolStripButtonOk_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.MouseEnter
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_submit")
    End Sub

    Private Sub ToolStripButtonOk_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonOk.MouseLeave
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_inorder")
    End Sub
    Private Sub ToolStripButtonExit_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.MouseEnter
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_exit")
    End Sub

    Private Sub ToolStripButtonExit_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.MouseLeave
        ToolStripStatusLabel.Text = ResourceComm.GetResourceInfo("C_inorder")
    End Sub
#End Region
    ''' <summary>
    ''' True only when the document type chosen for the integration is among the document types
    ''' bound to the selected folder; the type name is turned into an id and compared as text with
    ''' each bound id. An empty binding list gives False.
    ''' </summary>
    Private Function IsHaveRightCreateSelDoc() As Boolean
        IsHaveRightCreateSelDoc = False
        Dim sFolderType As String
        sFolderType = g_DocType.GetTypeId(Trim(IntegrationCommFunc.DocTypeFileName))
        Dim oFolderType As New FolderDocType
        Dim colFolderType As Collection
        Dim i As Integer
        Dim sType As String

        colFolderType = oFolderType.GetFolderType(Me.FolderTree1.Tag, "doc")
        If colFolderType.Count > 0 Then
            For i = 1 To colFolderType.Count
                sType = colFolderType(i)
                If sType = sFolderType Then
                    IsHaveRightCreateSelDoc = True
                    Exit Function
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Derives the part class from the code through the global part-type processor; any exception
    ''' yields "" instead of propagating, so ShowSPI then shows an empty type.
    ''' </summary>
    Private Function GetPartType(ByVal partCode As String) As String
        Dim partTypeMatrix(,) As String
        GetPartType = ""
        Dim ribbonCodeString As String = String.Empty
        partTypeMatrix = g_PartTypeProcess.ColPartType
        Try
            ribbonCodeString = partCode                 '零件编码
            GetPartType = g_PartTypeProcess.GetPartType(ribbonCodeString, "", False)  '根据编码获取零件类型
        Catch
            GetPartType = "" '出错处理
        End Try
    End Function
    ''' <summary>
    ''' True when partProp exactly matches the Name of one of the class attributes stored for
    ''' partType; a partType missing from allClassAttrs raises an error rather than returning False.
    ''' </summary>
    Private Function GetIsPartDefProp(ByVal partType As String, ByVal partProp As String) As Boolean
        GetIsPartDefProp = False
        Dim arListClassProperty As Collection
        Dim i As Integer
        arListClassProperty = allClassAttrs(partType)
        For i = 1 To arListClassProperty.Count
            If partProp = CType(arListClassProperty(i), ClassProperty).Name Then
                GetIsPartDefProp = True
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Builds allClassAttrs from the part-type matrix: the class id is read from row 0 of each
    ''' column visited, its properties are fetched, and only user-defined ones whose ClsId is
    ''' "partrevision" are kept under that id. A class without such properties still gets an empty
    ''' collection, so submit finds it and fills nothing; any error is shown and keeps the entries
    ''' added so far.
    ''' </summary>
    Private Sub GetAllPartProps()
        allClassAttrs = New Collection '用于临时记录每个零件所属类的属性
        Dim classAttrs As New Collection '用于记录临时记录每个零件所属类的属性
        Try
            Dim partTypeMatrix(,) As String = g_PartTypeProcess.ColPartType     '定义存储接口文件内容数组
            Dim I As Integer, j As Integer
            Dim ListClassProperty As Collection
            For j = 0 To UBound(partTypeMatrix, 2) - 1      '读取编码中的每行编码（第一列）
                ListClassProperty = PartProperty.GetPartProperty(partTypeMatrix(0, j))    '根据零件类id获取零件所属类所有的属性集合
                classAttrs = New Collection
                For I = 1 To ListClassProperty.Count    '遍历类的属性集合
                    If CType(ListClassProperty(I), ClassProperty).IsUserDefine And CType(ListClassProperty(I), ClassProperty).ClsId = "partrevision" Then       '判断是否用户自定义属性
                        classAttrs.Add(ListClassProperty(I))
                    End If
                Next
                allClassAttrs.Add(classAttrs, partTypeMatrix(0, j))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
