' Loads the FenmeNoFileType table into an in-memory array of pdmfileType records and answers
' extension, id and creating-program lookups from that array. While loading, each program name is
' resolved to a directory read from the current user's registry. The pdmfileext column holds a
' comma-separated extension list, so every extension search normalizes commas, splits the list and
' compares each item case-insensitively. The document-type query, the viewer-name list and the
' Create, Update and Delete edits go to the database directly. Create, Update and Delete return an
' empty string on success and an error text otherwise.
Imports Evvovo.FenmeNo.DEL.Common
Imports Microsoft.Win32
Imports Evvovo.FenmeNo.Common.Declare

''' <summary>
''' Keeps every row of FenmeNoFileType in m_colFileType, and all lookups search that cache.
''' InitFileType must run first, because UBound on a Nothing array throws. Create, Update and Delete
''' change only the table, so the cache keeps old entries until InitFileType runs again.
''' </summary>
Public Class FileType
    Private Const moduleName As String = "Class.FenmeNoFileType"
    Private Const defDB As String = "FenmeNoFileType"

    ''' <summary>
    ''' Holds one entry per table row, in query order, after InitFileType. An empty table still
    ''' leaves a single default entry (see the Else branch below).
    ''' </summary>
    Private m_colFileType() As PDMGlobal.pdmfileType

    '文件类型
    Public ReadOnly Property ColFileType() As PDMGlobal.pdmfileType()
        Get
            Return m_colFileType
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the whole read finishes. On any exception it closes the reader, shows
    ''' a message box and returns the default False, leaving the array as far as it got.
    ''' </summary>
    Public Function InitFileType() As Boolean
        Dim reader As Data.BaseDataReader = Nothing
        Try
            Dim sSql As String
            Dim fileType As PDMGlobal.pdmfileType
            Dim i As Integer
            sSql = "select * from FenmeNoFileType "

            reader = New Data.BaseDataReader(sSql)

            If reader.HasRows Then
                While reader.Read()
                    ' Grows the array by one slot per row. Because i restarts at 0, a repeated
                    ' call shrinks the array back to the new row count, so rows removed since the
                    ' last load drop out of the cache.
                    ReDim Preserve m_colFileType(i)
                    fileType.fileId = Trim(reader("pdmfileid").ToString())
                    fileType.fileExt = Trim(reader("pdmfileext").ToString())

                    fileType.createSoft = Trim(reader("pdmcreatesoft").ToString())
                    ' A pdmattach value of 1 sets isAttach; any other value clears it.
                    fileType.isAttach = IIf(Trim(reader("pdmattach").ToString()) = 1, True, False)
                    fileType.viewOcx = Trim(IIf(IsDBNull(reader("pdmviewocx")), "", reader("pdmviewocx")).ToString())
                    fileType.viewSoft = Trim(IIf(IsDBNull(reader("pdmviewsoft")), "", reader("pdmviewsoft")).ToString())

                    fileType.attachView = Trim(IIf(IsDBNull(reader("pdmattachview")), "", reader("pdmattachview")).ToString())
                    ' viewocxAtt is filled from the pdmremark column, which Create and Update
                    ' write from their viewocxDrw argument. The same column names the plug-in
                    ' viewer whose directory is looked up below.
                    fileType.viewocxAtt = Trim(IIf(IsDBNull(reader("pdmremark")), "", reader("pdmremark")).ToString()) '2007.5.25

                    fileType.fileIco = Trim(IIf(IsDBNull(reader("pdmfileico")), "", reader("pdmfileico")).ToString()) '2007.5.31 图标

                    ' Each program name is a value name under the current user's viewSoft registry
                    ' key. GetValue returns the "" default when the value is missing but Nothing
                    ' when the key itself is absent, hence the Nothing checks.
                    fileType.createSoftDir = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\viewSoft\", Trim(reader("pdmcreatesoft").ToString()), "")
                    If fileType.createSoftDir Is Nothing Then
                        fileType.createSoftDir = ""
                    End If
                    ' The registry is read only for a non-blank viewer name, so a row with no
                    ' viewer gets an empty directory without a lookup.
                    If (fileType.viewSoft <> "") Then
                        fileType.viewSoftDir = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\viewSoft\", Trim(reader("pdmviewsoft").ToString()), "")
                        If fileType.viewSoftDir Is Nothing Then
                            fileType.viewSoftDir = ""
                        End If
                    Else
                        fileType.viewSoftDir = ""
                    End If
                    If (fileType.viewocxAtt <> "") Then
                        fileType.plugViewSoftDir = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM\viewSoft\", Trim(reader("pdmremark").ToString()), "")
                        If fileType.plugViewSoftDir Is Nothing Then
                            fileType.plugViewSoftDir = ""
                        End If
                    Else
                        fileType.plugViewSoftDir = ""
                    End If

                    m_colFileType(i) = fileType
                    i = i + 1
                End While
            Else
                ' An empty table still yields one default entry, so the UBound loops in the
                ' lookups run instead of failing on a Nothing array.
                ReDim m_colFileType(0)
            End If
            reader.Close()
            InitFileType = True
        Catch ex As Exception
            If reader IsNot Nothing Then reader.Close()
            MsgBox("初始化文件类型错误，错误原因：" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Returns every cached entry whose extension list contains fileExt, compared
    ''' case-insensitively. An entry is added once per matching item, so a list naming the same
    ''' extension twice adds it twice. No match gives an empty Collection.
    ''' </summary>
    Public Function GetFileTypeId(ByVal fileExt As String) As Collection
        Dim colResult As New Collection
        Dim fileTypeExt As String
        Dim arrExt() As String

        For i As Integer = 0 To UBound(m_colFileType)
            fileTypeExt = m_colFileType(i).fileExt
            ' Full-width commas are normalized so lists typed with either comma split the same
            ' way. Items are not trimmed, so "dwg, dxf" yields " dxf", which "dxf" does not match.
            fileTypeExt = Replace(fileTypeExt, "，", ",")
            arrExt = Split(fileTypeExt, ",")
            For j As Integer = 0 To UBound(arrExt)
                If (LCase(arrExt(j)) = LCase(fileExt)) Then
                    colResult.Add(m_colFileType(i))
                End If
            Next
        Next
        Return colResult
    End Function

    ''' <summary>
    ''' attr picks what fileExt is compared against: "ext" searches extension lists, "fileid" the
    ''' id, and "createsoft" the creating program. All comparisons ignore case and stop at the first
    ''' match. An unrecognized attr (that test is case-sensitive) or no match returns the function's
    ''' default value.
    ''' </summary>
    Public Function GetFileType(ByVal fileExt As String, ByVal attr As String) As PDMGlobal.pdmfileType
        Dim fileTypeExt As String
        Dim arrExt() As String
        Dim i As Integer

        If (attr = "ext") Then
            For i = 0 To UBound(m_colFileType)
                fileTypeExt = m_colFileType(i).fileExt
                fileTypeExt = Replace(fileTypeExt, "，", ",")
                arrExt = Split(fileTypeExt, ",")
                For j As Integer = 0 To UBound(arrExt)
                    If (LCase(arrExt(j)) = LCase(fileExt)) Then
                        GetFileType = m_colFileType(i)
                        Exit Function
                    End If
                Next
            Next
        ElseIf (attr = "fileid") Then
            For i = 0 To UBound(m_colFileType)
                ' ColFileType returns m_colFileType itself, so this indexes the same cache as the
                ' other branches.
                If (LCase(ColFileType(i).fileId) = LCase(fileExt)) Then
                    GetFileType = m_colFileType(i)
                    Exit For
                End If
            Next

        ElseIf (attr = "createsoft") Then
            For i = 0 To UBound(m_colFileType)
                If (LCase(ColFileType(i).createSoft) = LCase(fileExt)) Then
                    GetFileType = m_colFileType(i)
                    Exit For
                End If
            Next
        End If
    End Function

    '通过传入的扩展名找到相应的文件类型结构
    '由于几何软件打开的文件具有一个扩展名对应多个创建文件软件，所以通过文件名和软件名确定唯一文件类型，
    Public Function GetFileTypeBySoftAndExt(ByVal fileExt As String, ByVal createsoft As String) As PDMGlobal.pdmfileType
        Dim fileTypeExt As String
        Dim arrExt() As String
        Dim arrNewFt() As PDMGlobal.pdmfileType
        Dim i As Integer
        Dim j As Integer
        Dim ft As Integer
        ' An empty name, or one that ends in a dot, returns a new empty pdmfileType.
        If (fileExt = "") Then
            GetFileTypeBySoftAndExt = New PDMGlobal.pdmfileType
        Else
            ' For a name with a dot past the first character, only the text after the last dot is
            ' kept. "part.v1.CATPart" has its last dot at position 8 of 15, so Right takes 7
            ' characters, "CATPart". A leading dot as in ".dwg" has IndexOf 0, so ".dwg" is
            ' compared unchanged.
            If (fileExt.IndexOf(".") > 0) Then
                fileExt = Strings.Right(fileExt, Len(fileExt) - InStrRev(fileExt, "."))
            End If
            If (fileExt = "") Then
                GetFileTypeBySoftAndExt = New PDMGlobal.pdmfileType
                Exit Function
            Else
                ' Gathers, in cache order, every entry whose extension list holds the extension.
                For i = 0 To UBound(m_colFileType)
                    fileTypeExt = m_colFileType(i).fileExt
                    fileTypeExt = Replace(fileTypeExt, "，", ",")
                    arrExt = Split(fileTypeExt, ",")
                    For j = 0 To UBound(arrExt)

                        If (LCase(arrExt(j)) = LCase(fileExt)) Then
                            ReDim Preserve arrNewFt(ft)
                            arrNewFt(ft) = m_colFileType(i)
                            ft = ft + 1
                        End If
                    Next
                Next
                ' No match returns an empty record. A single match is returned whatever createsoft
                ' says.
                If (arrNewFt Is Nothing) Then
                    Return New PDMGlobal.pdmfileType
                Else
                    If (UBound(arrNewFt) = 0) Then
                        Return arrNewFt(0)
                    Else
                        ' With several matches, an empty createsoft takes the first one. Otherwise
                        ' the first match whose createSoft equals createsoft, ignoring case, wins,
                        ' falling back to the first match when none does.
                        If (createsoft = "") Then
                            Return arrNewFt(0)
                        Else
                            GetFileTypeBySoftAndExt = arrNewFt(0)
                            For i = 0 To UBound(arrNewFt)
                                If (LCase(arrNewFt(i).createSoft) = LCase(createsoft)) Then
                                    GetFileTypeBySoftAndExt = New PDMGlobal.pdmfileType
                                    GetFileTypeBySoftAndExt = arrNewFt(i)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Reads the filetype column of the row with the given oid and version from the table named by
    ''' ClassID. It returns the value trimmed, or "" when no row matches or the value is NULL,
    ''' reading only the first row. There is no handler, so query errors reach the caller.
    ''' </summary>
    Public Function GetFileTypeId(ByVal ClassID As String, ByVal docID As String, ByVal docVer As String) As String
        Dim sSql As String  'create sql
        Dim reader As Data.BaseDataReader    '记录对象

        ' Single quotes in the ids are doubled to keep them inside the SQL literals. ClassID is
        ' bracketed because it is spliced in as an identifier.
        sSql = "select filetype from " & QuoteTableName(ClassID) & " where oid='" & Replace(docID, "'", "''") & "' and version='" & Replace(docVer, "'", "''") & "'"
        reader = New Data.BaseDataReader(sSql)

        GetFileTypeId = ""
        If (reader.Read()) Then
            If Not IsDBNull(reader("fileType")) Then GetFileTypeId = Trim(reader("fileType").ToString())
        End If
        reader.Close()
    End Function

    ''' <summary>
    ''' Brackets each dot-separated part and doubles any closing bracket inside it, so "dbo.Doc]A"
    ''' becomes "[dbo].[Doc]]A]". A dot inside one part's name is treated as a separator.
    ''' </summary>
    Private Shared Function QuoteTableName(ByVal name As String) As String
        Dim parts() As String = Split(name, ".")
        For k As Integer = 0 To UBound(parts)
            parts(k) = "[" & Replace(parts(k), "]", "]]") & "]"
        Next
        Return Join(parts, ".")
    End Function

    '取得文件类型中的视看软件列表。
    '日期：2007.3.24
    Public Function GetFileViewSoft() As Collection
        Dim sSql As String  'create sql
        Dim reader As Data.BaseDataReader
        Dim createSoft As String

        ' Each name is added as its own key, so Contains removes duplicates across all three
        ' queries. Collection keys ignore case, so names differing only in case keep the first
        ' spelling seen: creating programs first, then viewers, then pdmremark plug-in viewers.
        Dim col As New Collection
        Dim tmp As String = "" 'for temp
        sSql = "select distinct pdmcreatesoft from FenmeNoFileType where pdmcreatesoft <>''"

        reader = New Data.BaseDataReader(sSql)
        While reader.Read
            tmp = Trim(reader.Item(0))
            If (col.Contains(tmp) = False) Then
                col.Add(tmp, tmp)
            End If
        End While
        reader.Close()

        sSql = "select distinct pdmviewsoft from FenmeNoFileType where pdmviewsoft <>''"
        reader = New Data.BaseDataReader(sSql)
        While reader.Read
            tmp = Trim(reader.Item(0))
            If (col.Contains(tmp) = False) Then
                col.Add(tmp, tmp)
            End If
        End While
        reader.Close()

        sSql = "select distinct pdmremark from FenmeNoFileType where pdmremark <>''"
        reader = New Data.BaseDataReader(sSql)
        While reader.Read
            tmp = Trim(reader.Item(0))
            If (col.Contains(tmp) = False) Then
                col.Add(tmp, tmp)
            End If
        End While
        reader.Close()

        GetFileViewSoft = col
    End Function

    '修改文件类型
    Public Function Update(ByVal fileId As String, ByVal viewocx As String, ByVal viewocxDrw As String, ByVal viewSoft As String, ByVal isDrw As Integer, ByVal viewIco As String) As String
        Dim sSql As String  'create sql
        Try
            ' pdmattach is written from isDrw as a bare number, while the extension and creating
            ' program are left unchanged.
            sSql = "update FenmeNoFileType set pdmattach=" & isDrw & ",pdmviewsoft='" & Replace(viewSoft, "'", "''") & "',pdmviewocx='" & Replace(viewocx, "'", "''") & "',pdmremark='" & Replace(viewocxDrw, "'", "''") & "',pdmfileico='" & Replace(viewIco, "'", "''") & "' where pdmfileid='" & Replace(fileId, "'", "''") & "'"

            AccessDatabase.ExecuteNonQuery(sSql)
            Update = ""
        Catch ex As Exception
            Update = "修改文件类型错误，错误原因：" & ex.Message
        End Try
    End Function
    Public Function Update(ByVal fileId As String, ByVal viewocx As String, ByVal viewocxDrw As String, ByVal viewSoft As String, ByVal isDrw As Integer) As String
        ' Passes "" for the icon, so this overload also clears any stored pdmfileico.
        Return Update(fileId, viewocx, viewocxDrw, viewSoft, isDrw, "")
    End Function

    Public Function Create(ByVal fileId As String, ByVal fileExt As String, ByVal fileCreate As String, ByVal viewocx As String, ByVal viewocxDrw As String, ByVal viewSoft As String, ByVal isDrw As Integer, ByVal attachView As String, ByVal viewIco As String) As String
        Dim sSql As String  'create sql
        Dim reader As Data.BaseDataReader    '记录对象

        ' Ids are compared upper-cased here, so an existing "DWG" blocks a new "dwg", while Update
        ' and Delete match the id exactly. The check runs before the Try, so a failing query
        ' throws instead of returning text.
        sSql = "select pdmfileid from FenmeNoFileType where upper(pdmfileid)='" & UCase(Replace(fileId, "'", "''")) & "'"
        reader = New Data.BaseDataReader(sSql)

        If reader.HasRows Then '该文件类型标识已经存在，不被允许
            reader.Close()
            Create = "该文件类型标识已经存在，请输入新的类型标识再保存。"
        Else
            reader.Close()
            Try
                ' viewocxDrw goes to pdmremark and attachView to pdmattachview, the columns
                ' InitFileType reads back into viewocxAtt and attachView.
                sSql = "insert into FenmeNoFileType (pdmfileid, pdmfileext,pdmcreatesoft,pdmattach,pdmviewsoft,pdmviewocx,pdmattachview,pdmremark,pdmfileico) values('" & Replace(fileId, "'", "''") & "','" & Replace(fileExt, "'", "''") & "','" & Replace(fileCreate, "'", "''") & "'," & isDrw & ",'" & Replace(viewSoft, "'", "''") & "','" & Replace(viewocx, "'", "''") & "','" & Replace(attachView, "'", "''") & "','" & Replace(viewocxDrw, "'", "''") & "','" & Replace(viewIco, "'", "''") & "')"
                AccessDatabase.ExecuteNonQuery(sSql)
                Create = ""
            Catch ex As Exception
                Create = "新建文件类型错误，错误原因：" & ex.Message
            End Try
        End If
    End Function
    Public Function Create(ByVal fileId As String, ByVal fileExt As String, ByVal fileCreate As String, ByVal viewocx As String, ByVal viewocxDrw As String, ByVal viewSoft As String, ByVal isDrw As Integer, ByVal attachView As String) As String
        ' Stores an empty icon name.
        Return Create(fileId, fileExt, fileCreate, viewocx, viewocxDrw, viewSoft, isDrw, attachView, "")
    End Function

    '删除一个文件类型的同时，删除它的图标 2007.6.6
    Public Sub DeleteFileIco(ByVal icoName As String)
        ' Removes the icon row and a companion row named with "effect" appended, e.g. "dwg.ico"
        ' and "dwg.icoeffect". Any error is swallowed, so a failed delete goes unreported.
        Try
            Dim sSql As String  'create sql
            sSql = "delete from BinaryFiles where filename ='" & Replace(icoName, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
            sSql = "delete from BinaryFiles where filename ='" & Replace(icoName, "'", "''") & "effect'"
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception

        End Try
    End Sub
    '删除文件类型
    Public Function Delete(ByVal fileId As String) As String
        Dim sSql As String  'create sql
        Try
            ' Matches the id exactly, unlike Create's upper-cased check. Icon rows are removed
            ' separately through DeleteFileIco.
            sSql = "delete from FenmeNoFileType where pdmfileid='" & Replace(fileId, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
            Delete = ""
        Catch ex As Exception
            Delete = "删除文件类型错误，错误原因：" & ex.Message
        End Try
    End Function

End Class
