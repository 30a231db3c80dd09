' Shared helpers for the UI layer fall into five groups. They save and restore ListView and
' TreeList column widths and order in an INI file beside the executable. They wrap file and folder
' dialogs, optionally limiting them to one drive, and export list or tree rows to Excel. They run
' drawing extraction into temporary files and parse those files into title and BOM arrays. They
' also check objects in, with an optional ERP export, and build folder trees filtered by the
' rights held in colRight. colRight must be loaded and the delegate fields assigned by the host
' before the right checks, tree builders or part check-in run, and GetMDSMod depends on
' CatchProcess writing its temporary files before TitleGet and BomMDSGet read them.
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.Socket
Imports Evvovo.FenmeNo.BRL.Protel
Imports Evvovo.FenmeNo.BRL.Security

''' <summary>
''' Every member is Shared, so colRight, IsManager and all delegate fields are single process-wide
''' values seen by every form that uses this class.
''' </summary>
Public Class UilCommFunc
    '可以重用的一些函数
    Public Shared colRight As Collection    '用户对目录的权限
    ''' <summary>
    ''' When True, LoopFolderSingleLevel adds every subfolder without asking IsHasViewRight;
    ''' IsHasRight and IsHasViewRight themselves never read this flag.
    ''' </summary>
    Public Shared IsManager As Boolean

    ''' <summary>
    ''' These delegate fields stay Nothing until a host form assigns them; ObjDirectCheckIn invokes
    ''' delegateUpdatePublicObjStatusInFolder without a Nothing check, so that field must be set
    ''' before a part is checked in.
    ''' </summary>
    Public Shared delegateOpenFolder As OpenFolder
    Public Shared delegateQueryFolder As QueryFolder
    Public Shared delegateRefreshFolder As RefreshFolder
    Public Shared delegateRefreshFolderTree As RefreshFolderTree
    Public Shared delegateUpdateStatusInFolder As UpdateStatusInFolder
    Public Shared delegateUpdatePublicObjStatusInFolder As UpdatePublicObjStatusInFolder
    Public Shared delegateDeleteObjectFromFolder As DeleteObjectFromFolder
    Public Shared delegateAddObject As AddObject
    Public Shared delegateModifyObject As ModifyObject
    Public Shared delegateDeleteObject As DeleteObject
    Public Shared delegateUpdateStatus As UpdateStatus
    Public Shared delegateAddObjectToWorkspace As AddObjectToWorkspace
    Public Shared delegateOpenPsm As OpenPsmDelegate
    Public Shared delegateAddContentInMainDockingManager As AddContentInMainDockingManagerDelegate
    Public Shared delegateRemoveContentInMainDockingManager As RemoveContentInMainDockingManagerDelegate

#Region "委托"
    ' 用于更新文件夹下的对象，若被更新刷新主窗体以便看到更新
    Public Delegate Sub AddObject(ByVal colObj As Collection, ByVal folerId As Integer)
    ''' <summary>
    ''' Receives only the collection of changed values, with no folder id, unlike AddObject and
    ''' AddObjectToWorkspace.
    ''' </summary>
    Public Delegate Sub ModifyObject(ByVal colObj As Collection)
    ''' <summary>
    ''' Identifies an object by id, class id and version, all passed as strings.
    ''' </summary>
    Public Delegate Sub DeleteObject(ByVal id As String, ByVal clsId As String, ByVal ver As String)
    ' 更新对象的状态
    Public Delegate Sub UpdateStatus(ByVal id As String, ByVal clsId As String, ByVal ver As String, ByVal status As String)
    ' 用于增加对象到工作空间中
    Public Delegate Sub AddObjectToWorkspace(ByVal colObj As Collection, ByVal folerId As Integer)
    ''' <summary>
    ''' Passes the version as an Integer, whereas the other object delegates pass it as a String.
    ''' </summary>
    Public Delegate Sub OpenPsmDelegate(ByVal id As String, ByVal ver As Integer)
    ' 用于打开对象所在的下一级文件夹
    Public Delegate Sub OpenFolder(ByVal objId As String, ByVal clsId As String)
    ' 查找文件；
    Public Delegate Function QueryFolder(ByVal queryObjectType As String, _
                ByVal showModel As Boolean, ByVal additiveTitle As String) As Collection
    ' 用于刷新文件夹下的文件；
    Public Delegate Function RefreshFolder(ByVal folderId As Integer) As Integer
    ' 用于刷新指定文件夹下的文件夹树，为复制文件后到目标文件夹时刷新树；
    Public Delegate Sub RefreshFolderTree(ByVal folderId As Integer)
    ' 若更新的对象出现在PDM文件窗体上，则局部更新？
    Public Delegate Sub UpdateStatusInFolder(ByVal id As String, ByVal clsId As String, ByVal status As String, _
            ByVal holder As String, ByVal ver As String, ByVal creator As String, ByVal createTime As String)
    ''更新公共件状态
    Public Delegate Sub UpdatePublicObjStatusInFolder(ByVal id As String, ByVal ver As String, ByVal status As String)
    ''' <summary>
    ''' Identifies the entry only by id and class id, so no version is involved in the removal.
    ''' </summary>
    Public Delegate Sub DeleteObjectFromFolder(ByVal id As String, ByVal clsId As String)
    ' 用于在PDM主窗体打开工作空间中的新子窗体；
    Public Delegate Sub AddContentInMainDockingManagerDelegate(ByVal control As Control, ByVal title As String, ByVal state As Integer)
    ''' <summary>
    ''' The title is the only argument, so it is the one value the handler can use to find the
    ''' content that the add delegate created.
    ''' </summary>
    Public Delegate Sub RemoveContentInMainDockingManagerDelegate(ByVal title As String)
#End Region


