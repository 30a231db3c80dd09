' Shared UI helpers for documents. They compare two stored versions of a document, create, open or
' mark up a document object and show the matching form, show files in a browser control, build
' "new document" menus from the document type tree, and save document objects. The create, open
' and markup paths follow one pattern. Each loads or creates a PdmDocFactories or ColProperties
' object, freezes the system-maintained fields, and then tests the type's isForm attribute bit to
' choose which form gets the object. The menu builders and IsFolderDoctype walk the type tree by
' calling GetDocType recursively on each child type id.
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.UIL.DataObject

''' <summary>
''' Every member is Shared and the class keeps no fields, so all state comes from the arguments and
''' the global definitions under Define.
''' </summary>
Public Class UilDocCommFunc

#Region " 文档相关操作"
    ''' <summary>
    ''' 打开比较文档版本的窗体
    ''' </summary>
    ''' <param name="strObjTypeID">文档类别</param>
    ''' <param name="stroid">文档唯一号</param>
    ''' <param name="strVer">当前版本</param>
    Public Shared Sub DocCompare(ByVal strObjTypeID As String, ByVal stroid As String, ByVal strVer As String, Optional ByVal frmParent As Form = Nothing)
        ' Resolves the file type record by looking up the file type id for this class, object and
        ' version, then fetching that record keyed by "fileid", before delegating to the full
        ' overload.
        Dim sFiletype As PDMGlobal.pdmfileType
        Dim FileTypeId As String = Define.g_FileType.GetFileTypeId(strObjTypeID, stroid, strVer)
        sFiletype = Define.g_FileType.GetFileType(FileTypeId, "fileid")
        DocCompare(strObjTypeID, stroid, strVer, sFiletype, frmParent)
    End Sub

    Public Shared Sub DocCompare(ByVal strObjTypeID As String, ByVal stroid As String, ByVal strVer As String, ByVal fType As PDMGlobal.pdmfileType, ByVal frmParent As Form)
        Dim strFile As String = ""
        Dim strFile2 As String = ""

        ' Version "1" has no earlier version to compare with, so an information message is shown
        ' and nothing is downloaded.
        If strVer = "1" Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_TOnlyOneVsCnCmprNOp"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Comparison goes ahead only when viewOcx is exactly "0"; any other value, including an
        ' empty one, ends here with a message.
        If fType.viewOcx <> "0" Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_TheTTypeNSptVsCmpr"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The second file goes into this compare subfolder and the first into TempFolder itself,
        ' so the two downloads land in different folders.
        If Not My.Computer.FileSystem.DirectoryExists(Define.g_PdmSystem.TempFolder & "\compare") Then
            My.Computer.FileSystem.CreateDirectory(Define.g_PdmSystem.TempFolder & "\compare")
        End If

        ' For version "2" the pair is fixed without asking the user: version 2 downloads into
        ' TempFolder as strFile2, and version CInt("2") - 1 = 1 downloads into the compare folder
        ' as strFile.
        If strVer = "2" Then
            DocCommFunc.DownLoadDoc(stroid, stroid, strVer, strObjTypeID, strFile2, Define.g_PdmSystem.TempFolder, fType.attachView)
            DocCommFunc.DownLoadDoc(stroid, stroid, CInt(strVer) - 1, strObjTypeID, strFile, Define.g_PdmSystem.TempFolder & "\compare", fType.attachView)
        Else
            ' From version 3 on, the user picks both versions in a dialog opened with bCompare
            ' set. Part-attachment types get the attachment version dialog and other types the
            ' normal one. version1 goes to TempFolder and version2 to the compare folder.
            ' Cancelling disposes the dialog and returns before any download.
            If Define.g_DocType.IsPartAttachment(strObjTypeID, True) Then
                Dim frmVersionshow As New FrmDocAttachmentVersionshow
                frmVersionshow.Id = stroid
                frmVersionshow.clsId = strObjTypeID
                frmVersionshow.clsName = Define.g_DocType.GetTypeName(strObjTypeID)
                frmVersionshow.bCompare = True
                frmVersionshow.ShowDialog()
                If frmVersionshow.DialogResult = DialogResult.OK Then
                    DocCommFunc.DownLoadDoc(stroid, stroid, frmVersionshow.version1, strObjTypeID, strFile2, Define.g_PdmSystem.TempFolder, fType.attachView)
                    DocCommFunc.DownLoadDoc(stroid, stroid, frmVersionshow.version2, strObjTypeID, strFile, Define.g_PdmSystem.TempFolder & "\compare", fType.attachView)
                    frmVersionshow.Dispose()
                Else
                    frmVersionshow.Dispose()
                    Exit Sub
                End If
            Else
                Dim frmVersionshow As New FrmDocVersionshow
                frmVersionshow.Id = stroid
                frmVersionshow.clsId = strObjTypeID
                frmVersionshow.clsName = Define.g_DocType.GetTypeName(strObjTypeID)
                frmVersionshow.bCompare = True
                frmVersionshow.ShowDialog()
                If frmVersionshow.DialogResult = DialogResult.OK Then
                    DocCommFunc.DownLoadDoc(stroid, stroid, frmVersionshow.version1, strObjTypeID, strFile2, Define.g_PdmSystem.TempFolder, fType.attachView)
                    DocCommFunc.DownLoadDoc(stroid, stroid, frmVersionshow.version2, strObjTypeID, strFile, Define.g_PdmSystem.TempFolder & "\compare", fType.attachView)
                    frmVersionshow.Dispose()
                Else
                    frmVersionshow.Dispose()
                    Exit Sub
                End If
            End If
        End If

        ' An empty path on either side after the downloads counts as a failed load, so a message
        ' is shown and no compare window opens.
        If (strFile = "" Or strFile2 = "") Then
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_TLdFail"), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The compare window opens modeless with no owner; strFile1 receives the file from the
        ' compare folder and strFile2 the one from TempFolder.
        Dim obj As New FrmDocCompare

        obj.strFile1 = strFile
        obj.strFile2 = strFile2

        obj.Show()

    End Sub

    ''' <summary>
    ''' 新建文档对象
    ''' </summary>
    ''' <param name="clsId">类别id</param>
    ''' <param name="clsName">类别名称</param>
    Public Shared Function CreateNewDoc(ByVal clsId As String, ByVal clsName As String, _
            Optional ByVal lcls As String = "", Optional ByVal lobjId As String = "", Optional ByVal lobjVer As Integer = 1, Optional ByVal bCallbyPart As Boolean = False, Optional ByVal bCallbyPro As Boolean = False, Optional ByVal folderId As Integer = -1, Optional ByVal parentWin As CustomForm = Nothing) As Form
        ' The security level comes from the ClassSecurityLevel row selected for this class, with
        ' single quotes in the id doubled to fit the quoted literal. A level of -1 falls back to 4
        ' further down, while any other value, such as 2, is used as it is.
        Dim objClass As New ClassSecurityLevel
        Dim obj As New PdmDocFactories
        Dim attr As Integer

        attr = Define.g_DocType.GetTypeAttr(clsId)
        objClass.DbSelect("where class='" & Replace(clsId, "'", "''") & "'", Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet.SelectType.Normal)
        Dim secuLevel As Integer = objClass.SecurityLevel
        obj.ClsId = clsId
        obj.ClassName = clsName
        ' ClassprosInitialize and NewObj must run before the indexer is used, because the fields
        ' assigned below belong to the freshly initialized property set.
        obj.ClassprosInitialize("")
        obj.NewObj()
        ' Each system field is given its value and then frozen: creation time, creator, status 1
        ' (with Attrib 1), version "1" and security level. filename is frozen while still holding
        ' its new-object value.
        obj("oid").Value = OrdinalCode.GetCode("2")
        obj("EvvovoObjectId").Value = ""
        obj("CreateTime").Value = DelCommFunc.DatNow()
        obj("CreateTime").Frozen()
        obj("creater").Value = Define.g_PdmSystem.CurUser
        obj("creater").Frozen()
        obj("status").Attrib = 1
        obj("status").Value = 1
        obj("status").Frozen()
        obj.Item("version").Value = "1"
        obj("version").Frozen()
        If secuLevel = -1 Then
            obj.Item("securitylevel").Value = 4
        Else
            obj.Item("securitylevel").Value = secuLevel
        End If
        obj("securitylevel").Frozen()
        obj("filename").Frozen()
        ' When a left class is given, the new document is prefilled from association attribute
        ' values. In each entry, element 0 is checked against manager or creator, element 1 names
        ' the field to set on the new object, and element 2 holds the value.
        If lcls <> "" Then
            Dim objasso As New Evvovo.FenmeNo.BRL.Associate.ClassAssociate
            objasso.LeftClass = lcls
            objasso.RightClass = clsId
            objasso.LeftId = lobjId
            objasso.LeftVer = lobjVer
            Dim colAttrObjs As Collection = objasso.GetAssAttrValue()
            Dim objAssoFileds() As String
            For ii As Integer = 1 To colAttrObjs.Count
                objAssoFileds = colAttrObjs(ii)

                ' For manager and creator entries the value is trimmed and used as a person oid,
                ' and the field receives the name returned by GetPsnName. The comparison ignores
                ' case, so "Manager" also matches.
                If LCase(objAssoFileds(0)) = "manager" Or LCase(objAssoFileds(0)) = "creator" Then
                    Dim personOid As String = Trim(objAssoFileds(2))
                    obj(objAssoFileds(1)).Value = Define.g_Person.GetPsnName(personOid)
                Else
                    obj(objAssoFileds(1)).Value = objAssoFileds(2)
                End If
            Next
        End If

        ' Types whose attribute has the isForm bit set get FrmDocCreateForm, with bFlowEdit False.
        ' All other types get FrmDocCreateNormal, which alone receives bCallbyPart. Either form
        ' opens modeless, owned by parentWin, and is returned to the caller.
        If (attr And PDMGlobal.DocDataType.isForm) = PDMGlobal.DocDataType.isForm Then
            Dim docForm As New FrmDocCreateForm
            With docForm
                .curOBJ = obj
                .folderId = folderId
                .operate = PDMGlobal.OpType.AddNew
                .docTypeID = clsId
                .Text = clsName
                .bIsCallbyPro = bCallbyPro
                .bFlowEdit = False
                .Show(parentWin)
            End With
            Return docForm
        Else
            Dim docForm As New FrmDocCreateNormal
            With docForm
                .curOBJ = obj
                .folderId = folderId
                ' The left object is handed to the normal form only when lcls is exactly
                ' "PartRevision"; any other left class only prefills field values above.
                If lcls = "PartRevision" Then
                    .leftClsId = lcls
                    .leftObjId = lobjId
                    .leftObjVer = lobjVer
                End If
                .operate = PDMGlobal.OpType.AddNew
                .docTypeID = clsId
                .Text = clsName
                .bIsCallbyPro = bCallbyPro
                .bIsCallbyPart = bCallbyPart
                .Show(parentWin)
            End With
            Return docForm
        End If
    End Function

    ''' <summary>
    ''' 通过autovue控件查看对应图片
    ''' </summary>
    Public Shared Sub ViewDocInFormWithAutoVue(ByVal PDMView As Evvovo.FenmeNo.UIL.Browser.PDMBrowser, ByVal fType As PDMGlobal.pdmfileType, ByVal strFilename As String, ByVal drwFilename As String, ByVal m_BackColor As System.Drawing.Color)
        ' Both file names are cleared before anything else is set, so the browser does not keep a
        ' file from an earlier call.
        PDMView.BrowserFileName = ""
        PDMView.BrowserAttFileName = ""

        PDMView.ShowToolBar = True

        PDMView.ShowAuxToolbar = False

        ' An empty viewOcx selects BrowserType.None. Any other value is a numeric string converted
        ' with CType into the browser type enum.
        If fType.viewOcx = "" Then
            PDMView.BrowserTypeSelect = Evvovo.FenmeNo.UIL.Browser.PDMBrowser.BrowserType.None
        Else
            PDMView.BrowserTypeSelect = CType(fType.viewOcx, Evvovo.FenmeNo.UIL.Browser.PDMBrowser.BrowserType)
        End If

        PDMView.BrowserFileName = strFilename

        PDMView.IsAttFile = False
        PDMView.CleanFile = False
        ' The attached drawing uses the same viewOcx type as the main file. IsAttFile becomes True
        ' only when a drawing is present and PdmViewIs3D is off.
        If drwFilename <> "" Then
            PDMView.AttBrowserTypeSelect = CType(fType.viewOcx, Evvovo.FenmeNo.UIL.Browser.PDMBrowser.BrowserType)
            PDMView.BrowserAttFileName = drwFilename
            PDMView.ShowAttFile = True
            If Not Define.g_PdmSystem.PdmViewIs3D Then
                PDMView.IsAttFile = True
            End If
        Else
            PDMView.ShowAttFile = False
        End If
        PDMView.FontPath = Evvovo.FenmeNo.UIL.Common.UilCommFunc.GetMDSFontPath()
        PDMView.ShowFile()
        ' The background colour is applied after ShowFile has loaded the file.
        PDMView.BkColor = m_BackColor
    End Sub

    ''' <summary>
    ''' 在窗体中查看关联的图片文件
    ''' </summary>
    ''' <param name="fType">文件类型属性</param>
    ''' <param name="strFilename">文档名</param>
    ''' <param name="drwFilename">关联图档</param>
    Public Shared Sub ViewDocInForm(ByVal PDMView As Evvovo.FenmeNo.UIL.Browser.PDMBrowser, ByVal fType As PDMGlobal.pdmfileType, ByVal strFilename As String, ByVal drwFilename As String, ByVal m_BackColor As System.Drawing.Color)
        PDMView.BrowserFileName = ""
        PDMView.BrowserAttFileName = ""

        PDMView.ShowToolBar = True

        PDMView.ShowAuxToolbar = False

        '是否为空类型,则调用windows中已关联的软件打开
        If fType.viewOcx = "" And fType.viewSoft = "" Then
            PDMView.BrowserTypeSelect = Evvovo.FenmeNo.UIL.Browser.PDMBrowser.BrowserType.None
            PDMView.BrowserFileName = strFilename
            PDMView.IsAttFile = False
            PDMView.FontPath = Evvovo.FenmeNo.UIL.Common.UilCommFunc.GetMDSFontPath()
            PDMView.ShowFile()
            PDMView.BkColor = m_BackColor
        ElseIf fType.viewOcx = "" Then
            If fType.viewSoftDir = "" Then
                MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_NBwPthPSet"))
            Else
                ' Both paths are wrapped in Chr(34) quotes, so paths with spaces arrive as single
                ' arguments. For example, C:\a b\v.exe and x.dwg become "C:\a b\v.exe" "x.dwg".
                Shell(Chr(34) & fType.viewSoftDir & Chr(34) & " " & Chr(34) & strFilename & Chr(34), vbNormalFocus)  '1-vbNormalFocus '正常窗体并且有焦点,2最小化窗体并且有焦点,3最大化窗体并有焦点
            End If
        Else

            PDMView.BrowserTypeSelect = CType(fType.viewOcx, Evvovo.FenmeNo.UIL.Browser.PDMBrowser.BrowserType)
            If fType.attachView <> "" Then '浏览器中是否需要浏览文件
                ' The extension is replaced by attachView: Left keeps everything up to and
                ' including the last dot. For example, "part.drw" with attachView "pdf" gives
                ' "part.pdf". A name with no dot gives InStrRev 0, so the result is just "pdf".
                PDMView.BrowserFileName = Left(strFilename, InStrRev(strFilename, ".")) & fType.attachView
            Else
                PDMView.BrowserFileName = strFilename
            End If

            PDMView.IsAttFile = False
            PDMView.CleanFile = False
            If drwFilename <> "" Then
                ' The attachment viewer type is viewocxAtt when it is set and 0 otherwise, unlike
                ' the AutoVue variant, which reuses viewOcx.
                PDMView.AttBrowserTypeSelect = IIf(fType.viewocxAtt <> "", fType.viewocxAtt, 0)
                PDMView.BrowserAttFileName = drwFilename
                PDMView.ShowAttFile = True
                If Not Define.g_PdmSystem.PdmViewIs3D Then
                    PDMView.IsAttFile = True
                End If
            Else
                PDMView.ShowAttFile = False
            End If
            PDMView.FontPath = Evvovo.FenmeNo.UIL.Common.UilCommFunc.GetMDSFontPath()
            PDMView.ShowFile()
            PDMView.BkColor = m_BackColor
        End If
    End Sub


    ''' <summary>
    ''' 修改文档信息
    ''' </summary>
    Public Shared Sub OpenDoc(ByVal clsId As String, ByVal clsName As String, ByVal docId As String, ByVal docVer As Integer, ByVal operater As PDMGlobal.OpType, ByVal parentWin As CustomForm)
        ' Loads the document row matching oid and version. The oid has its single quotes doubled,
        ' and the integer version is appended unquoted.
        Dim obj As New PdmDocFactories
        Dim attr As Integer

        With obj
            .ClsId = clsId
            .ClassName = clsName
            .ClassprosInitialize("")

            ' newPro refers to the same object as obj, so the nested With loads data into obj
            ' itself.
            Dim newPro As PdmDocFactories = obj
            With newPro
                Dim flog As Boolean = False
                .GetObjWhere("oid='" & Replace(docId, "'", "''") & "' and version=" & docVer & "", flog)
            End With
        End With
        ' Freezes the same system fields as CreateNewDoc, plus oid and EvvovoObjectId.
        obj("oid").Frozen()
        obj("version").Frozen()
        obj("CreateTime").Frozen()
        obj("creater").Frozen()
        obj("status").Frozen()
        obj("securitylevel").Frozen()
        obj("filename").Frozen()
        obj("EvvovoObjectId").Frozen()
        attr = Define.g_DocType.GetTypeAttr(clsId)
        ' isForm types open FrmDocCreateForm with the caller's operation. Other types open
        ' FrmCreateData as a non-part object, titled "编辑" plus the type name looked up from
        ' g_DocType rather than the clsName argument.
        If (attr And PDMGlobal.DocDataType.isForm) = PDMGlobal.DocDataType.isForm Then
            Dim docForm As New FrmDocCreateForm
            With docForm
                .curOBJ = obj
                .operate = operater
                .docTypeID = clsId
                .Text = clsName
                .Show(parentWin)
            End With
        Else
            Dim docForm As New FrmCreateData
            ' The normal edit form needs the folder that currently holds the document, looked
            ' up by document id and class; a document in no folder (made in the document
            ' manager) gets 0.
            Dim folderId As Integer = Val((New PDMFolder).GetFolderId(docId, clsId))
            With docForm
                .curObj = obj
                .operate = operater
                .ObjTypeId = clsId
                .IsPart = False
                .FolderId = folderId
                .Text = "编辑" & Define.g_DocType.GetTypeName(clsId)
                .Show(parentWin)
            End With
        End If
    End Sub


    ''' <summary>
    ''' 标记文档
    ''' </summary>
    ''' <param name="clsId">文档类别</param>
    ''' <param name="Id">文档id</param>
    ''' <param name="Ver">文档版本</param>
    Public Shared Function MarkDoc(ByVal clsId As String, ByVal Id As String, ByVal Ver As String, ByVal wkfIns As String, ByVal wkfStepIns As String, Optional ByVal bAllowModal As Boolean = False, Optional ByVal isPostil As Boolean = False, Optional ByVal isPart As Boolean = False) As Form
        ' Parts and documents differ in their key column. Parts are looked up by id and also
        ' freeze type; documents are looked up by oid and also freeze securitylevel and filename.
        ' Ver is a string inserted unquoted, so it must hold a plain number.
        Dim cols As New ColProperties
        Dim attr As Integer
        cols.ClsId = clsId
        cols.ClassprosInitialize()
        If isPart Then
            With cols
                Dim flog As Boolean = False
                .GetObjWhere("id='" & Replace(Id, "'", "''") & "' and version=" & Ver & "", flog)
            End With
            cols("id").Frozen()
            cols("version").Frozen()
            cols("CreateTime").Frozen()
            cols("creater").Frozen()
            cols("status").Frozen()
            cols("EvvovoObjectId").Frozen()
            cols("type").Frozen()
        Else
            With cols
                Dim flog As Boolean = False
                .GetObjWhere("oid='" & Replace(Id, "'", "''") & "' and version=" & Ver & "", flog)
            End With
            cols("oid").Frozen()
            cols("version").Frozen()
            cols("CreateTime").Frozen()
            cols("creater").Frozen()
            cols("status").Frozen()
            cols("securitylevel").Frozen()
            cols("filename").Frozen()
            cols("EvvovoObjectId").Frozen()
        End If

        attr = Define.g_DocType.GetTypeAttr(clsId)
        ' Markup is offered only for types without the isForm bit. For isForm types no form opens
        ' and the function returns Nothing, so callers must handle a Nothing result.
        If (attr And PDMGlobal.DocDataType.isForm) <> PDMGlobal.DocDataType.isForm Then

            Dim docForm As New FrmDocMarkup
            With docForm
                .curOBJ = cols
                .docTypeID = clsId
                .isPostil = isPostil
                .wkfIns = wkfIns
                .wkfStepIns = wkfStepIns
                .isPart = isPart
                ' With bAllowModal, ShowDialog blocks until the markup form closes, and the closed
                ' form is returned. Otherwise the form is returned while it is still open.
                If bAllowModal Then
                    .ShowDialog()
                Else
                    .Show()
                End If
            End With
            Return docForm
        End If
    End Function


    ''' <summary>
    ''' 查看文档关联的系统
    ''' </summary>
    ''' <param name="objId">文档id</param>
    ''' <param name="clsId">文档类别</param>
    ''' <remarks>系统也是类别</remarks>
    Public Shared Sub ViewObjSysDoc(ByVal objID As String, ByVal intVer As Integer, ByVal clsId As String, ByVal clsName As String)
        Dim frmrelatedSys As New FrmDocRelatedSystem
        ' FillLv reports whether it found anything to list. The window is shown only on True;
        ' otherwise a message says no related system exists.
        If frmrelatedSys.FillLv(objID, intVer, clsId, clsName) Then
            frmrelatedSys.Show()
        Else
            MsgBox(Evvovo.FenmeNo.Common.Resource.ResourceComm.GetResourceInfo("M_TobjNRAnySys"), MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' 显示文档被使用信息
    ''' </summary>
    Public Shared Sub ViewDocUsed(ByVal id As String, ByVal objectId As String)

        MsgBox("单机版不支持此功能，请联系我们购买服务器版本。" & vbCrLf & _
               "具体联系方式见联机帮助。", MsgBoxStyle.Information)
    End Sub