#Region "设置各类控件物理特性"
    ''' <summary>
    ''' 获取ListView的列宽度;
    ''' </summary>
    ''' <param name="listView"></param>
    Public Shared Sub LvGetColumnWidth(ByVal listView As ListView, ByVal formName As String)
        ''设置listview的属性;
        Dim fltColWidth As Single
        Dim intColWidth As Integer
        Dim strDefault As String
        Dim i As Integer
        Dim j As Integer
        Dim s As String
        Dim Result As String
        Dim savedIndex As Integer
        Dim defaultIndex As Integer
        Dim savedIndexes() As Integer
        Dim columns() As ColumnHeader


        ' GetPrivateProfileString writes into this preallocated 128-character buffer and ends the
        ' value with Chr(0). The buffer is reused for every read, and each result is cut at the
        ' first Chr(0), so leftover characters from an earlier, longer value are never picked up.
        Result = New String(" "c, 128)

        ' Columns and their headers only show in Details view, so the view is forced before widths
        ' and order are applied.
        listView.View = View.Details '详细信息模式可以加标题
        ' Each column i uses two keys in section formName of FenmeNoConfig.ini: "i" for the width
        ' and "i__DisplayIndex" for the position. The column's current value is passed as the
        ' default, so a key that is not in the file leaves that column unchanged.
        For i = 0 To listView.Columns.Count - 1
            fltColWidth = listView.Columns(i).Width
            s = CStr(i)
            strDefault = CStr(fltColWidth)
            PDMDeclare.GetPrivateProfileString(formName, s, strDefault, Result, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")

            ' The text before Chr(0) is converted implicitly to Integer. For example, a stored
            ' "120" comes back as "120" followed by Chr(0) and becomes width 120; non-numeric text
            ' would throw here.
            intColWidth = Left$(Result, InStr(Result, Chr(0)) - 1) '截取Result的前半段
            listView.Columns(i).Width = intColWidth

            ' The default display position is the column's own collection index, so a form with no
            ' saved settings keeps its designed order.
            defaultIndex = i
            s = CStr(i) & "__DisplayIndex"
            strDefault = CStr(defaultIndex)
            PDMDeclare.GetPrivateProfileString(formName, s, strDefault, Result, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            ' CInt throws if the stored position text is not a number, and nothing in this method
            ' catches it.
            savedIndex = CInt(Left$(Result, InStr(Result, Chr(0)) - 1)) '截取Result的前半段

            'add parameter
            ReDim Preserve savedIndexes(i)
            ' Both arrays grow by one slot per column, so the same index j in savedIndexes and
            ' columns always refers to the same column.
            ReDim Preserve columns(i)
            savedIndexes(i) = savedIndex
            columns(i) = listView.Columns(i)
        Next
        ' The second pass assigns positions in ascending slot order. For each slot i it finds the
        ' first column whose saved index equals i. For example, saved indexes {2,0,1} put column 1
        ' in slot 0, column 2 in slot 1 and column 0 in slot 2. A slot that no column claims is
        ' skipped, and for a duplicated value the first column wins.
        For i = 0 To listView.Columns.Count - 1
            For j = 0 To UBound(savedIndexes)
                If savedIndexes(j) = i Then

                    ' Setting DisplayIndex on one column makes the control shift the others, which
                    ' is why slots are filled from 0 upward rather than in column order.
                    columns(j).DisplayIndex = i

                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' 记录ListView列的宽度至配置文件中;
    ''' </summary>
    ''' <param name="listView"></param>
    Public Shared Sub LvSaveColumnWidth(ByVal listView As ListView, ByVal formName As String)
        Dim fltColWidth As Single
        Dim intColWidth As Integer
        Dim i As Integer

        ' Keys are written by collection index rather than display position, matching what
        ' LvGetColumnWidth reads back. Saved settings therefore only line up if the form adds its
        ' columns in the same order every time.
        For i = 0 To listView.Columns.Count - 1
            fltColWidth = listView.Columns(i).Width
            ' Despite its name, intColWidth holds the display position written under the
            ' "__DisplayIndex" key.
            intColWidth = listView.Columns(i).DisplayIndex

            ' CStr of the Single width is written as text; the reader converts it back to Integer.
            PDMDeclare.WritePrivateProfileString(formName, CStr(i), CStr(fltColWidth), My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            PDMDeclare.WritePrivateProfileString(formName, CStr(i) & "__DisplayIndex", CStr(intColWidth), My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            '名称不要与Width重复了
        Next
    End Sub

    ''' <summary>
    ''' Same save-and-restore scheme as LvGetColumnWidth, applied to a DevExpress TreeList through
    ''' VisibleIndex instead of DisplayIndex. It reads the same two keys per column from
    ''' FenmeNoConfig.ini.
    ''' </summary>
    Public Shared Sub TreeListGetColumnSetting(ByVal treeList As DevExpress.XtraTreeList.TreeList, ByVal formName As String)
        Dim fltColWidth As Single
        Dim intColWidth As Integer
        Dim strDefault As String
        Dim i As Integer
        Dim j As Integer
        Dim s As String
        Dim Result As String
        Dim savedIndex As Integer
        Dim defaultIndex As Integer
        Dim savedIndexes() As Integer
        Dim columns() As DevExpress.XtraTreeList.Columns.TreeListColumn

        ' The buffer is filled with 128 spaces so the API has room to write the value and its
        ' terminating Chr(0).
        Result = New String(" "c, 128)

        For i = 0 To treeList.Columns.Count - 1
            fltColWidth = treeList.Columns(i).Width
            s = CStr(i)
            ' The current width is the default, so a missing key keeps the designer width.
            PDMDeclare.GetPrivateProfileString(formName, s, CStr(fltColWidth), Result, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            intColWidth = Left$(Result, InStr(Result, Chr(0)) - 1) '截取Result的前半段
            treeList.Columns(i).Width = intColWidth

            defaultIndex = i
            s = CStr(i) & "__DisplayIndex"
            strDefault = CStr(defaultIndex)
            PDMDeclare.GetPrivateProfileString(formName, s, strDefault, Result, 128, My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            ' The saved VisibleIndex may be -1 when TreeListSaveColumnSetting stored a hidden
            ' column; such a value matches no slot in the loop below.
            savedIndex = CInt(Left$(Result, InStr(Result, Chr(0)) - 1)) '截取Result的前半段

            'add parameter
            ReDim Preserve savedIndexes(i)
            ReDim Preserve columns(i)
            savedIndexes(i) = savedIndex
            columns(i) = treeList.Columns(i)
        Next
        ' Slots are visited from 0 upward, and for each slot the first column with a matching
        ' saved index is chosen.
        For i = 0 To treeList.Columns.Count - 1
            For j = 0 To UBound(savedIndexes)
                If savedIndexes(j) = i Then
                    ' A column that is currently hidden (VisibleIndex -1) or already first
                    ' (VisibleIndex 0) is left alone. A column the user has hidden therefore stays
                    ' hidden, and the column at position 0 keeps its place.
                    If columns(j).VisibleIndex <= 0 Then
                        Exit For
                    End If
                    ' Assigning VisibleIndex makes the TreeList move the other visible columns, so
                    ' later assignments can shift earlier ones.
                    columns(j).VisibleIndex = i

                    Exit For
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Stores the width and VisibleIndex of every column under the keys TreeListGetColumnSetting
    ''' reads. A hidden column is stored with VisibleIndex -1, so it is not repositioned on reload.
    ''' </summary>
    Public Shared Sub TreeListSaveColumnSetting(ByVal treeList As DevExpress.XtraTreeList.TreeList, ByVal formName As String)
        Dim fltColWidth As Single
        Dim intColWidth As Integer
        Dim i As Integer

        For i = 0 To treeList.Columns.Count - 1
            fltColWidth = treeList.Columns(i).Width
            ' intColWidth here holds the column's VisibleIndex, not a width.
            intColWidth = treeList.Columns(i).VisibleIndex

            PDMDeclare.WritePrivateProfileString(formName, CStr(i), CStr(fltColWidth), My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            PDMDeclare.WritePrivateProfileString(formName, CStr(i) & "__DisplayIndex", CStr(intColWidth), My.Application.Info.DirectoryPath & "\FenmeNoConfig.ini")
            '名称不要与Width重复了
        Next


    End Sub

    ''' <summary>
    ''' Whatever the form's name (compared case-insensitively), the form gets the resource icon
    ''' ico_tflogo loaded through the VB6 compatibility LoadResPicture.
    ''' </summary>
    Public Shared Sub SetFormIcon(ByVal frm As Form)
        If UCase(frm.Name) = "FRMPDMMAINFRAME" Then
            frm.Icon = VB6.LoadResPicture("ico_tflogo", VB6.LoadResConstants.ResIcon)
        Else
            frm.Icon = VB6.LoadResPicture("ico_tflogo", VB6.LoadResConstants.ResIcon)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Measures how many rows fit in the list's visible area. It adds items one at a time and
    ''' watches TopItem: once the list has to scroll to show the newest item, the previous count is
    ''' the answer. Any existing items are removed both before and after the measurement, so callers
    ''' must reload their data afterwards.
    ''' </summary>
    Public Shared Function GetDisplayLineNum(ByVal listView As CustomListView) As Integer
        Dim i As Integer
        Dim lvItem As ListViewItem

        ' This relies on the control already having its final height and at least one column;
        ' otherwise TopItem and EnsureVisible do not reflect what the user sees.
        With listView
            .Items.Clear()
            For i = 1 To 60
                .Items.Add(i - 1)
                .Items(i - 1).EnsureVisible()
                lvItem = .TopItem
                ' When TopItem moves off index 0, item i did not fit. For example, if 23 rows fit,
                ' adding the 24th scrolls TopItem to 1 and the function returns 23.
                If lvItem.Index <> 0 Then
                    GetDisplayLineNum = i - 1
                    .Items.Clear()
                    Exit Function
                End If
            Next i
            ' Reached only if all 60 items fit without scrolling; 60 minus TopItem's index is then
            ' returned, which is 60 when TopItem is still 0.
            .Items(59).EnsureVisible()
            lvItem = .TopItem
            GetDisplayLineNum = 60 - lvItem.Index
            .Items.Clear()
        End With
    End Function

    Public Shared Sub InitComboBoxView(ByVal comboBox As System.Windows.Forms.ComboBox)
        ' ColViewtype is a two-dimensional array whose row 0 holds the display names.
        Dim objNameType(,) As Object = Define.g_View.ColViewtype
        Dim i As Integer


        ' The loop starts at column 1, so column 0 of the view table never appears in the combo
        ' box; items are appended to whatever the box already holds.
        For i = 1 To UBound(objNameType, 2)
            comboBox.Items.Add(objNameType(0, i))
        Next
    End Sub

    ''' <summary>
    ''' 获取mds下的avwin/fonts文件下的路径
    ''' </summary>
    ''' <returns>返回mds下的avwin/fonts路径</returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function GetMDSFontPath() As String
        ' Builds a font search path from the install location by cutting the application directory
        ' just before its "\client" segment.
        Dim strPath As String, n As Integer

        ' The path is lower-cased first, so the search for "\client" matches any case, and the
        ' returned path is in lower case too.
        strPath = LCase(My.Application.Info.DirectoryPath)
        ' InStr returns the 1-based position of the backslash that starts "\client", or 0 when the
        ' segment is absent, in which case an empty string is returned.
        n = InStr(1, strPath, "\client")
        If n = 0 Then
            GetMDSFontPath = ""
        Else
            ' Mid up to position n keeps the trailing backslash. For example, "d:\app\client\bin"
            ' gives n = 7 and keeps "d:\app\", which yields "d:\app\avwin\fonts;". The trailing
            ' semicolon comes with the result.
            strPath = Mid(strPath, 1, n)
            GetMDSFontPath = strPath & "avwin\fonts;"
        End If
    End Function

    ''' <summary>
    ''' Besides setting display options, this removes every existing node, so it must run before the
    ''' tree is filled.
    ''' </summary>
    Public Shared Sub InitTreeView(ByVal treeView As TreeView)
        With treeView
            .Nodes.Clear()
            .Indent = 20
            .LabelEdit = False
            .ShowRootLines = True
            .HideSelection = False
        End With
    End Sub

    ''' <summary>
    ''' 初始化ListView控件;
    ''' </summary>
    ''' <param name="listView">待初始化的列表框控件</param>
    ''' <param name="multiSelect"></param>
    Public Shared Sub InitListView(ByVal listView As ListView, Optional ByVal multiSelect As Boolean = False, Optional ByVal isFrmMailDesk As Boolean = False)
        ' Columns are cleared but existing items are not, so callers usually add new columns and
        ' reload the rows after calling this.
        With listView
            .Columns.Clear()
            .View = View.Details
            .FullRowSelect = True
            .LabelEdit = False
            .HideSelection = False
            .Alignment = ListViewAlignment.Top
            ' isFrmMailDesk forces multi-selection on and overrides whatever multiSelect says.
            If isFrmMailDesk Then
                .MultiSelect = True
            Else
                .MultiSelect = multiSelect
            End If

        End With
    End Sub

    ''' <summary>
    ''' 获取浏览文件夹对话框的下载路径
    ''' </summary>
    ''' <param name="hWnd">打开窗体的句柄</param>
    ''' <param name="title">窗体标题</param>
    ''' <returns>返回字符串路径</returns>
    ''' <remarks>pc version</remarks>
    Public Shared Function GetDownLoadDir(Optional ByVal hWnd As Integer = 0, Optional ByVal title As String = "") As String
        ' The browse API writes the chosen path into a 256-character fixed-length buffer. The
        ' result is cut at the first Chr(0) and then passed through ValidateSecurityDisk, which
        ' may show a message and return an empty string.
        Dim strTmp As VB6.FixedLengthString
        Dim s As String
        Dim i As Integer
        '创建缓冲区
        strTmp = New VB6.FixedLengthString(256)
        '下载目录,成功返回下载目录,否则返回空串
        i = PDMDeclare.BrowseForDir(hWnd, title, strTmp.Value)
        ' BrowseForDir returning 0 means no folder was chosen, and an empty string is returned
        ' without any drive check.
        If i = 0 Then '失败
            Return ""
        Else
            '将字符串转化为.NET string类型
            s = Left$(strTmp.Value, InStr(strTmp.Value, Chr(0)) - 1)
            ' A folder outside the required drive is rejected with an empty string, just as if the
            ' dialog had been cancelled.
            If Not ValidateSecurityDisk(s) Then
                Return ""
            End If
            Return s
        End If
    End Function


    ''' <summary>
    ''' 获取文件夹对话框目录;
    ''' </summary>
    ''' <param name="description"></param>
    ''' <returns>返回路径</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFolderBrowserPath(ByVal description As String) As String
        ' This overload passes False, so the selected folder is returned without the drive
        ' restriction.
        Return GetFolderBrowserPath(description, False)
    End Function

    ''' <summary>
    ''' The dialog is disposed before any validation, and a cancelled dialog yields an empty path
    ''' that skips validation.
    ''' </summary>
    Public Shared Function GetFolderBrowserPath(ByVal description As String, ByVal isValidateSecurity As Boolean) As String
        Dim folderBrowserDialog As New System.Windows.Forms.FolderBrowserDialog
        Dim path As String

        With folderBrowserDialog
            .Description = description
            If .ShowDialog() = DialogResult.OK Then
                path = .SelectedPath
            Else
                path = ""
            End If
            .Dispose()
        End With

        ' Validation runs only for a non-empty path and only when isValidateSecurity is True; the
        ' rejection message comes from ValidateSecurityDisk.
        If path <> "" Then
            If isValidateSecurity Then
                If Not ValidateSecurityDisk(path) Then
                    Return ""
                End If
            End If
        End If

        Return path
    End Function

    ''' <summary>
    ''' 获取文件路径;
    ''' </summary>
    ''' <param name="dialogTitle">弹出新窗体的标题</param>
    ''' <param name="fileName">缺省的文件名</param>
    ''' <param name="filter">文件类型</param>
    ''' <returns>返回字符串路径</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFilePath(ByVal dialogTitle As String, ByVal fileName As String, ByVal filter As String) As String
        ' Wraps the full overload with a fresh SaveFileDialog and always starts in the configured
        ' work folder.
        Dim saveFileDialog As New System.Windows.Forms.SaveFileDialog

        GetFilePath = GetFilePath(dialogTitle, fileName, filter, saveFileDialog, True)
    End Function

    ''' <summary>
    ''' Configures the caller's SaveFileDialog, shows it, and returns the chosen file name, or an
    ''' empty string on cancel or drive rejection. Setting isWorkFolder to False keeps whatever
    ''' InitialDirectory the caller put on the dialog.
    ''' </summary>
    Public Shared Function GetFilePath(ByVal dialogTitle As String, ByVal fileName As String, ByVal filter As String, _
            ByVal saveFileDialog As SaveFileDialog, Optional ByVal isWorkFolder As Boolean = True) As String
        Dim dialogResult As System.Windows.Forms.DialogResult

        Try
            With saveFileDialog
                ' OverwritePrompt makes the dialog ask before an existing file is chosen, and
                ' CheckPathExists rejects folders that do not exist.
                .OverwritePrompt = True
                .CheckPathExists = True
                .Filter = filter
                .Title = dialogTitle
                If isWorkFolder Then
                    .InitialDirectory = Define.g_PdmSystem.WorkFolder
                End If
                .FileName = fileName

                '保存文件对话框
                dialogResult = .ShowDialog()
                ' Only Cancel is treated as abandonment; any other dialog result goes on to the
                ' drive check.
                If dialogResult = DialogResult.Cancel Then
                    Return ""
                End If
                ' The full path chosen in the dialog must lie on the configured drive, otherwise
                ' an empty string is returned after a message.
                If Not ValidateSecurityDisk(.FileName) Then
                    Return ""
                End If
                Return .FileName
            End With
        Catch ex As Exception
            ' Only this error number leads to an explicit empty return; any other exception leaves
            ' the function's default return value of Nothing.
            If Err.Number = 32755 Then '用户点击"Cancel按钮"
                Return ""
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True unless the security feature is on, a drive name is configured and the path does
    ''' not start with it. In that case it shows a message naming the required drive and returns
    ''' False.
    ''' </summary>
    Private Shared Function ValidateSecurityDisk(ByVal path As String) As Boolean
        '对于镜像服务器,需要限制下载盘符;
        If Define.g_FunctionConfig.HasSecurity AndAlso SecurityDisk.SecurityDiskName <> "" Then
            ' String.StartsWith compares case-sensitively, so the case of the drive letter in the
            ' path must match SecurityDiskName exactly.
            If Not path.StartsWith(SecurityDisk.SecurityDiskName) Then
                MsgBox(ResourceComm.GetResourceInfo("M_filesavesafedisk") & SecurityDisk.SecurityDiskName & ResourceComm.GetResourceInfo("M_diskreselect"), MsgBoxStyle.Information)
                Return False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' 将列表框中的数据写入到Excel文件中;
    ''' </summary>
    ''' <param name="fileName"></param>
    ''' <param name="listView"></param>
    ''' <param name="includeColumnText"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Public Shared Function InputToExcel(ByVal fileName As String, ByVal listView As CustomListView, _
            Optional ByVal includeColumnText As Boolean = True) As String
        ' Casts the custom list to ListView and delegates, so both overloads write the same
        ' layout.
        Return InputToExcel(fileName, CType(listView, Global.System.Windows.Forms.ListView), includeColumnText)
    End Function

    ''' <summary>
    ''' Starts a visible Excel instance and creates a workbook with one worksheet. It writes an
    ''' optional header row followed by one row per item, saves the workbook to fileName and opens
    ''' the saved file so the user sees it. It returns an empty string on success or the exception
    ''' message on failure.
    ''' </summary>
    Public Shared Function InputToExcel(ByVal fileName As String, ByVal listView As ListView, _
            Optional ByVal includeColumnText As Boolean = True) As String
        Dim iRowsBegin As Integer
        ' Excel cells are 1-based, so row and col start at 1, while list indexes are read as row -
        ' 1 and col - 1.
        Dim row As Integer = 1, col As Integer = 1
        Dim xlsSheet As Excel._Worksheet

        Try
            Dim xlsExcel As New Excel.Application
            ' Excel is made visible immediately, so the user watches the sheet fill, and the
            ' instance is left running afterwards.
            xlsExcel.Visible = True

            Dim xlsBooks As Excel.Workbooks
            xlsBooks = xlsExcel.Workbooks
            Dim xlsBook As Excel._Workbook
            ' xlWBATWorksheet creates a workbook with a single worksheet, which is then used as
            ' sheet 1.
            xlsBook = xlsBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)

            Dim xlsSheets As Excel.Sheets
            xlsSheets = xlsBook.Worksheets
            xlsSheet = CType(xlsSheets(1), Excel._Worksheet)

            ' With headers, the column texts fill row 1 and data starts on row 2; without headers,
            ' data starts on row 1.
            If includeColumnText Then
                For col = 1 To listView.Columns.Count
                    xlsSheet.Cells(1, col) = listView.Columns(col - 1).Text
                Next col
                iRowsBegin = 2
            Else
                iRowsBegin = 1
            End If

            ' The column counter is reset before every row, so each row starts writing in column
            ' A.
            col = 1
            Do While row <= listView.Items.Count
                ' Each row writes as many cells as it has subitems, so a row with fewer subitems
                ' leaves its trailing cells blank.
                Do While col <= listView.Items(row - 1).SubItems.Count
                    xlsSheet.Cells(iRowsBegin, col) = listView.Items(row - 1).SubItems(col - 1).Text
                    col = col + 1
                Loop
                iRowsBegin = iRowsBegin + 1
                row = row + 1
                col = 1
            Loop

            ' SaveAs takes the format from the file name and Excel's defaults; saving over an
            ' existing file can raise an Excel prompt or error, which the Catch turns into the
            ' returned message.
            xlsSheet.SaveAs(fileName)
            ' The saved file is opened again in the same visible instance so the user sees the
            ' written file.
            xlsExcel.Workbooks.Open(fileName)
            ' References are cleared and a garbage collection is forced so the runtime callable
            ' wrappers can release their COM objects. Excel is not quit because the user is meant
            ' to keep working in it.
            xlsSheet = Nothing
            xlsSheets = Nothing
            xlsBook = Nothing
            xlsBooks = Nothing
            xlsExcel = Nothing
            System.GC.Collect()

            Return ""
        Catch e As Exception
            Return e.Message
        End Try

    End Function

    ''' <summary>
    ''' 将tree控件中的数据写入到Excel文件中;
    ''' </summary>
    ''' <param name="fileName">待写入的EXCEL文件名称</param>
    ''' <param name="treeList">待写入的tree控件,一般包含多个列</param>
    ''' <param name="includeColumnText">是否写入头行</param>
    ''' <returns>空则表示成功, 否则为失败</returns>
    Public Shared Function InputTreeListToExcel(ByVal fileName As String, ByVal treeList As DevExpress.XtraTreeList.TreeList, _
                Optional ByVal includeColumnText As Boolean = True) As String
        ' Works like InputToExcel but for a DevExpress TreeList. Only visible columns are written,
        ' and each value goes to Excel column number equal to the column's collection index plus
        ' 1. A hidden column therefore leaves an empty column in the sheet instead of closing the
        ' gap.
        Dim iRowsBegin As Integer
        Dim rowArray As Integer = 0, colArray As Integer = 0
        Dim xlsSheet As Excel._Worksheet

        Try
            Dim xlsExcel As New Excel.Application
            xlsExcel.Visible = True

            Dim xlsBooks As Excel.Workbooks
            xlsBooks = xlsExcel.Workbooks
            Dim xlsBook As Excel._Workbook
            xlsBook = xlsBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)

            Dim xlsSheets As Excel.Sheets
            xlsSheets = xlsBook.Worksheets
            xlsSheet = CType(xlsSheets(1), Excel._Worksheet)

            If includeColumnText Then
                For colArray = 0 To treeList.Columns.Count - 1
                    ' Hidden columns are skipped for the header, using the same column numbering
                    ' as the data rows so headers stay above their values.
                    If treeList.Columns(colArray).Visible Then
                        xlsSheet.Cells(1, colArray + 1) = treeList.Columns(colArray).Caption
                    End If
                Next colArray
                iRowsBegin = 2
            Else
                iRowsBegin = 1
            End If

            colArray = 0
            ' Only the TreeList's Nodes collection is walked, which holds the root-level nodes, so
            ' child nodes are not exported.
            Do While rowArray <= treeList.Nodes.Count - 1
                Do While colArray <= treeList.Columns.Count - 1
                    If treeList.Columns(colArray).Visible Then
                        ' Values are read by column index and converted with CStr; a DBNull value
                        ' would make CStr throw, which the Catch returns as a message.
                        xlsSheet.Cells(iRowsBegin, colArray + 1) = CStr(treeList.Nodes(rowArray).Item(colArray))
                    End If
                    colArray = colArray + 1
                Loop
                iRowsBegin = iRowsBegin + 1
                rowArray = rowArray + 1
                colArray = 0
            Loop

            ' After saving, the file is reopened in the visible instance, and the references are
            ' dropped without quitting Excel, as in InputToExcel.
            xlsSheet.SaveAs(fileName)
            xlsExcel.Workbooks.Open(fileName)
            xlsSheet = Nothing
            xlsSheets = Nothing
            xlsBook = Nothing
            xlsBooks = Nothing
            xlsExcel = Nothing
            System.GC.Collect()

            Return ""
        Catch e As Exception
            Return e.Message
        End Try

    End Function
    ''' <summary>
    ''' Shows FrmQuery so the user can build a condition for class objID, then wraps the returned
    ''' WhereClause in a full SELECT chosen by matching objName against localized resource names. It
    ''' returns an empty string when input is missing, the dialog is cancelled or no condition was
    ''' entered.
    ''' </summary>
    Public Shared Function QueryString(ByVal objID As String, ByVal objName As String, _
        Optional ByVal prdType As String = "") As String
        Dim frmQuery As FrmQuery
        Dim clsDef As ClassDef
        Dim queryWhere As String
        Dim queryVar As String

        queryWhere = "" : queryVar = ""
        ' Either argument empty ends the call before any form is created.
        If objID = "" Or objName = "" Then Return ""
        ' The form is told the class id and its title is objName plus a localized suffix; Display
        ' = True is set before ShowDialog.
        frmQuery = New FrmQuery()
        With frmQuery
            .Text = objName & ResourceComm.GetResourceInfo("C_select")
            .ClsID = objID
            .Display = True
        End With
        ' ShowDialog blocks until the form closes; DialogResult is then read from the form rather
        ' than from the return value.
        frmQuery.ShowDialog()
        '点取消按钮时
        If frmQuery.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            frmQuery.Dispose()
            Return ""
        End If
        ' The condition is copied before Dispose, because nothing on the form is read after that.
        queryWhere = frmQuery.WhereClause
        frmQuery.Dispose()
        If queryWhere = "" Then Return ""
        '生成带条件的SQL条件
        Select Case objName
            ' The part case joins partrevision with pmaster on id and appends the condition
            ' directly after the closing parenthesis, so the WhereClause text must start with its
            ' own leading space and WHERE keyword.
            Case ResourceComm.GetResourceInfo("l") '"零件"
                queryVar = "select * from partrevision " _
                            & "join pmaster on (partrevision.id =pmaster.id)" & queryWhere
            Case ResourceComm.GetResourceInfo("t") '"文档"
                ' pdmdocmaster itself is queried directly. Any other document table is joined to
                ' pdmdocmaster on oid to add holder and doctype, ordered by oid and then version.
                ' For example, for table doca with " where doca.name='x'", the join condition is
                ' appended after that text and "order by doca.oid asc , doca.version asc" closes
                ' the query.
                If LCase(objID) = "pdmdocmaster" Then
                    queryVar = "select * from " & objID & " " & queryWhere
                Else
                    ' The join condition is appended with AND, so this branch also expects the
                    ' WhereClause to already begin with WHERE.
                    queryVar = queryWhere & " and (" & objID & ".oid=pdmdocmaster.oid ) "
                    queryVar = "select " & objID & ".*, pdmdocmaster.holder,pdmdocmaster.doctype from " _
                        & objID & ",pdmdocmaster   " & queryVar & " order by  " & objID & ".oid asc , " & _
                        objID & ".version asc "
                End If
            ' Products are narrowed by Typename, with single quotes in prdType doubled so the
            ' literal stays intact.
            Case ResourceComm.GetResourceInfo("M_product") '"产品"
                queryVar = "select * from product  " _
                            & queryWhere & "and Typename='" & Replace(prdType, "'", "''") & "'"
            ' Any other class name is resolved through ClassDef: the class row is loaded by id,
            ' and its PropTable names the table to select from.
            Case Else
                clsDef = New ClassDef
                clsDef.DbSelect("where id='" & Replace(objID, "'", "''") & "'")
                queryVar = "select * from " & clsDef.PropTable & " " & queryWhere
                clsDef = Nothing
        End Select
        Return queryVar
    End Function

    ''' <summary>
    ''' Extracts title-block and BOM data from a drawing file, choosing the extractor from the file
    ''' extension. strTitle and strBom receive the fixed temporary paths where the extractor writes
    ''' its output. An empty return string means success; otherwise the string is a localized error
    ''' or an exception message.
    ''' </summary>
    Public Shared Function CatchProcess(ByVal strFileName As String, ByRef strTitle As String, _
        ByRef strBom As String, Optional ByVal docTypeId As String = "") As String
        Dim strFileExtName As String
        Dim m As Object = Nothing
        Dim strFileNameSch As String
        Dim n As Integer
        Dim intBomRowCount As Integer
        Dim intTitleRowCount As Integer
        Dim blnWasLoad As Boolean

        Dim errInfo As String = ""

        Try
            ' InStrRev finds the last dot, so "a.b.dwg" yields the extension "dwg". A name without
            ' a dot returns the extension error at once.
            n = InStrRev(strFileName, ".")
            If n <> 0 Then
                strFileExtName = LCase(Mid(strFileName, n + 1))
            Else
                errInfo = ResourceComm.GetResourceInfo("M_extfileextnotcorr")
                CatchProcess = errInfo
                Exit Function
            End If
            Select Case strFileExtName
                ' For gwd files, stale output from an earlier run is deleted first, so a failed
                ' extraction cannot leave old data for the readers to pick up.
                Case "gwd"
                    strTitle = "c:\title123.~mp"
                    strBom = "c:\billd123.~mp"
                    '再Kill文件时,如果目录下没有这个文件,就会报错,排除这个错误
                    If My.Computer.FileSystem.FileExists(strTitle) Then
                        Kill(strTitle)
                    End If
                    If My.Computer.FileSystem.FileExists(strBom) Then
                        Kill(strBom)
                    End If

                    ' Extraction happens only if LoadFile succeeds; otherwise a general error is
                    ' returned.
                    blnWasLoad = PDMDeclare.LoadFile(strFileName)

                    If blnWasLoad Then
                        ' The definition path must be set to the application directory, and the
                        ' output files named, before OutPut runs, because OutPut writes to those
                        ' files and reports through its ByRef counters.
                        PDMDeclare.SetDEFPath(My.Application.Info.DirectoryPath)
                        PDMDeclare.SetOutput("c:\title123.~mp", "c:\billd123.~mp")   '处理高华两个简单定义提取标题栏和明细表，定位不到标题栏时，扩展失败，明细表个数为零亦失败
                        PDMDeclare.OutPut(intBomRowCount, intTitleRowCount)
                        ' Only 1 counts as success. The values 0, -1, -2 and -3 map to distinct
                        ' localized messages, and any other value leaves errInfo empty.
                        Select Case intBomRowCount
                            Case 1
                                errInfo = ""
                            Case 0
                                errInfo = ResourceComm.GetResourceInfo("M_generalerror")
                            Case -1
                                errInfo = ResourceComm.GetResourceInfo("M_desfileerror")
                            Case -2
                                errInfo = ResourceComm.GetResourceInfo("M_notfindtitlebar")
                            Case -3
                                errInfo = ResourceComm.GetResourceInfo("M_extractionerror")
                        End Select
                    Else
                        errInfo = ResourceComm.GetResourceInfo("M_generalerror")
                    End If
                ' These formats go through CatchProc with the structure.mod template in the
                ' application directory. Old temporary files are removed first, as in the gwd
                ' case.
                Case "dwg", "dxf", "exb", "kmg"
                    strTitle = "c:\title123.tle"
                    strBom = "c:\bom123.bom"
                    If My.Computer.FileSystem.FileExists(strTitle) Then
                        Kill(strTitle)
                    End If
                    If My.Computer.FileSystem.FileExists(strBom) Then
                        Kill(strBom)
                    End If
                    'CATCHLIB.DLL 中CatchProc的参数前两个应该不用加路经，只要写文件名，不然会出现错误
                    n = PDMDeclare.CatchProc("", My.Application.Info.DirectoryPath & "\structure.mod", strFileName)
                    ' CatchProc returns 1 on success; any other code is turned into text by
                    ' GetCatchErrorInfo.
                    If n <> 1 Then ' 调用枪弹函数失败
                        ' The buffer is padded to 512 spaces because the native call writes the
                        ' message into a preallocated string.
                        errInfo = Space(512)   '因为参数返回得是Vbstring，必须预留长度
                        PDMDeclare.GetCatchErrorInfo(n, errInfo)
                    End If
                Case "schdoc", "sch"
                    ' Schematic files are handed to UIEntrance.Process2D with the document type
                    ' id. This branch never sets errInfo, so the function returns an empty string
                    ' whatever strFileNameSch contains.
                    UIEntrance.Process2D(docTypeId, strFileName, "", m, strFileNameSch)
                    strTitle = "c:\title123.tle"
                    strBom = "c:\bom123.bom"
                    If strFileNameSch = "" Or strFileNameSch = "success" Then
                        CatchProcess = ""
                    End If
                ' Any other extension is reported as an unsupported file type.
                Case Else
                    errInfo = ResourceComm.GetResourceInfo("M_filetypenotext")
            End Select

            ' The message is assigned after the Select Case, so it replaces any value set inside a
            ' branch.
            CatchProcess = errInfo
        Catch ex As Exception
            ' Exceptions from the native calls or file deletion are returned as text instead of
            ' being thrown.
            CatchProcess = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Opens a drawing through the EBInfo COM object and writes two text files in GB2312. The title
    ''' file holds the source path, the marker "headb", the header count, and then one name line and
    ''' one value line per header field. The BOM file holds the header count, the header names, the
    ''' source path, the row count, and then each row as a "----&gt;n" line followed by its fields.
    ''' </summary>
    Private Shared Function CatchCaxa(ByVal soufile As String, _
                        ByVal titleFile As String, ByVal bomFile As String) As String
        Dim cx As New CAXAINFOLib.EBInfo
        Dim FileHead As String, headnum As Integer
        Dim bomcount As Integer
        Dim bomHeadNum As Integer
        Dim bomHead As String
        Dim bomitem As String
        Dim sItem As String
        Dim SW As IO.StreamWriter

        ' An empty return value means success; the Catch replaces it with a localized prefix plus
        ' the error description.
        CatchCaxa = ""
        Try
            CType(cx, CAXAINFOLib.IEBXmlInfo).OpenFile(soufile)
            ' Header data arrives as one string: fields separated by "&", each field holding a
            ' name and a value separated by "^".
            CType(cx, CAXAINFOLib.IEBXmlInfo).GetHeaderInfo(headnum, FileHead)
            ' BOM rows and headers are only fetched when CheckBomInfo reports a table, so bomcount
            ' stays 0 for drawings without one.
            If CType(cx, CAXAINFOLib.IEBXmlInfo).CheckBomInfo() Then   '判断是否有明细表信息,没有明细表信息时注意文件头信息的顺序
                CType(cx, CAXAINFOLib.IEBXmlInfo).GetBomInfo(bomcount, bomitem)
                CType(cx, CAXAINFOLib.IEBXmlInfo).GetBomHeaderInfo(bomHeadNum, bomHead)
            End If
            ' The COM file is closed before any output is written, so a failure while writing
            ' leaves the drawing closed.
            CType(cx, CAXAINFOLib.IEBXmlInfo).CloseFile()
            If My.Computer.FileSystem.FileExists(titleFile) Then
                My.Computer.FileSystem.DeleteFile(titleFile)
            End If
            ' The file is deleted first, so opening it in append mode actually starts a new file.
            SW = My.Computer.FileSystem.OpenTextFileWriter(titleFile, True, System.Text.Encoding.GetEncoding("gb2312"))
            SW.WriteLine(soufile)
            SW.WriteLine("headb")
            SW.WriteLine(headnum)
            ' Each pass writes the field before the first "&" and drops it. For example,
            ' "Name^Bracket&Code^A01" writes Name and Bracket, and "Code^A01" is left for the
            ' final step. A field without "^" is skipped.
            Do While InStr(FileHead, "&") > 0
                sItem = Left(FileHead, InStr(FileHead, "&") - 1)
                If InStr(sItem, "^") > 0 Then
                    SW.WriteLine(Left(sItem, InStr(sItem, "^") - 1))
                    SW.WriteLine(Right(sItem, Len(sItem) - InStr(sItem, "^")))
                End If
                FileHead = Right(FileHead, Len(FileHead) - InStr(FileHead, "&"))
            Loop
            ' The last field has no trailing "&", so it is split here on its own.
            If InStr(FileHead, "^") > 0 Then
                SW.WriteLine(Left(FileHead, InStr(FileHead, "^") - 1))
                SW.WriteLine(Right(FileHead, Len(FileHead) - InStr(FileHead, "^")))
            End If
            SW.Close()
            ' The title writer is closed before the BOM file is opened, and SW is reused for the
            ' BOM file.
            If My.Computer.FileSystem.FileExists(bomFile) Then
                My.Computer.FileSystem.DeleteFile(bomFile)
            End If
            SW = My.Computer.FileSystem.OpenTextFileWriter(bomFile, True, System.Text.Encoding.GetEncoding("gb2312"))
            ' If there are no BOM rows, the BOM file is created but left empty.
            If bomcount <> 0 Then
                SW.WriteLine(bomHeadNum)
                Do While InStr(bomHead, "^") > 0
                    SW.WriteLine(Left(bomHead, InStr(bomHead, "^") - 1))
                    bomHead = Right(bomHead, Len(bomHead) - InStr(bomHead, "^"))
                Loop
                If bomHead <> "" Then SW.WriteLine(bomHead)
                SW.WriteLine(soufile)
                Dim n As Integer = 1
                SW.WriteLine(bomcount)
                ' Every "&"-terminated row gets a "---->n" marker line and then one line per
                ' "^"-separated field. For example, "1^bolt&2^nut" writes "---->1", 1, bolt and
                ' then the final row below.
                While InStr(bomitem, "&") > 0
                    SW.WriteLine("---->" & n)
                    sItem = Left(bomitem, InStr(bomitem, "&") - 1)
                    While InStr(sItem, "^") > 0
                        SW.WriteLine(Left(sItem, InStr(sItem, "^") - 1))
                        sItem = Right(sItem, Len(sItem) - InStr(sItem, "^"))
                    End While
                    SW.WriteLine(sItem)
                    bomitem = Right(bomitem, Len(bomitem) - InStr(bomitem, "&"))
                    n = n + 1
                End While
                ' The last row has no trailing "&", so its marker and fields are written after the
                ' loop, with n already advanced, giving "---->2", 2, nut in the example.
                SW.WriteLine("---->" & n)
                While InStr(bomitem, "^") > 0
                    SW.WriteLine(Left(bomitem, InStr(bomitem, "^") - 1))
                    bomitem = Right(bomitem, Len(bomitem) - InStr(bomitem, "^"))
                End While
                SW.WriteLine(bomitem)
            End If
        Catch ex As Exception
            ' Err.Description is read from the VB error object set for the caught exception.
            CatchCaxa = ResourceComm.GetResourceInfo("M_extraerrreson") & Err.Description
        Finally
            ' Finally closes whichever writer SW last held, so the BOM file is closed even when
            ' writing fails.
            If SW IsNot Nothing Then SW.Close()
        End Try
    End Function

    ''' <summary>
    ''' Parses a text structure template into 1-based arrays of title field names and BOM field
    ''' names. A section starts at a tag line built from a localized resource name. Fields are taken
    ''' from comma-separated lines inside the current section. Index 0 of each array is never
    ''' filled.
    ''' </summary>
    Public Shared Function GetAutoCADMod(ByVal StructFileName As String, ByRef strTitle() As String, _
                ByRef titleNum As Integer, ByRef strBom() As String, ByRef bomNum As Integer) As String
        'StructFileName 结构化文件名
        Dim m_intPl As Integer
        Dim i, j As Integer
        Dim m_strItem As String
        Dim inputPDM As Boolean
        Dim inputBom As Boolean
        Dim FileArr() As Integer

        ' A missing template returns a localized message and leaves all ByRef arguments untouched.
        If Not My.Computer.FileSystem.FileExists(StructFileName) Then
            GetAutoCADMod = ResourceComm.GetResourceInfo("M_temnotexist")
            Exit Function
        End If
        ' FreeFile gives an unused legacy file number; every exit path below closes it through
        ' FileClose.
        m_intPl = FreeFile()
        FileOpen(m_intPl, StructFileName, OpenMode.Input)
        Try
            j = 0
            titleNum = 0
            bomNum = 0
            inputPDM = False : inputBom = False
            Do While Not EOF(m_intPl)
                m_strItem = LineInput(m_intPl)

                ' Lines are trimmed before matching, so indented tags and fields are recognized.
                m_strItem = Trim(m_strItem)
                If m_strItem = "" Then
                    '不进行任何操作
                ElseIf m_strItem = "<" & ResourceComm.GetResourceInfo("C_titlebarpro") & ">" Then
                    inputPDM = True
                    inputBom = False
                    j = 0
                ElseIf m_strItem = "<" & ResourceComm.GetResourceInfo("C_detailpro") & ">" Then
                    inputBom = True
                    inputPDM = False
                    j = 0
                Else
                    ' A line with no comma closes both sections, so later field lines are ignored
                    ' until another section tag appears.
                    If InStr(m_strItem, ",") = 0 Then
                        inputPDM = False
                        inputBom = False
                    Else
                        ' The end tag stops parsing here, but only on a line that also contains a
                        ' comma; such a line closes the file and returns success.
                        If Trim(m_strItem) = "<" & ResourceComm.GetResourceInfo("C_end") & ">" Then
                            ReDim FileArr(0)
                            FileArr(0) = m_intPl
                            FileClose(FileArr)
                            GetAutoCADMod = ""
                            Exit Function
                        Else
                            ' The field name is the text between character 7 and the next comma.
                            ' For example, "field:Weight,10,2" becomes "Weight,10,2" and then
                            ' "Weight". If no comma remains after character 7, i is 0 and Mid with
                            ' a length of -1 throws.
                            If inputPDM = True Then
                                j = j + 1
                                m_strItem = Mid(Trim(m_strItem), 7)
                                i = InStr(1, m_strItem, ",")
                                m_strItem = Mid(m_strItem, 1, i - 1)
                                ReDim Preserve strTitle(j)
                                strTitle(j) = m_strItem
                                titleNum = titleNum + 1
                            ElseIf inputBom = True Then
                                j = j + 1
                                m_strItem = Mid(Trim(m_strItem), 7)
                                i = InStr(1, m_strItem, ",")
                                m_strItem = Mid(m_strItem, 1, i - 1)
                                ReDim Preserve strBom(j)
                                strBom(j) = m_strItem
                                bomNum = bomNum + 1
                            End If
                        End If
                    End If
                End If
            Loop
        Catch ex As Exception
            ReDim FileArr(0)
            FileArr(0) = m_intPl
            FileClose(FileArr)
            Throw
        End Try
        ' On reaching end of file without an end tag, the file is closed and success is still
        ' returned.
        ReDim FileArr(0)
        FileArr(0) = m_intPl
        FileClose(FileArr)
        GetAutoCADMod = ""
    End Function

    ''' <summary>
    ''' Runs CatchProcess on the drawing, then reads the fixed temporary title and BOM files into
    ''' 1-based arrays. Only the field names are kept from the title file; the values are discarded.
    ''' </summary>
    Public Shared Function GetMDSMod(ByVal strPath As String, ByRef title() As String, _
            ByRef titleNum As Integer, ByRef bom() As String, ByRef bomNum As Integer) As String
        'structure.mod
        Dim i As Integer
        Dim k As Integer
        Dim errInfo As String
        Dim strTitleBom As String, strDetail As String
        Dim n As Integer
        Dim titleOri() As String '原始标题栏信息

        ' These names are passed ByRef to CatchProcess, which may replace them, but the reads
        ' below always use the same fixed paths.
        strTitleBom = "c:\title123.~mp"
        strDetail = "c:\billd123.~mp"
        ' An empty string from CatchProcess is the only success signal; any other value returns a
        ' generic template-extraction message.
        errInfo = CatchProcess(strPath, strTitleBom, strDetail, "")
        If errInfo = "" Then
            ' n starts at 0, which TitleGet needs so that its first line forces the array to grow.
            TitleGet("c:\title123.~mp", titleOri, n)
            If n = 0 Then
                GetMDSMod = ResourceComm.GetResourceInfo("M_titbarextnull")
            Else
                ' TitleGet returns twice the header count, so dividing by 2 is exact and gives the
                ' number of fields.
                titleNum = CInt(n / 2)
                ReDim title(titleNum)

                i = 1
                ' Taking every even slot keeps the names. For example, titleOri(2)=Name,
                ' (3)=Bracket, (4)=Code and (5)=A01 give title(1)=Name and title(2)=Code.
                For k = 2 To n Step 2
                    title(i) = titleOri(k)
                    i = i + 1
                Next k

                ' BomMDSGet reads a count line and then that many lines; a count of 0 returns the
                ' empty-BOM message.
                Call BomMDSGet("c:\billd123.~mp", bom, bomNum)
                If bomNum = 0 Then
                    GetMDSMod = ResourceComm.GetResourceInfo("M_detbarextnull")
                    Exit Function
                End If
                ' bomNum is reset from the array length, which equals the count read because
                ' BomMDSGet sized the array as count + 1.
                bomNum = bom.Length - 1
                GetMDSMod = ""
            End If
        Else
            GetMDSMod = ResourceComm.GetResourceInfo("M_temfileexterr")
        End If
    End Function

    ''' <summary>
    ''' Reads a 3D structure file, putting each non-empty line of the title section into title and
    ''' each non-empty line of the part section into Bom, both 1-based. An empty string is returned
    ''' on success and the exception message on failure.
    ''' </summary>
    Public Shared Function Get3DMod(ByVal StrPath As String, ByRef title() As String, _
            ByRef TitleNum As Integer, ByRef Bom() As String, ByRef BomNum As Integer) As String
        '处理三维的结构化文件
        Dim i As Integer, n As Integer, inputBom As Boolean, inputPDM As Boolean
        Dim strLine As String
        Dim FileArr() As Integer

        ' A missing file returns a localized message without touching the ByRef arguments.
        If Not My.Computer.FileSystem.FileExists(StrPath) Then
            Get3DMod = ResourceComm.GetResourceInfo("M_temnotexist")
            Exit Function
        End If
        Try
            n = FreeFile()
            FileOpen(n, StrPath, OpenMode.Input)
            i = 0
            TitleNum = 0
            BomNum = 0
            inputPDM = False
            inputBom = False
            ' Tags are matched on trimmed lines. Lines outside any section are ignored, and the
            ' end tag stops reading early.
            Do While Not EOF(n)
                strLine = LineInput(n)
                If Trim(strLine) = "" Then
                    '不做任何处理
                ElseIf Trim(strLine) = "<" & ResourceComm.GetResourceInfo("C_tupro") & ">" Then 'img1.pdg的附属大类的结构化文件
                    inputPDM = True
                    inputBom = False
                    i = 0
                ElseIf Trim(strLine) = "<" & ResourceComm.GetResourceInfoReplace("M_partProperty") & ">" Then   '0-img1.pdg1-good01-wood
                    inputBom = True
                    inputPDM = False
                    i = 0
                ElseIf Trim(strLine) = "<" & ResourceComm.GetResourceInfo("C_end") & ">" Then
                    Exit Do
                Else
                    ' Entering a section resets i to 0, so a repeated section overwrites from
                    ' index 1 while the counters keep adding.
                    If inputPDM = True Then
                        i = i + 1
                        ReDim Preserve title(i)
                        title(i) = Trim(strLine)
                        TitleNum = TitleNum + 1
                    ElseIf inputBom = True Then
                        i = i + 1
                        ReDim Preserve Bom(i)
                        Bom(i) = Trim(strLine)
                        BomNum = BomNum + 1
                    End If
                End If
            Loop
            ReDim FileArr(0)
            FileArr(0) = n
            FileClose(FileArr)
            ' With no title lines, title becomes the same array object as Bom, so both ByRef
            ' arguments then refer to the BOM lines.
            If TitleNum = 0 Then
                TitleNum = BomNum
                title = Bom
            End If
            Get3DMod = ""
        Catch ex As Exception
            ReDim FileArr(0)
            FileArr(0) = n
            FileClose(FileArr)
            Get3DMod = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' 根据结构化文件获取标题栏信息;
    ''' </summary>
    ''' <param name="strName">结构化文件名字,需从其他位置拷贝出来的结构化文件的绝对路径</param>
    ''' <param name="title">属性名称数组</param>
    ''' <param name="TitleNum">属性个数</param>
    ''' <remarks>此函数仅走GetMDSMod函数的功能,合并,新增</remarks>
    Public Shared Sub TitleGet(ByVal strName As String, ByRef title() As String, ByRef TitleNum As Integer)
        ' Reads a title file in the format CatchCaxa writes: path, marker line, count, then name
        ' and value pairs. On return, TitleNum is twice the count, and title(2..TitleNum+1)
        ' alternate name, value. For example, count 2 with lines Name, Bracket, Code, A01 gives
        ' title(2)=Name through title(5)=A01.
        Dim m_intXh As Integer, kk As Integer
        Dim k As Integer
        Dim n As String
        Dim strLine As String
        Dim FileArr() As Integer

        Try
            ' If the file does not exist, the method returns with title and TitleNum unchanged.
            If Not My.Computer.FileSystem.FileExists(strName) Then
                n = ResourceComm.GetResourceInfo("M_titbarextfinexi") : Exit Sub
            End If
            m_intXh = FreeFile()
            FileOpen(m_intXh, strName, OpenMode.Input)
            ' k counts lines read (1-based) and kk counts lines since the count line, which
            ' decides when the array must grow.
            k = 1 : kk = 1
            Do While Not EOF(m_intXh)
                kk = kk + 1
                ' The array grows while lines are read before the count is known, which is why the
                ' caller must pass TitleNum as 0.
                If kk > TitleNum Then
                    ReDim Preserve title(kk + 1)
                    TitleNum = kk
                End If
                strLine = LineInput(m_intXh)
                If k = 1 Then
                    title(1) = strLine
                ElseIf k = 3 Then
                    If strLine = "" Then
                        ReDim FileArr(0)
                        FileArr(0) = m_intXh
                        FileClose(FileArr) : Exit Sub
                    End If
                    ' A blank, zero or negative count ends the read with nothing extracted; a
                    ' non-numeric count throws, and the Catch sets TitleNum to 0.
                    If CInt(strLine) <= 0 Then
                        ReDim FileArr(0)
                        FileArr(0) = m_intXh
                        FileClose(FileArr) : Exit Sub
                    End If
                    ' Each field takes two lines, so the array is sized for count × 2 entries plus
                    ' the slot offset, and kk restarts so that extra lines grow the array again.
                    TitleNum = CInt(strLine) * 2
                    ReDim Preserve title(TitleNum + 1)
                    kk = 0
                End If
                If k > 2 Then
                    ' Values pass through CommFunc.ReplaceApp before storage, and storage starts
                    ' at title(1) with the count line itself.
                    title(k - 2) = CommFunc.ReplaceApp(strLine)
                End If
                k = k + 1
            Loop
            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
        Catch ex As Exception
            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
            ' Any read or conversion error reports zero fields after the file is closed.
            TitleNum = 0
        End Try
    End Sub

    ''' <summary>
    ''' 根据结构化文件获取明细表相关信息;
    ''' </summary>
    ''' <param name="strName">结构化文件,和TitleGet等函数中的参数类似</param>
    ''' <param name="docContentX"></param>
    ''' <remarks>函数仅走GetMDSMod函数的功能,合并,新增</remarks>
    Public Shared Sub BomGet(ByRef strName As String, ByRef docContentX As Collection)
        ' Reads a BOM file in the format CatchCaxa writes and appends one ColProperties per
        ' "---->" row to docContentX. Each property is named after the header in the matching
        ' column position. Existing entries in docContentX are kept.
        Dim m_intXh As Integer, m_intLine As Integer, m_strItem As String
        Dim m_colBomHead() As String, m_intRowNum As Integer
        Dim m_intColNum As Integer, m_intFirst As Boolean
        Dim colBomItem As ColProperties
        Dim clsBomItem As ClassProperty
        Dim m_intBomNum As Integer
        Dim FileArr() As Integer

        ' A missing file returns without adding anything.
        If Not My.Computer.FileSystem.FileExists(strName) Then
            m_intBomNum = 0 : Exit Sub
        End If
        Try
            m_intXh = FreeFile()
            FileOpen(m_intXh, strName, OpenMode.Input)
            ' The first line is the header count h. A non-numeric value throws, and the exception
            ' is rethrown after the file is closed.
            m_strItem = LineInput(m_intXh)
            m_intBomNum = CInt(m_strItem)
            ' Header names go to slots 1..h; two spare slots allow a row to carry up to h + 2
            ' fields before indexing fails.
            ReDim m_colBomHead(m_intBomNum + 2)

            If m_intBomNum = 0 Then
                ReDim FileArr(0)
                FileArr(0) = m_intXh
                FileClose(FileArr) : Exit Sub
            End If
            m_intRowNum = 0
            m_intLine = 0 : m_intFirst = True
            Do While Not EOF(m_intXh)
                m_strItem = LineInput(m_intXh)

                If m_intLine < m_intBomNum Then
                    m_colBomHead(m_intLine + 1) = m_strItem
                ElseIf m_intLine = 1 + m_intBomNum Then
                    ' A row count of 0 ends the read with nothing added; a positive count is not
                    ' used, because rows are found by their markers.
                    If CInt(m_strItem) = 0 Then
                        m_intBomNum = 0
                        ReDim FileArr(0)
                        FileArr(0) = m_intXh
                        FileClose(FileArr) : Exit Sub
                    ElseIf CInt(m_strItem) > 0 Then

                    End If
                End If

                ' A marker line starts a new row: the finished previous row is appended, and the
                ' column counter is set to -1 so that the increment at the bottom of the loop
                ' makes the next line column 0.
                If InStr(1, m_strItem, "---->") > 0 Then
                    m_intRowNum = m_intRowNum + 1
                    m_intColNum = -1
                    If Not m_intFirst Then
                        docContentX.Add(colBomItem)
                    End If
                    colBomItem = New ColProperties
                End If

                ' Field lines are only stored after the first marker. Column c is named by header
                ' slot c + 1, so the first field after "---->1" is named after the first header.
                If m_intRowNum > 0 And m_intColNum >= 0 Then
                    clsBomItem = New ClassProperty
                    clsBomItem.Name = m_colBomHead(m_intColNum + 1)

                    clsBomItem.Value = CommFunc.ReplaceApp(m_strItem)

                    colBomItem.Add(clsBomItem)
                    m_intFirst = False
                End If
                ' This increment also runs for marker lines, which is what moves the counter from
                ' -1 to 0.
                m_intColNum = m_intColNum + 1
                m_intLine = m_intLine + 1
            Loop

            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
            ' The last row has no marker after it, so it is appended once the file has been read.
            docContentX.Add(colBomItem)
        Catch ex As Exception
            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
            ' Errors are rethrown after the file is closed, so callers see the original exception.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads a count line and then exactly that many lines into bomItems(1..count), leaving slot 0
    ''' unused. A missing file leaves bomNum unchanged.
    ''' </summary>
    Private Shared Sub BomMDSGet(ByVal filename As String, ByRef bomItems() As String, ByRef bomNum As Integer)
        Dim k As Integer, m_strItem As String, m_intXh As Integer
        Dim FileArr() As Integer

        Try
            If Not My.Computer.FileSystem.FileExists(filename) Then
                Exit Sub
            End If
            m_intXh = FreeFile()
            FileOpen(m_intXh, filename, OpenMode.Input)
            m_strItem = LineInput(m_intXh)
            ' CShort limits the count to the 16-bit range; larger or non-numeric values throw and
            ' end in the message box shown by the Catch.
            bomNum = CShort(m_strItem)
            If bomNum = 0 Then
                ReDim FileArr(0)
                FileArr(0) = m_intXh
                FileClose(FileArr)
                Exit Sub
            End If
            ' The array is sized count + 1 so that bomItems.Length - 1 equals the count, which
            ' GetMDSMod relies on.
            ReDim bomItems(bomNum)
            For k = 1 To bomNum
                m_strItem = LineInput(m_intXh)
                bomItems(k) = m_strItem
            Next k

            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
            Exit Sub
        Catch ex As Exception
            ReDim FileArr(0)
            FileArr(0) = m_intXh
            FileClose(FileArr)
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Builds a command line from a registry location, a user option and an optional quoted file
    ''' name, then launches it. It returns True once Shell has been called and False on any
    ''' exception.
    ''' </summary>
    Public Shared Function StartMDS(Optional ByVal strFileName As String = "") As Boolean
        Try
            Dim strMDS As String
            ' GetValue returns the given default when the value is absent but Nothing when the key
            ' is absent. Nothing.ToString then throws, and the Catch returns False.
            strMDS = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\icad", "location", "c:\mds7").ToString
            If strMDS <> Nothing Then
                strMDS = strMDS & "\bin\icad.exe   " & BrlCommFunc.GetUserOption("system", "system", "MDS") & "  "
            End If
            ' The file name is wrapped in double quotes so paths containing spaces reach the
            ' program as one argument.
            If strFileName <> "" Then strMDS = strMDS & "  """ & strFileName & """"
            ' Shell starts the process and returns at once; the return value says nothing about
            ' whether the program opened the file.
            Shell(strMDS, AppWinStyle.NormalFocus)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 检入处理程序
    ''' </summary>
    ''' <param name="objTypeId">对象所属的ClsId</param>
    ''' <param name="objTypeName">对象所属的ClsName</param>
    ''' <param name="objId">对象的ID</param>
    ''' <param name="objVer">对象的版本</param>
    ''' <returns>返回int类型, 0:检入出错, 1:检入成功</returns>
    Public Shared Function ObjDirectCheckIn(ByVal objTypeId As String, ByVal objTypeName As String, _
        ByVal objId As String, ByVal objVer As String, ByRef errMsg As String) As Integer
        ' Checks in one object and returns 1 on success or 0 with errMsg set. Parts (class id
        ' partmaster in any case) are made effective, pushed to the folder views, exported to ERP
        ' and removed from the workspace table. Any other class is marked checked in through
        ' PdmDocFactories and saved through PdmDocMaster.UpdateEffect.
        Try
            Dim pdmWorkSpace As PdmWorkSpace
            pdmWorkSpace = New PdmWorkSpace

            Dim partInfo As Collection
            partInfo = New Collection()

            ' LCase makes the part test case-insensitive.
            If LCase(objTypeId) = "partmaster" Then
                Try
                    '生效前需要给工程图赋值
                    Dim partEffect As Collection
                    partEffect = New Collection
                    ' EffectPart fills partEffect with one collection per affected part, keyed
                    ' partid, partnewversion and status; CInt throws on a non-numeric version,
                    ' which the inner Catch turns into 0.
                    PartCommFunc.EffectPart(objId, CInt(objVer), partEffect)
                    If partEffect.Count > 0 Then
                        Dim partTemp As Collection
                        ' Each affected part is reported through the shared delegate so open
                        ' folder views show its new version and status.
                        For Each partTemp In partEffect
                            delegateUpdatePublicObjStatusInFolder(partTemp("partid").ToString, partTemp("partnewversion").ToString, partTemp("status").ToString)
                            '通知到其他客户端,允许检出
                        Next
                    End If

                    ' ERP export runs inside the same Try, so an export failure returns 0 and the
                    ' workspace record is kept.
                    ERPIntegrate(objId, CInt(objVer))
                Catch ex As Exception
                    ' The localized prefix is followed by the original exception text so the user
                    ' sees the cause.
                    errMsg = ResourceComm.GetResourceInfo("M_expexcintefileerr") & ex.Message
                    Return 0
                End Try
                '删除检出表中相应的数据
                pdmWorkSpace.Delete(objId, objVer, ResourceComm.GetResourceInfo("l"), "")



                ' Parts return 1 once the workspace record is deleted; an exception from Delete
                ' goes to the outer Catch and returns 0.
                Return 1
            Else
                Dim docFactories As PdmDocFactories
                docFactories = New PdmDocFactories
                ' Properties must be initialized for the class before GetObjWhere can load the row
                ' by oid and version.
                docFactories.ClassprosInitialize(objTypeId)
                ' Val keeps only a leading number: "3" gives 3, "3a" gives 3 and "a" gives 0.
                ' Single quotes in objId are doubled.
                docFactories.GetObjWhere("oid='" & Replace(objId, "'", "''") & "' and version= " & Val(objVer), False)
                '更改检入的对象的属性值;
                CType(docFactories("status"), ClassProperty).Value = pdmDocMetaStatus.STATUS_TYPE_CHECKIN
                ' EditObj is called before UpdateObj so the new status is written through the
                ' factory's update path; ClassName is set afterwards for UpdateEffect.
                docFactories.EditObj()
                docFactories.UpdateObj()
                docFactories.ClassName = objTypeName

                '将数据保存到DB中;
                Dim docMaster As PdmDocMaster
                docMaster = New PdmDocMaster
                ' Only a True result from UpdateEffect removes the workspace record; False returns
                ' 0 with a localized message.
                If docMaster.UpdateEffect(docFactories) Then
                    '删除检出表中相应的数据
                    '捆绑文档中未检出的集成文档不应从工作空间中删除;
                    ObjDirectCheckIn = 1
                    ' The return value is set to 1 before Delete runs, so if Delete throws, the
                    ' outer Catch changes the result to 0.
                    pdmWorkSpace.Delete(objId, objVer, objTypeName, "")
                Else
                    errMsg = ResourceComm.GetResourceInfoReplace("M_imgdoccheckinerr")
                    Return 0
                End If

            End If

        Catch ex As Exception
            ' Any other failure in the document path lands here, with the exception text as
            ' errMsg.
            ObjDirectCheckIn = 0
            errMsg = ex.Message


        End Try
    End Function

    ''' <summary>
    ''' PDM与ERP的集成;
    ''' </summary>
    ''' <param name="partId"></param>
    ''' <param name="partVer"></param>
    ''' <remarks></remarks>
    Public Shared Sub ERPIntegrate(ByVal partId As String, ByVal partVer As Integer)
        ' Dispatches the ERP export by the IntegrateType setting. A value of 0 or less does
        ' nothing, "3" writes straight to the database, and "1" or "2" write files under the
        ' WorkingPath folder named in PDMIntegrationConfig.ini. Exceptions are rethrown to the
        ' caller.
        Try
            ' CInt throws on a non-numeric setting, which ObjDirectCheckIn turns into a failed
            ' check-in.
            If CInt(Define.IntegrateType) > 0 Then
                If Define.IntegrateType = "3" Then
                    Call IntegrateK3ToDB(partId, partVer)
                Else
                    Dim filepath As String
                    Dim sPath As String
                    ' A missing INI file only shows a message box, so the check-in still succeeds
                    ' without any export.
                    If (My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\PDMIntegrationConfig.ini")) Then
                        sPath = New String(" "c, 128)
                        PDMDeclare.GetPrivateProfileString("Path", "WorkingPath", "", sPath, 128, My.Application.Info.DirectoryPath & "\PDMIntegrationConfig.ini")
                        ' The INI value is cut at Chr(0). An empty WorkingPath makes
                        ' CreateDirectory throw, and that exception reaches the caller.
                        filepath = Left$(sPath, InStr(sPath, Chr(0)) - 1)
                        If Not My.Computer.FileSystem.DirectoryExists(filepath) Then
                            My.Computer.FileSystem.CreateDirectory(filepath)
                        End If
                        ' Positive values other than "1", "2" or "3" create the folder but export
                        ' nothing.
                        Select Case Define.IntegrateType
                            Case "1"
                                Call IntegrateKing3(partId, partVer, filepath)
                            Case "2"
                                Call IntegrateUFERP(partId, partVer, filepath)
                        End Select
                    Else
                        MsgBox("ERP集成文件(PDMIntegrationConfig.ini)不存在，请检查。", MsgBoxStyle.Information)
                    End If
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes one XML file describing the part's single-level BOM: a fixed Version header, a Parent
    ''' element carrying the part's EvvovoObjectId, and one Component, ComponentOpt and ComponentRmk
    ''' group per child returned by SubPart2("").
    ''' </summary>
    Private Shared Sub IntegrateUFERP(ByVal partId As String, ByVal partVer As Integer, ByVal filePath As String)
        Dim i As Integer
        Dim ii As Integer
        Dim writer As System.Xml.XmlWriter
        Try
            Dim mypart As PDMPart = New PDMPart
            mypart.PartID = partId
            mypart.Ver = partVer
            ' The part's properties must be assigned before GetProperty loads the part, and
            ' ViewType is set from the current view.
            mypart.PartProperty = Define.g_GetPartProp
            mypart.GetProperty(Nothing)
            mypart.ViewType = Define.g_View.CurViewValue
            Dim settings As New System.Xml.XmlWriterSettings
            ' Indented output without an XML declaration, even though WriteStartDocument is
            ' called.
            settings.Indent = True
            settings.OmitXmlDeclaration = True

            ' The file name carries the server time down to the second, so two exports in the same
            ' second get the same name.
            writer = System.Xml.XmlWriter.Create(filePath & "\BOM_" & VB6.Format(DelCommFunc.GetServerTime(), "yyyyMMddHHmmss") & ".xml", settings)

            ' Elements are opened and closed strictly in pairs. Every WriteStartElement without
            ' content still needs its WriteEndElement, or the nesting of all later elements
            ' shifts.
            writer.WriteStartDocument()
            writer.WriteStartElement("ufinterface")
            writer.WriteAttributeString("sender", "")
            writer.WriteAttributeString("receiver", "U8")
            writer.WriteAttributeString("roottag", "Bom")
            writer.WriteAttributeString("docid", "")
            writer.WriteAttributeString("proc", "Query")
            writer.WriteAttributeString("codeexchanged", "N")
            writer.WriteAttributeString("exportneedexch", "N")
            writer.WriteAttributeString("paginate", "0")
            writer.WriteAttributeString("display", "物料清单")
            writer.WriteAttributeString("family", "生产制造")
            writer.WriteAttributeString("timestamp", "")

            ' Bom wraps the header, the parent and all component groups; it is closed just before
            ' ufinterface.
            writer.WriteStartElement("Bom")

            ' The outer Version element holds the header fields, including an inner element that
            ' is also named Version.
            writer.WriteStartElement("Version")
            writer.WriteStartElement("BomId")
            writer.WriteString("1")
            writer.WriteEndElement()

            writer.WriteStartElement("BomType")
            writer.WriteString("1")
            writer.WriteEndElement()

            writer.WriteStartElement("Version")
            writer.WriteString("10")
            writer.WriteEndElement()

            writer.WriteStartElement("VersionDesc")
            writer.WriteString("10")
            writer.WriteEndElement()

            writer.WriteStartElement("VersionEffDate")
            writer.WriteString("2000-01-01T00:00:00+08:00")
            writer.WriteEndElement()

            writer.WriteStartElement("IdentCode")
            writer.WriteEndElement()

            writer.WriteStartElement("IdentDesc")
            writer.WriteEndElement()

            For i = 1 To 16
                writer.WriteStartElement("Define" & i)
                writer.WriteEndElement()
            Next
            writer.WriteStartElement("ApplyCode")
            writer.WriteEndElement()

            writer.WriteStartElement("ApplySeq")
            writer.WriteEndElement()

            writer.WriteStartElement("Status")
            writer.WriteString("3")
            writer.WriteEndElement()

            writer.WriteEndElement()

            ' Parent identifies the assembly by InvCode; its name and add-code are written as
            ' empty strings.
            writer.WriteStartElement("Parent")

            writer.WriteStartElement("BomId")
            writer.WriteString("1")
            writer.WriteEndElement()

            writer.WriteStartElement("InvCode")
            writer.WriteString(mypart.EvvovoObjectId)
            writer.WriteEndElement()

            writer.WriteStartElement("InvName")
            writer.WriteString("")
            writer.WriteEndElement()

            writer.WriteStartElement("InvAddCode")
            writer.WriteString("")
            writer.WriteEndElement()

            For i = 1 To 10
                writer.WriteStartElement("Free" & i)
                writer.WriteEndElement()
            Next
            writer.WriteStartElement("EngineerFigNo")
            writer.WriteEndElement()

            writer.WriteStartElement("ParentScrap")
            writer.WriteString("0.000")
            writer.WriteEndElement()

            writer.WriteEndElement() 'Parent END
            ' SubPart2 returns one collection per child, read by the keys EvvovoObjectId and
            ' Number.
            Dim subList As Collection = mypart.SubPart2("")
            For i = 1 To subList.Count
                Dim subTemp As Collection = subList(i)
                writer.WriteStartElement("Component")

                ' Numbering comes from the loop position. For example, the third child gets
                ' OpComponentId 3, SortSeq 30, OptionsId 3 and RemarkId 3.
                writer.WriteStartElement("OpComponentId")
                writer.WriteString(i)
                writer.WriteEndElement()

                writer.WriteStartElement("BomId")
                writer.WriteString("1")
                writer.WriteEndElement()

                ' SortSeq steps by 10: 10, 20, 30 and so on.
                writer.WriteStartElement("SortSeq")
                writer.WriteString(i * 10)
                writer.WriteEndElement()

                writer.WriteStartElement("OpSeq")
                writer.WriteString("0000")
                writer.WriteEndElement()

                writer.WriteStartElement("InvCode")
                writer.WriteString(subTemp("EvvovoObjectId"))
                writer.WriteEndElement()

                For ii = 1 To 10
                    writer.WriteStartElement("Free" & ii)
                    writer.WriteEndElement()
                Next

                writer.WriteStartElement("EngineerFigNo")
                writer.WriteEndElement()

                writer.WriteStartElement("EffBegDate")
                writer.WriteString("2000-01-01T00:00:00+08:00")
                writer.WriteEndElement()

                writer.WriteStartElement("EffEndDate")
                writer.WriteString("2099-12-31T00:00:00+08:00")
                writer.WriteEndElement()

                writer.WriteStartElement("FVFlag")
                writer.WriteString("1")
                writer.WriteEndElement()

                writer.WriteStartElement("BaseQtyN")
                ' The child quantity becomes the numerator, and the denominator is fixed at 1.
                writer.WriteString(subTemp("Number"))
                writer.WriteEndElement()

                writer.WriteStartElement("BaseQtyD")
                writer.WriteString("1")
                writer.WriteEndElement()

                writer.WriteStartElement("CompScrap")
                writer.WriteString("0")
                writer.WriteEndElement()

                writer.WriteStartElement("ByproductFlag")
                writer.WriteString("false")
                writer.WriteEndElement()

                writer.WriteStartElement("OptionsId")
                writer.WriteString(i)
                writer.WriteEndElement()

                writer.WriteStartElement("AuxUnitCode")
                writer.WriteEndElement()

                writer.WriteStartElement("ChangeRate")
                writer.WriteEndElement()

                writer.WriteStartElement("AuxBaseQtyN")
                writer.WriteEndElement()

                writer.WriteStartElement("ProductType")
                writer.WriteString("1")
                writer.WriteEndElement()


                ' Sixteen empty Define elements, numbered 22 to 37, close each Component.
                For ii = 22 To 37
                    writer.WriteStartElement("Define" & ii)
                    writer.WriteEndElement()
                Next

                writer.WriteEndElement() 'Component END

                ' ComponentOpt follows Component as a sibling inside Bom and is linked to it by
                ' the same OptionsId value i.
                writer.WriteStartElement("ComponentOpt")

                writer.WriteStartElement("OptionsId")
                writer.WriteString(i)
                writer.WriteEndElement()

                writer.WriteStartElement("Offset")
                writer.WriteString("0")
                writer.WriteEndElement()

                writer.WriteStartElement("WIPType")
                writer.WriteString("3")
                writer.WriteEndElement()

                writer.WriteStartElement("AccuCostFlag")
                writer.WriteString("true")
                writer.WriteEndElement()

                writer.WriteStartElement("DrawDeptCode")
                writer.WriteEndElement()

                writer.WriteStartElement("Whcode")
                writer.WriteString("11")
                writer.WriteEndElement()

                writer.WriteStartElement("OptionalFlag")
                writer.WriteString("false")
                writer.WriteEndElement()

                writer.WriteStartElement("MutexRule")
                writer.WriteString("2")
                writer.WriteEndElement()

                writer.WriteStartElement("PlanFactor")
                writer.WriteString("100")
                writer.WriteEndElement()

                writer.WriteEndElement() 'ComponentOpt END

                ' ComponentRmk links back to its component through OpComponentId i, while its own
                ' SortSeq is fixed.
                writer.WriteStartElement("ComponentRmk")

                writer.WriteStartElement("RemarkId")
                writer.WriteString(i)
                writer.WriteEndElement()

                writer.WriteStartElement("OpComponentId")
                writer.WriteString(i)
                writer.WriteEndElement()

                writer.WriteStartElement("SortSeq")
                writer.WriteString("100")
                writer.WriteEndElement()

                writer.WriteEndElement() 'ComponentRmk END
            Next
            writer.WriteEndElement() 'Bom END
            writer.WriteEndElement() 'ufinterface END

            ' Flush pushes buffered output before Finally closes the writer, which also happens
            ' when an exception is rethrown.
            writer.Flush()
        Catch ex As Exception

            Throw ex
        Finally
            If writer IsNot Nothing Then writer.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends the part's properties to pdm.xls and its single-level BOM to bom.xls under
    ''' WorkingPath. Each workbook is created with a header row on first use and extended without
    ''' headers afterwards.
    ''' </summary>
    Private Shared Sub IntegrateKing3(ByVal partId As String, ByVal partVer As Integer, ByVal filePath As String)
        Try

            ' WorkingPath is read again from the INI file and cut at Chr(0), and the folder is
            ' created if it is missing.
            Dim sPath As String = New String(" "c, 128)
            PDMDeclare.GetPrivateProfileString("Path", "WorkingPath", "", sPath, 128, My.Application.Info.DirectoryPath & "\PDMIntegrationConfig.ini")
            Dim filePath2 As String = Left$(sPath, InStr(sPath, Chr(0)) - 1)
            If Not My.Computer.FileSystem.DirectoryExists(filePath2) Then
                My.Computer.FileSystem.CreateDirectory(filePath2)
            End If

            ' The list view is only a container for rows here and is never shown.
            Dim listV As CustomListView = CreatePartListView(partId, partVer)

            'write to Excel
            If (My.Computer.FileSystem.FileExists(filePath2 & "\pdm.xls")) Then
                ' An existing workbook gets rows appended after its used range; a new one gets
                ' headers and then the rows.
                AddRecordExcel(filePath2 & "\pdm.xls", listV)
            Else
                GenerateExcel(filePath2 & "\pdm.xls", listV)
            End If

            ' The BOM rows come from parttopart for this part and version in the current view.
            listV = CreateBomListView(partId, partVer)
            If (My.Computer.FileSystem.FileExists(filePath2 & "\bom.xls")) Then
                AddRecordExcel(filePath2 & "\bom.xls", listV)
            Else
                GenerateExcel(filePath2 & "\bom.xls", listV)
            End If


        Catch ex As Exception

            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one row into IntegratedPdm for each part row and one into IntegratedBom for each BOM
    ''' row. Column names are taken from the list-view column keys, and the values are each row's
    ''' subitem texts.
    ''' </summary>
    Private Shared Sub IntegrateK3ToDB(ByVal partId As String, ByVal partVer As Integer)
        Try
            ' The list view is built only to carry the row values into the SQL text.
            Dim listV As CustomListView = CreatePartListView(partId, partVer)
            For i = 0 To listV.Items.Count - 1
                Dim strSql As String = ""
                Dim colName As String = ""
                Dim paraName As String = ""
                Dim colValue As String = ""
                strSql = "insert into IntegratedPdm("
                paraName = "values("
                ' Stopping at Count - 2 leaves out the trailing success column, which the list
                ' views never fill.
                For j = 0 To listV.Columns.Count - 2
                    colName = colName & listV.Columns(j).Name.ToString & ","
                    colValue = colValue & "'" & Replace(listV.Items(i).SubItems(j).Text.ToString, "'", "''") & "',"
                Next
                ' The status column is named sucess in the insert and always gets an empty string.
                ' For example, columns name and code with the row "Bolt" and "A'1" produce insert
                ' into IntegratedPdm(name,code,sucess)values('Bolt','A''1','').
                strSql = strSql & colName & "sucess)" & paraName & colValue & "'')"
                AccessDatabase.ExecuteNonQuery(strSql)
            Next

            ' BOM rows are inserted only after every part row has been written; a failure on any
            ' statement is rethrown and stops the remaining inserts.
            listV = CreateBomListView(partId, partVer)
            For i = 0 To listV.Items.Count - 1
                Dim strSql As String = ""
                Dim colName As String = ""
                Dim paraName As String = ""
                Dim colValue As String = ""
                strSql = "insert into IntegratedBom("
                paraName = "values("
                For j = 0 To listV.Columns.Count - 2
                    colName = colName & listV.Columns(j).Name.ToString & ","
                    colValue = colValue & "'" & Replace(listV.Items(i).SubItems(j).Text.ToString, "'", "''") & "',"
                Next
                strSql = strSql & colName & "sucess)" & paraName & colValue & "'')"
                AccessDatabase.ExecuteNonQuery(strSql)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Opens an existing workbook in a hidden Excel instance and appends the list rows below the
    ''' used range of sheet 1. It saves, closes and quits, and returns an empty string or the
    ''' exception message.
    ''' </summary>
    Private Shared Function AddRecordExcel(ByVal fileName As String, ByVal listView As CustomListView) As String
        Dim row As Integer
        Dim rowItem As Integer = 1
        Dim colItem As Integer = 1
        Dim xlsExcel As Excel.Application = New Excel.ApplicationClass()
        Dim xlsSheet As Excel._Worksheet
        xlsExcel.Visible = False
        ' AlertBeforeOverwriting is turned off so writing over existing cells raises no Excel
        ' prompt.
        xlsExcel.AlertBeforeOverwriting = False
        Dim workBook As Excel._Workbook = Nothing
        Try
            ' If the open fails, Excel is quit and released before the exception is rethrown, so
            ' no hidden instance is left running.
            workBook = xlsExcel.Workbooks.Open(fileName)
        Catch
            xlsExcel.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsExcel)
            Throw
        End Try
        xlsSheet = workBook.Sheets(1)
        Dim usedRowNumber As Integer
        ' UsedRange.Rows.Count assumes the data starts on row 1. For example, a header plus 4 rows
        ' gives 5, and new rows start on row 6.
        usedRowNumber = xlsSheet.UsedRange.Rows.Count
        row = usedRowNumber + 1

        Try
            Do While rowItem <= listView.Items.Count
                Do While colItem <= listView.Items(rowItem - 1).SubItems.Count
                    xlsSheet.Cells(row, colItem) = listView.Items(rowItem - 1).SubItems(colItem - 1).Text
                    colItem = colItem + 1
                Loop
                row = row + 1
                rowItem = rowItem + 1
                colItem = 1
            Loop
            ' ActiveWorkbook is the workbook just opened, because the hidden instance holds no
            ' other.
            xlsExcel.ActiveWorkbook.Save()
            Return ""
        Catch e As Exception
            Return e.Message
        Finally
            ' Close(True) saves again on close; Quit and ReleaseComObject then let the Excel
            ' process end once the references are collected.
            workBook.Close(True)
            xlsExcel.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsExcel)
            xlsSheet = Nothing
            xlsExcel = Nothing
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Creates a new workbook in a hidden Excel instance. It writes the column headers on row 1 and
    ''' the list rows from row 2, saves it as fileName and shuts Excel down, returning an empty
    ''' string or the exception message.
    ''' </summary>
    Private Shared Function GenerateExcel(ByVal fileName As String, ByVal listView As CustomListView) As String
        Dim row As Integer = 1
        Dim col As Integer = 1
        Dim xlsExcel As New Excel.Application
        Dim xlsSheet As Excel._Worksheet
        xlsExcel.Visible = False
        Dim xlsBooks As Excel.Workbooks
        xlsBooks = xlsExcel.Workbooks
        Dim xlsBook As Excel._Workbook
        xlsBook = xlsBooks.Add(Excel.XlWBATemplate.xlWBATWorksheet)
        Dim xlsSheets As Excel.Sheets
        xlsSheets = xlsBook.Worksheets
        xlsSheet = CType(xlsSheets(1), Excel._Worksheet)

        Try
            ' Headers come from the column texts, not from their keys.
            For col = 1 To listView.Columns.Count
                xlsSheet.Cells(1, col) = listView.Columns(col - 1).Text
            Next col
            Dim rowBegin As Integer
            rowBegin = 2
            col = 1
            Do While row <= listView.Items.Count
                Do While col <= listView.Items(row - 1).SubItems.Count
                    xlsSheet.Cells(rowBegin, col) = listView.Items(row - 1).SubItems(col - 1).Text
                    col = col + 1
                Loop
                rowBegin = rowBegin + 1
                row = row + 1
                col = 1
            Loop
            ' SaveAs runs inside the Try, so a save failure is returned as text and cleanup still
            ' runs.
            xlsSheet.SaveAs(fileName)
            Return ""
        Catch e As Exception
            Return e.Message
        Finally
            ' The window is closed and Excel quit before each COM object is released, and the
            ' release goes from sheet up to application.
            xlsExcel.ActiveWindow.Close()
            xlsExcel.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsSheets)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsBooks)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsExcel)
            xlsSheet = Nothing
            xlsSheets = Nothing
            xlsBook = Nothing
            xlsBooks = Nothing
            xlsExcel = Nothing
            GC.Collect()
        End Try
    End Function

    ''添加零件丢列结构
    ''基本列添加完成才能加其他属性
    Private Shared Function CreateBomListView(ByVal partId As String, ByVal partVer As Integer) As CustomListView
        ' Builds an unseen list view of the part's direct children for export. The column keys
        ' double as SQL column aliases, so each subitem is read by its column's Name.
        Dim listV As CustomListView = New CustomListView
        ' Column order matters: column 0 is filled from the item text and the final success column
        ' is left empty, so new columns belong between them.
        listV.Columns.Add("superEvvovoObjectId", ResourceComm.GetResourceInfo("C_parentpartID"))
        listV.Columns.Add("supernumber", ResourceComm.GetResourceInfo("C_parentpartqua"))
        listV.Columns.Add("subEvvovoObjectId", ResourceComm.GetResourceInfo("C_childpartID"))
        listV.Columns.Add("subnumber", ResourceComm.GetResourceInfo("C_childpartqua"))
        listV.Columns.Add("superver", ResourceComm.GetResourceInfo("C_FStatus"))
        listV.Columns.Add("effecttime", ResourceComm.GetResourceInfo("C_FTime"))
        listV.Columns.Add("success", ResourceComm.GetResourceInfo("C_succwhether"))

        Dim para As PDMObjects
        para = New PDMObjects()
        ' The parent quantity is a constant 1 and the effect time is the database server's
        ' getdate(). partVer and the view value are concatenated as numbers, and the id has its
        ' quotes doubled.
        para.Init("select superid,1 as supernumber,super.EvvovoObjectId as superEvvovoObjectId,subid," _
        + "sub.EvvovoObjectId as subEvvovoObjectId,number as subnumber,superver,getdate() as effecttime " _
        + "from parttopart pp ,pmaster super,pmaster sub " _
        + "where superid='" & Replace(partId, "'", "''") & "' and superver = " & partVer & " and viewtype=" & Define.g_View.CurViewValue & " and pp.superid = super.id and pp.subid = sub.id")

        With listV
            .Items.Clear()
            ' Reading starts on the first page, and rows are walked with MoveNext, stopping at EOF
            ' or after para.Count rows.
            para.CurPage = 1
            Dim i As Integer
            Dim j As Integer
            Dim sNodeName As String
            Dim lvItem As ListViewItem
            Dim lvSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem
            For i = 0 To para.Count - 1
                ' The parent's EvvovoObjectId becomes the item text and therefore column 0.
                lvItem = .Items.Add(Trim(para.GetValue("superEvvovoObjectId").ToString))
                ' Columns 1 through Count - 2 are filled by key, with DBNull written as an empty
                ' string.
                For j = 1 To .Columns.Count - 2
                    sNodeName = .Columns(j).Name
                    lvSubItem = lvItem.SubItems.Add(CStr(IIf(IsDBNull(para.GetValue(sNodeName)), "", _
                                                Trim(CStr(para.GetValue(sNodeName))))))
                Next j
                para.MoveNext()
                If para.EOF Then Exit For
            Next i

        End With
        CreateBomListView = listV
    End Function

    ''添加零件丢列结构
    ''基本列添加完成才能加其他属性
    Private Shared Function CreatePartListView(ByVal partId As String, ByVal partVer As Integer) As CustomListView
        ' Builds an unseen list view of one part version. Its columns are the partrevision
        ' properties in Define.g_GetPartProp, except id, followed by success. Some fields are
        ' formatted for display before export.
        Dim listV As CustomListView = New CustomListView
        listV.Columns.Clear()

        Dim clsProp As ClassProperty

        ' Column order follows g_GetPartProp, so changing that collection changes the export
        ' column order.
        For Each clsProp In Define.g_GetPartProp
            If clsProp.ClsId = "partrevision" AndAlso clsProp.Name <> "id" Then
                listV.Columns.Add(clsProp.Name, clsProp.PdmAlias)
            End If
        Next
        ' The success column is always last and is never filled, which the Count - 2 loop bounds
        ' rely on.
        listV.Columns.Add("success", ResourceComm.GetResourceInfo("C_succwhether"))

        Dim para As PDMObjects
        para = New PDMObjects()
        ' partVer is concatenated as a number and partId has its quotes doubled.
        para.Init("select * from partrevision ,pmaster where partrevision.id =pmaster.id and PartRevision.id='" & Replace(partId, "'", "''") & "' and PartRevision.version= " & partVer)

        With listV
            .Items.Clear()
            para.CurPage = 1
            Dim i As Integer
            Dim j As Integer
            Dim sNodeName As String
            Dim lvItem As ListViewItem
            Dim lvSubItem As System.Windows.Forms.ListViewItem.ListViewSubItem
            Dim strtmp As String
            For i = 0 To para.Count - 1
                ' Item text is the part's EvvovoObjectId, so column 0 shows that value whatever
                ' property heads it.
                lvItem = .Items.Add(Trim(para.GetValue("partrevision.EvvovoObjectId").ToString))
                For j = 1 To .Columns.Count - 2
                    sNodeName = .Columns(j).Name
                    ' Creation time is reformatted as year-month-day hours:minutes:seconds; a
                    ' DBNull becomes a single space before formatting.
                    If sNodeName = "createtime" Then
                        lvSubItem = lvItem.SubItems.Add(VB6.Format(Trim(CStr(IIf(IsDBNull(para.GetValue(sNodeName)), " ", _
                                           para.GetValue(sNodeName)))), "YYYY-MM-dd HH:mm:ss"))


                    ElseIf LCase(sNodeName) = "creater" Or LCase(sNodeName) = "holder" Then

                        ' For creater and holder, a non-empty id becomes "id(name)" using the
                        ' person lookup. DBNull.ToString gives an empty string, so missing values
                        ' fall to the empty branch.
                        If Trim(para.GetValue(sNodeName).ToString) <> "" Then
                            lvSubItem = lvItem.SubItems.Add(Trim(para.GetValue(sNodeName).ToString) & "(" + Define.g_Person.GetPsnName((Trim(para.GetValue(sNodeName).ToString))) + ")")
                        Else
                            lvSubItem = lvItem.SubItems.Add("")
                        End If
                    ElseIf Trim(sNodeName) = "status" Then
                        strtmp = IIf(IsDBNull(para.GetValue(sNodeName)), " ", _
                                                    Trim(para.GetValue(sNodeName).ToString))
                        ' Status codes "1" and "0" both map to the same localized effective text,
                        ' "2" to checked out and "16" to disused; any other value is shown as
                        ' read.
                        If strtmp = "1" Then
                            strtmp = ResourceComm.GetResourceInfo("M_effect")
                        ElseIf strtmp = "0" Then
                            strtmp = ResourceComm.GetResourceInfo("M_effect")
                        ElseIf strtmp = "2" Then
                            strtmp = ResourceComm.GetResourceInfo("C_checkout")
                        ElseIf strtmp = "16" Then
                            strtmp = ResourceComm.GetResourceInfo("C_disuse")
                        End If
                        lvSubItem = lvItem.SubItems.Add(strtmp)
                    ElseIf Trim(sNodeName) = "name" Then
                        ' Name and type are read by their partrevision-qualified names so the
                        ' value comes from that table in the join.
                        lvSubItem = lvItem.SubItems.Add(CStr(IIf(IsDBNull(para.GetValue("partrevision.name")), "", _
                                               Trim(para.GetValue("partrevision.name").ToString))))
                    ElseIf Trim(sNodeName) = "type" Then
                        lvSubItem = lvItem.SubItems.Add(CStr(IIf(IsDBNull(para.GetValue("partrevision.type")), "", _
                                               Trim(para.GetValue("partrevision.type").ToString))))
                    Else
                        lvSubItem = lvItem.SubItems.Add(CStr(IIf(IsDBNull(para.GetValue(sNodeName)), "", _
                                            Trim(para.GetValue(sNodeName).ToString))))
                    End If


                Next j
                para.MoveNext()
                If para.EOF Then Exit For
            Next i

        End With
        CreatePartListView = listV
    End Function

    ''' <summary>
    ''' Sends a logout notice for the current user and host, tagged with the login tool's enum name.
    ''' The message is encrypted and sent to the application server without waiting, and the send
    ''' result is returned; any exception returns False.
    ''' </summary>
    Public Shared Function UnLogin(ByVal loginTool As Evvovo.FenmeNo.Common.Declare.PDMGlobal.LoginType) As Boolean
        Dim message As String
        Dim str As String
        Try
            ' The message is built from the current user, the host and loginTool.ToString(),
            ' joined by the literal markers in the code, before encryption.
            str = "@@##" & Define.g_PdmSystem.CurUser & "$" & Define.g_PdmSystem.Host & "!@#$" & loginTool.ToString()
            message = StringCryptography.EncryptString(str)

            ' SendMessageNoWait does not wait for a reply, so True only reflects what the send
            ' call returned.
            UnLogin = SocketCommFunc.SendMessageNoWait(Define.g_PdmSystem.AppServer, 11001, message)

        Catch ex As Exception

            UnLogin = False
        End Try
    End Function

    ''' <summary>
    ''' 在设置属性值时控件随之改变显示的信息;
    ''' </summary>
    ''' <param name="TargetControls">需要创建的控件所属的容器</param>
    ''' <param name="CtlContainer">TargetControls的容器,若无则为nothing,例如需要在父容器的子容器(groupBox)中创建新的control</param>
    ''' <param name="CtlTxt">新创建的控件名</param>
    ''' <param name="CtlName">新创建的控件名,创建后, ctlComponent的name就变成CtlName了</param>
    ''' <param name="CtlType">创建的控件类型,都需要设置这个参数, 如 控件类型</param>
    ''' <param name="CtlSize">创建的控件大小, new<System.Drawing.SystemDrawing.SIZE(140,16)</param>
    ''' <returns></returns>
    Public Shared Function CreateNewControls(ByVal TargetControls As System.Windows.Forms.Control, _
        ByVal CtlContainer As System.Windows.Forms.Control, _
        ByVal CtlTxt As String, _
        ByVal CtlName As String, _
        ByVal CtlType As System.Type, _
        ByVal CtlSize As System.Drawing.Size) As System.Windows.Forms.Control
        ' Creates a control of CtlType by reflection, names it, sizes it and adds it to
        ' TargetControls, optionally moving it into CtlContainer. Check boxes and date pickers get
        ' extra setup. If creation fails, a message box is shown and Nothing is returned.
        Try
            Dim ctlComponent As System.Windows.Forms.Control
            ' CreateInstance needs a public parameterless constructor, and the cast throws if the
            ' type does not derive from Control; both failures end in the Catch.
            ctlComponent = CType(Activator.CreateInstance(CtlType), System.Windows.Forms.Control)
            ctlComponent.Name = CtlName
            ctlComponent.Text = CtlTxt
            ctlComponent.Size = CtlSize

            ' The control is added to TargetControls first. Setting Parent afterwards moves it
            ' into CtlContainer, removing it from TargetControls.
            TargetControls.Controls.Add(ctlComponent)
            If CtlContainer IsNot Nothing Then ctlComponent.Parent = CtlContainer

            ' Check boxes size themselves to their text, with the box drawn to the right of the
            ' label.
            If TypeOf ctlComponent Is CheckBox Then
                CType(ctlComponent, CheckBox).AutoSize = True '真的是自动查，不会自己去定尺寸，需要将控件属性的自动缩放值为TRUE
                CType(ctlComponent, CheckBox).CheckAlign = System.Drawing.ContentAlignment.MiddleRight
            ElseIf TypeOf ctlComponent Is DateTimePicker Then

                ' Date pickers start disabled and show the localized custom format.
                ctlComponent.Enabled = False
                CType(ctlComponent, DateTimePicker).CustomFormat = ResourceComm.GetResourceInfo("C_datetime")
                CType(ctlComponent, DateTimePicker).Format = DateTimePickerFormat.Custom
            End If

            Return ctlComponent
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' Sends the same kind of encrypted, no-wait message as UnLogin, adding the database name and
    ''' any payload text. There is no exception handling, so failures reach the caller.
    ''' </summary>
    Public Shared Sub SendOnlineMessage(ByVal s As Object)
        Dim message As String
        message = StringCryptography.EncryptString("****" & Define.g_PdmSystem.CurUser & "$" & Define.g_PdmSystem.Host & "|" & Define.g_PdmSystem.DbName & "!@#$" & s.ToString)
        SocketCommFunc.SendMessageNoWait(Define.g_PdmSystem.AppServer, 11001, message)

    End Sub
#Region "树"

    ''' <summary>
    ''' 遍历文件夹,只遍历单一的层;
    ''' </summary>
    ''' <param name="nodeX"></param>
    ''' <param name="folderId"></param>
    ''' <param name="folderType"></param>
    ''' <param name="ImageList1"></param>
    ''' <remarks>仅返回下一层的内容</remarks>
    Public Shared Sub LoopFolderSingleLevel(ByVal nodeX As TreeNode, _
            ByVal folderId As Integer, ByVal folderType As Integer, _
            Optional ByVal ImageList1 As ImageList = Nothing)

        ' Fills nodeX with the direct subfolders of folderId that the user may see. Each node's
        ' key is "folder_" plus the id, and its Tag is the folder's fourth field. A folder with
        ' subfolders gets one empty child so the tree shows an expander.
        Dim i As Integer
        Dim objList As Collection
        Dim strItem(3) As String
        Dim curNode As TreeNode

        Dim pdmFolder As New PDMFolder()
        Dim hasView As Boolean = False

        ' Existing children, including any placeholder, are cleared before loading.
        nodeX.Nodes.Clear()
        pdmFolder.FolderType = folderType

        ' Each item is a String array: id, display text, a type flag where "0" means an ordinary
        ' folder, and a tag.
        objList = pdmFolder.GetSubFolder(folderId)
        For i = 1 To objList.Count
            strItem = objList.Item(i)
            ' IsManager bypasses the right check; otherwise IsHasViewRight allows a folder if it
            ' or any folder beneath it carries view rights.
            If IsHasViewRight(CInt(strItem(0))) Or IsManager Then
                If ImageList1 Is Nothing Then
                    ' Without an image list the node gets no image keys; with one, ordinary
                    ' folders use fclose and fopen, and others use ProductFolder.
                    curNode = nodeX.Nodes.Add("folder_" & strItem(0), strItem(1))
                Else
                    If strItem(2) = "0" Then
                        curNode = nodeX.Nodes.Add("folder_" & strItem(0), strItem(1), _
                                "fclose", "fopen")
                    Else
                        curNode = nodeX.Nodes.Add("folder_" & strItem(0), strItem(1), _
                                "ProductFolder", "ProductFolder")
                    End If
                End If
                curNode.Tag = CStr(strItem(3))
                ' One extra GetSubFolder call per child decides whether an expander is needed, so
                ' n children cost n + 1 folder queries.
                If pdmFolder.GetSubFolder(CInt(strItem(0))).Count > 0 Then
                    If ImageList1 Is Nothing Then
                        ' The placeholder has no key or text; the code that expands the node is
                        ' expected to replace it by calling this method again.
                        curNode.Nodes.Add("")
                    Else
                        With curNode.Nodes.Add("")
                            .ImageKey = "fclose"
                            .SelectedImageKey = "fopen"
                        End With
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 遍历文件夹;
    ''' </summary>
    ''' <param name="superNode"></param>
    ''' <param name="folderId"></param>
    ''' <param name="folderType"></param>
    ''' <param name="ImageList1"></param>
    ''' <remarks>statusSign将来可用于阴止某些目录的展开仅返回下一层的内容</remarks>
    Public Shared Sub LoopFolder(ByVal superNode As TreeNode, _
            ByVal folderId As Integer, ByVal folderType As Integer, _
            Optional ByVal ImageList1 As ImageList = Nothing)

        ' Builds the whole visible subtree under superNode from the full paths returned by
        ' GetFullLeafPath. Folders shared by several paths are created only once, through a
        ' SortedList keyed by folder id.
        Dim node As TreeNode

        Try
            ' All children are removed first, so the tree is rebuilt from scratch on every call.
            superNode.Nodes.Clear()

            ' The map is seeded with superNode so that the first level of every path can find its
            ' parent.
            Dim nodesS As New SortedList(Of String, TreeNode)

            Dim folder As New PDMFolder
            ' Mid from position 8 drops the seven-character "folder_" prefix. For example,
            ' "folder_42" gives "42".
            Dim superFolderId As String = Mid(superNode.Name, 8)
            nodesS.Add(superFolderId, superNode)

            ' Each returned string holds four "@@@@"-separated parts (ids, texts, type flags,
            ' tags), each a "*#$&"-separated list with one entry per level from the top folder
            ' down.
            Dim leafPaths As List(Of String) = folder.GetFullLeafPath(Define.g_PdmSystem.CurUser, superFolderId)

            Dim folderInfo As String
            Dim useChild() As String
            Dim folderNodes() As String
            Dim folderIcons() As String
            Dim folderTags() As String


            For Each folderInfo In leafPaths
                Dim pathParts() As String
                ' All four lists must have the same length, or indexing them in the loop below
                ' throws and ends in the message box.
                pathParts = Split(folderInfo, "@@@@")
                folderNodes = Split(pathParts(0), "*#$&")
                folderIcons = Split(pathParts(1), "*#$&")

                useChild = Split(pathParts(2), "*#$&")
                folderTags = Split(pathParts(3), "*#$&")
                Dim i As Integer
                For i = 0 To UBound(folderNodes)
                    ' An id already in the map is skipped, so shared ancestors are not duplicated.
                    ' Every path must start with superFolderId, because a new id at position 0
                    ' would look up its parent at index -1.
                    If Not nodesS.ContainsKey(folderNodes(i)) Then '不存在相同的键值
                        ' The second part supplies the node text. Ordinary folders use image
                        ' indexes 8 and 7, and others use 11.
                        If useChild(i) = "0" Then
                            ' Each new node hangs under the node for the previous id in the same
                            ' path, which must already exist in the map.
                            node = nodesS(folderNodes(i - 1)).Nodes.Add("folder_" & folderNodes(i), folderIcons(i), 8, 7)
                        Else
                            node = nodesS(folderNodes(i - 1)).Nodes.Add("folder_" & folderNodes(i), folderIcons(i), 11, 11)
                        End If
                        ' A tag of "0" means no tag, and the node's Tag stays Nothing.
                        If folderTags(i) <> "0" Then
                            node.Tag = folderTags(i)
                        End If
                        nodesS.Add(folderNodes(i), node)
                    End If
                Next i
            Next

            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

    End Sub

#End Region

#Region "类属性权限"

    ''' <summary>
    ''' Returns True if the user is sa (in any case) or if the first colRight entry for folderId
    ''' contains every bit of intRight. A folder with no entry gets False, and colRight must be
    ''' loaded first.
    ''' </summary>
    Public Shared Function IsHasRight(ByVal folderId As Integer, _
            ByVal intRight As Integer) As Boolean
        Dim i As Integer
        Dim right() As String = New String(2) {}

        If LCase$(Define.g_PdmSystem.CurUser) = "sa" Then
            IsHasRight = True : Exit Function
        End If
        IsHasRight = False

        ' Each colRight item is a String array holding the folder id and the rights mask as text;
        ' only the first entry for a folder is checked.
        For i = 1 To colRight.Count
            right = colRight.Item(i)
            If folderId = CInt(right(0)) Then
                ' All requested bits must be present. For example, with a mask of 135, asking for
                ' 4 or 6 gives True, while asking for 8 gives 135 And 8 = 0 and therefore False.
                If (intRight And CInt(right(1))) = intRight Then
                    IsHasRight = True
                    Exit Function
                Else
                    IsHasRight = False : Exit Function
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Grants view if the user is sa or the folder's first colRight entry has the 128 bit set.
    ''' Otherwise it recurses into subfolders and grants view if any folder beneath is viewable, so
    ''' users can navigate down to folders they may see.
    ''' </summary>
    Public Shared Function IsHasViewRight(ByVal folderId As Integer) As Boolean
        Dim i As Integer
        Dim right() As String = New String(2) {}
        Dim pdmFolder As New PDMFolder
        Dim subFolder As Collection
        Dim strItem() As String

        If LCase$(Define.g_PdmSystem.CurUser) = "sa" Then
            IsHasViewRight = True : Exit Function
        End If
        IsHasViewRight = False
        For i = 1 To colRight.Count
            right = colRight.Item(i)
            If folderId = CInt(right(0)) Then
                ' Only bit 128 is tested. For example, a mask of 130 passes and a mask of 2 does
                ' not.
                If (128 And CInt(right(1))) = 128 Then
                    IsHasViewRight = True
                    Exit Function
                Else
                    ' A matching entry without the bit stops the scan but still allows the
                    ' subfolder search below.
                    IsHasViewRight = False : Exit For
                End If
            End If
        Next

        If IsHasViewRight Then Exit Function

        '子文件夹递归查看权限
        subFolder = pdmFolder.GetSubFolder(folderId)
        ' Each recursion level runs a folder query, so deep trees without granted rights cost one
        ' query per folder visited.
        If subFolder.Count > 0 Then
            For Each strItem In subFolder
                ' The search stops at the first viewable descendant. For example, folder 3 with
                ' mask 0 and a child 7 with mask 128 is visible.
                IsHasViewRight = IsHasViewRight(CInt(strItem(0)))
                If IsHasViewRight Then Exit Function
            Next
        Else
            IsHasViewRight = False
        End If
    End Function
#End Region
    Public Shared Sub OpenMdiChild(ByVal frm As System.Windows.Forms.Form, ByVal mdiParent As Form)
        frm.MdiParent = mdiParent
        frm.Show()
        ' The window is maximized after Show, once it is attached to the MDI parent.
        frm.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Uses the caller's dialog and requires the file to exist. Cancel returns an empty string; any
    ''' other result returns the chosen path.
    ''' </summary>
    Public Shared Function OpenFile(ByVal openFileDialog As System.Windows.Forms.OpenFileDialog, ByVal title As String, ByVal filter As String, Optional ByVal fileName As String = "") As String
        With openFileDialog
            .Title = title
            .Filter = filter
            .FileName = fileName
            .CheckFileExists = True
            ' Only Cancel is treated as no selection.
            If .ShowDialog = System.Windows.Forms.DialogResult.Cancel Then
                Return ""
            Else
                Return .FileName
            End If
        End With
    End Function

    ''' <summary>
    ''' 显示选择文件对话框，供用户选择一个文件，并返回文件路径
    ''' </summary>
    ''' <param name="title">对话框标题</param>
    ''' <param name="filter">文件类型限制</param>
    ''' <param name="fileName">打开该对话框时，默认选择的文件名</param>
    ''' <returns></returns>
    Public Shared Function OpenFile(ByVal title As String, ByVal filter As String, _
                                    ByVal fileName As String) As String
        ' Same as the other OpenFile overload but with a new dialog that also checks the path
        ' exists.
        Dim opf As New OpenFileDialog
        With opf
            .CheckFileExists = True
            .CheckPathExists = True
            .Title = title
            .Filter = filter
            .FileName = fileName
            If opf.ShowDialog = DialogResult.Cancel Then
                Return ""
            Else
                Return .FileName
            End If
        End With
    End Function

    ''' <summary>
    ''' Returns every selected path, or an array holding one empty string on cancel, never an empty
    ''' array. Callers must check element 0 rather than the length.
    ''' </summary>
    Public Shared Function MultiOpenFile(ByVal title As String, ByVal filter As String) As String()
        Dim opf As New OpenFileDialog
        With opf
            .Title = title
            .Filter = filter
            .FileName = ""
            .Multiselect = True
            If .ShowDialog = DialogResult.OK Then
                MultiOpenFile = .FileNames
            Else
                MultiOpenFile = New String() {""}
            End If
        End With
        opf.Dispose()
    End Function
    Public Shared Function GetReadOnlyBackColor() As Drawing.Color
        ' The OLE color value is converted with ColorTranslator.FromOle on every call; nothing is
        ' cached.
        GetReadOnlyBackColor = ColorTranslator.FromOle(&H8000000F) '背景底色
    End Function

    ''' <summary>
    ''' Asks the user for a printer, then prints the whole file through a hidden Word instance on
    ''' that printer. Nothing is printed if the dialog is cancelled.
    ''' </summary>
    Public Shared Sub PrintDoc(ByVal file As String)
        Dim printDialog As New PrintDialog
        With printDialog
            ' Page range and selection options are disabled, so only the printer choice from the
            ' dialog is used.
            .AllowCurrentPage = False
            .AllowSelection = False
            .AllowSomePages = False
            If .ShowDialog = DialogResult.OK Then
                Dim wdApp As New Word.Application
                wdApp.Visible = False
                wdApp.DisplayAlerts = Word.WdAlertLevel.wdAlertsNone

                Dim wdDoc As Word.Document
                wdDoc = wdApp.Documents.Open(file)
                ' FilePrintSetup switches Word to the chosen printer, and DoNotSetAsSysDefault
                ' keeps the system default printer unchanged.
                wdApp.WordBasic.FilePrintSetup(Printer:=printDialog.PrinterSettings.PrinterName, DoNotSetAsSysDefault:=1)
                wdApp.PrintOut()
                ' The document closes without saving before Word quits, so nothing remains to be
                ' prompted for on quit.
                wdDoc.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                wdDoc = Nothing
                wdApp.Quit(Word.WdSaveOptions.wdPromptToSaveChanges)
                wdApp = Nothing
            End If
        End With
    End Sub

    Public Shared Sub PrintXls(ByVal file As String)
        Dim excelApp As New Excel.Application
        Dim xlsbook As Excel.Workbook
        Try
            excelApp.Visible = False
            excelApp.DisplayAlerts = False
            xlsbook = excelApp.Workbooks.Open(file)
            ' Opens Excel's own print dialog, which blocks until the user closes it; the workbook
            ' is then closed without saving.
            excelApp.Application.Dialogs(Excel.XlBuiltInDialog.xlDialogPrint).Show()
            xlsbook.Close(Excel.XlSaveAction.xlDoNotSaveChanges)
            xlsbook = Nothing
        Finally
            ' Excel is quit in Finally, so the hidden instance ends even if opening or printing
            ' throws.
            excelApp.Quit()
            excelApp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True unless the download security check is enabled and a registry status string says
    ''' otherwise. The first character of the string is a digit giving the position of the character
    ''' that decides; "0" there denies the download.
    ''' </summary>
    Public Shared Function DocAllowDownload() As Boolean
        Dim returnValue = True
        ' Only the exact setting "1" enables the check; any other value allows the download at
        ' once.
        If Define.LocalDocDownloadSecurityCheck = "1" Then
            Dim StrStatus As String, rmStatus As String
            ' The value is read from HKEY_LOCAL_MACHINE with a default of "10" when the value is
            ' missing. A missing key makes GetValue return Nothing, which CStr turns into an empty
            ' string.
            StrStatus = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\DrariLio", "DriverStatus", "10"))

            ' An empty status, including a missing key, denies the download.
            If StrStatus = "" Then
                returnValue = False
            Else
                ' The first character is the offset. For example, "10" gives offset 1 and reads
                ' "0", so the default denies, while "213" gives offset 2 and reads "3", which
                ' allows.
                rmStatus = StrStatus.Substring(0, 1)
                ' A non-digit first character makes CInt throw, and an offset past the end makes
                ' Substring throw; neither is caught here.
                StrStatus = StrStatus.Substring(CInt(rmStatus), 1)

                If StrStatus = "0" Then
                    returnValue = False
                Else
                    returnValue = True
                End If
            End If
        End If
        Return returnValue
    End Function
End Class