#End Region

#Region " 右键菜单相关 "
    ''' <summary>
    ''' 根据父类别获取文档类别，动态生成建立子文档菜单
    ''' </summary>
    ''' <param name="toolStripParent">用于生成菜单的菜单的父节点</param>
    ''' <param name="superdocId">父类别id</param>
    ''' <param name="newDocMenuEvent">生成菜单的事件处理方法</param>
    Public Shared Sub AddDocMenu(ByVal toolStripParent As ToolStripMenuItem, ByVal superdocId As String, ByVal newDocMenuEvent As EventHandler)

        ' Clearing first lets the same parent item be rebuilt on each call without duplicate
        ' entries.
        If toolStripParent.DropDownItems.Count > 0 Then
            toolStripParent.DropDownItems.Clear()
        End If

        Dim docTypes As Collection = Define.g_DocType.GetDocType(superdocId)
        Dim docTypeStrs() As String
        For j As Integer = 1 To docTypes.Count
            ' Each child type is a string array: element 0 is the type id and becomes the item
            ' Name, element 1 is the caption, and element 2 goes into Tag for the click handler.
            docTypeStrs = CType(docTypes.Item(j), String())
            Dim docMenuItem As New ToolStripMenuItem(docTypeStrs(1))
            docMenuItem.Name = docTypeStrs(0)
            docMenuItem.Tag = docTypeStrs(2)
            AddHandler docMenuItem.Click, newDocMenuEvent
            toolStripParent.DropDownItems.Add(docMenuItem)

            ' Recursion runs before the rights check, so the check can see whether any descendant
            ' items remain. For example, a type without the NewObject right but with a creatable
            ' subtype keeps its item as a path to that subtype; with no remaining sub-items, the
            ' item is removed.
            AddDocMenu(docMenuItem, docTypeStrs(0), newDocMenuEvent)
            If (Define.g_RightClass.GetObjClassRight(docTypeStrs(0)) And PDMGlobal.RightItem.NewObject) <> PDMGlobal.RightItem.NewObject Then
                If docMenuItem.DropDownItems.Count = 0 Then
                    toolStripParent.DropDownItems.Remove(docMenuItem)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 根据父类别获取文档类别，动态生成建立子文档菜单
    ''' </summary>
    ''' <param name="toolStripParent">用于生成菜单的菜单的父节点</param>
    ''' <param name="superdocId">父类别id</param>
    ''' <param name="newDocMenuEvent">生成菜单的事件处理方法</param>
    Public Shared Sub AddFolderDocMenu(ByVal toolStripParent As ToolStripMenuItem, ByVal superdocId As String, ByVal newDocMenuEvent As EventHandler, ByVal colDocType As Collection)
        ' This overload uses mode "1", which leaves part-attachment types out of the menu.
        AddFolderDocMenu(toolStripParent, superdocId, newDocMenuEvent, colDocType, "1")
    End Sub

    Public Shared Sub AddFolderDocMenu(ByVal toolStripParent As ToolStripMenuItem, ByVal superdocId As String, ByVal newDocMenuEvent As EventHandler, ByVal colDocType As Collection, ByVal partAttachmentProcessMode As String)

        If toolStripParent.DropDownItems.Count > 0 Then
            toolStripParent.DropDownItems.Clear()
        End If

        Dim docTypes As Collection = Define.g_DocType.GetDocType(superdocId)
        Dim docTypeStrs() As String
        For j As Integer = 1 To docTypes.Count
            docTypeStrs = CType(docTypes.Item(j), String())

            ' Mode "0" keeps every type, "1" skips part-attachment types and "2" keeps only
            ' part-attachment types; any other value behaves like "0". A skipped type's whole
            ' subtree is skipped, because the recursion happens only for items that are added.
            If partAttachmentProcessMode = "0" Then
            ElseIf partAttachmentProcessMode = "1" Then
                If Define.g_DocType.IsPartAttachment(docTypeStrs(0), True) Then Continue For
            ElseIf partAttachmentProcessMode = "2" Then
                If Not Define.g_DocType.IsPartAttachment(docTypeStrs(0), True) Then Continue For
            End If

            ' Only types that are in colDocType, or that have a descendant in it, get an item. No
            ' creation-right check is made here, unlike AddDocMenu.
            If IsFolderDoctype(docTypeStrs(0), colDocType) Then

                Dim docMenuItem As New ToolStripMenuItem(docTypeStrs(1))
                docMenuItem.Name = docTypeStrs(0)
                docMenuItem.Tag = docTypeStrs(2)
                AddHandler docMenuItem.Click, newDocMenuEvent
                toolStripParent.DropDownItems.Add(docMenuItem)

                AddFolderDocMenu(docMenuItem, docTypeStrs(0), newDocMenuEvent, colDocType, partAttachmentProcessMode)

            End If

        Next
    End Sub

    ''' <summary>
    ''' Searches depth first. The type is accepted when its id is a key in colDocType, because
    ''' Collection.Contains tests keys, or when any descendant's id is. For example, with key "B"
    ''' present and B a child of A, A returns True.
    ''' </summary>
    Public Shared Function IsFolderDoctype(ByVal docTypeId As String, ByVal colDocType As Collection) As Boolean
        Dim IsFolder As Boolean = False
        If colDocType.Contains(docTypeId) Then
            Return True
        End If

        Dim docTypes As Collection = Define.g_DocType.GetDocType(docTypeId)
        Dim docTypeStrs() As String
        For j As Integer = 1 To docTypes.Count
            docTypeStrs = CType(docTypes.Item(j), String())
            If IsFolderDoctype(docTypeStrs(0), colDocType) Then
                Return True
            End If
        Next
        Return IsFolder
    End Function
#End Region

#Region "保存"

    ''' <summary>
    ''' 保存或者更新文档对象
    ''' 如果添加文档是系统关联类型，则不添加文档信息
    ''' </summary>
    Public Shared Function SaveDocObject(ByVal operate As PDMGlobal.OpType, ByVal curOBJ As PdmDocFactories, ByVal isSysDoc As Boolean, Optional ByVal targetCol As Collection = Nothing) As Boolean
        ' AddNew and CopyNew insert through AddNewDoc, and EditOBJ updates through UpdateDoc. A
        ' system-associated document, or any other operation, falls through and returns the
        ' Boolean default, False, without saving.
        Select Case operate
            Case PDMGlobal.OpType.AddNew, PDMGlobal.OpType.CopyNew
                If Not isSysDoc Then
                    Return DocCommFunc.AddNewDoc(curOBJ, True)
                End If
            Case PDMGlobal.OpType.EditOBJ
                If Not isSysDoc Then
                    Return DocCommFunc.UpdateDoc(curOBJ, True)
                End If
        End Select

    End Function

    ''' <summary>
    ''' Same dispatch as the overload above, for objects held as ColProperties instead of
    ''' PdmDocFactories.
    ''' </summary>
    Public Shared Function SaveDocObject(ByVal operate As PDMGlobal.OpType, ByVal curOBJ As ColProperties, ByVal isSysDoc As Boolean, Optional ByVal targetCol As Collection = Nothing) As Boolean
        Select Case operate
            Case PDMGlobal.OpType.AddNew, PDMGlobal.OpType.CopyNew
                If Not isSysDoc Then
                    Return DocCommFunc.AddNewDoc(curOBJ, True)
                End If
            Case PDMGlobal.OpType.EditOBJ
                If Not isSysDoc Then
                    Return DocCommFunc.UpdateDoc(curOBJ, True)
                End If
        End Select

    End Function
#End Region

End Class
