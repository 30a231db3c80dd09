' Reads and maintains role and user permissions kept in database tables, splicing values into SQL
' text with single quotes doubled. GetFolderPower merges folder rights for the current roles and
' for the user's own grants by Or-ing bit masks into a collection keyed by folder id. Class rights
' in funrolepower are read, upserted and deleted, while delegations, property rights and access
' lists are copied into arrays or collections, several of them filled from index 1. GetRightName
' turns the same bit masks into readable names. UserRights separately loads the menu entries
' granted through a user's functional roles, keyed by the text after the first comma, and its
' UserId must be set before GetUserRight.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.Common.Declare


Partial Public Class RightGet



    ''' <summary>
    ''' Doubling each single quote keeps a value inside its quoted SQL literal, so it's becomes
    ''' it''s; RightGet passes query values through here.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function


    '得到用户所在组的文件夹权限，放入全局集合m_colFolderRight中的
    Private Sub GetFolderPower()

        Dim objectTable() As String
        Dim aryFolders() As String
        ReDim aryFolders(2)

        Dim roleIndex As Integer
        Dim tSql As String
        Dim dtrTemp As Common.Data.BaseDataReader

        ' The collection is rebuilt on each call; keys are folder ids, and each value is a
        ' String(2) holding folder id, power mask as decimal text, and the pdmroles text of the
        ' first row seen for that folder.
        m_colFolderRight = New Collection

        ' Roles run from index 1 to roleCount; a folder named by several roles is merged rather
        ' than added again, since Collection.Add throws on a duplicate key.
        For roleIndex = 1 To roleCount
            tSql = "select * from FenmeNoFolderPower where pdmroleid='" + EscapeSqlText(roleId(roleIndex)) + "'"
            dtrTemp = New Common.Data.BaseDataReader(tSql)
            Do While dtrTemp.Read
                If m_colFolderRight.Contains(dtrTemp.Item("pdmfolderid")) Then
                    ' Power is merged with a bitwise Or on the integer values and stored back as
                    ' text. Example: one role gives 2 and another 4 for the same folder, so the
                    ' entry holds "6"; pdmroles keeps the first row's value.
                    CType(m_colFolderRight(dtrTemp.Item("pdmfolderid").ToString), String())(1) = CStr(CInt(CType(m_colFolderRight(dtrTemp.Item("pdmfolderid").ToString), String())(1)) Or CInt(dtrTemp.Item("pdmpower")))

                Else
                    ' A fresh array per row is needed because the collection stores the array
                    ' reference; reusing one array would make every entry show the last row.
                    aryFolders = New String(2) {}
                    aryFolders(0) = dtrTemp.Item("pdmfolderid").ToString
                    aryFolders(1) = dtrTemp.Item("pdmpower").ToString
                    aryFolders(2) = dtrTemp.Item("pdmroles").ToString
                    m_colFolderRight.Add(aryFolders, aryFolders(0))
                End If
            Loop
            dtrTemp.Close()
        Next


        ' Grants made to the user directly are stored under the role id user___ followed by the
        ' user id; they are Or-ed into the same entries, so they can only add bits.
        tSql = "select * from FenmeNoFolderPower where pdmroleid ='" & "user___" & EscapeSqlText(UserId) & "'"
        dtrTemp = New Common.Data.BaseDataReader(tSql)
        '得到文件夹的权限并加入到m_ColFolderRight集合中
        Do While dtrTemp.Read
            If m_colFolderRight.Contains(dtrTemp.Item("pdmfolderid")) Then
                CType(m_colFolderRight(dtrTemp.Item("pdmfolderid").ToString), String())(1) = CStr(CInt(CType(m_colFolderRight(dtrTemp.Item("pdmfolderid").ToString), String())(1)) Or CInt(dtrTemp.Item("pdmpower")))
            Else
                aryFolders = New String(2) {}
                aryFolders(0) = dtrTemp.Item("pdmfolderid").ToString
                aryFolders(1) = dtrTemp.Item("pdmpower").ToString
                aryFolders(2) = dtrTemp.Item("pdmroles").ToString
                m_colFolderRight.Add(aryFolders, aryFolders(0))
            End If

        Loop
        dtrTemp.Close()

    End Sub

    '当objID为空时，-》表示获得新实体可放置的目录集合。否则获得客体所在的所有目录集
    Private Function GetObjFolder(ByVal objId As String, ByVal objTypeId As String) As Collection
        Dim rsFolder As Common.Data.BaseDataReader
        Dim strSql As String
        strSql = "select containerid from pdmfolder where goodsclsid='" + EscapeSqlText(objTypeId) + _
                "' and goodsoid='" + EscapeSqlText(objId) + "'"

        ' Results are trimmed container ids in read order with no keys, so repeated container ids
        ' appear repeatedly; an empty objId matches rows whose goodsoid is empty.
        GetObjFolder = New Collection
        rsFolder = New Common.Data.BaseDataReader(strSql)
        Do While rsFolder.Read
            GetObjFolder.Add(Trim(rsFolder.Item("containerid").ToString()))
        Loop
        rsFolder.Close()


    End Function


    '获取所有可授权签署的用户列表
    Public Function GetObjAllAccess(ByRef accessEntries(,) As String, ByVal strClsId As String, ByVal objId As String) As Boolean
        Dim rsTemp As Common.Data.BaseDataReader
        Dim strSql As String
        Dim I As Integer
        Try
            ' The SELECT below uses m_clsTable and m_clsDb as they stand after OpenTable, and
            ' m_clsDb is joined straight onto the table name in FROM, so it must already carry any
            ' separator.
            OpenTable("accessable")
            strSql = " where "
            strSql = strSql & "manageable='" & EscapeSqlText(strClsId) & "' and "
            strSql = strSql & "manageableobj='" & EscapeSqlText(objId) & "' and "
            ' The join keeps only grants whose actorobj matches a row in persons, which supplies
            ' the display name.
            strSql = strSql & "actorobj=p.id"

            strSql = "SELECT " & m_clsTable & ".*,p.name " & " FROM " & (m_clsDb & m_clsTable) & ",persons p " & strSql

            rsTemp = New Common.Data.BaseDataReader(strSql)
            ' Returns False both when nothing matches and on any error. An error in mid-read
            ' can leave accessEntries partly filled.
            If rsTemp.HasRows Then
                Do While rsTemp.Read
                    ' accessEntries is filled from index 1 in both dimensions, so row 0 and column 0
                    ' stay empty. ReDim Preserve can only grow the last dimension, which is
                    ' why rows are the second index.
                    I = I + 1
                    ReDim Preserve accessEntries(4, I)
                    accessEntries(1, I) = rsTemp.Item("actorobj").ToString()
                    accessEntries(2, I) = IIf(IsDBNull(rsTemp.Item("Name")), "", rsTemp.Item("Name"))
                    ' The access column has a different name per database: access on the sql type,
                    ' pdmaccess otherwise.
                    If AccessDatabase.DatabaseType = "sql" Then
                        accessEntries(3, I) = rsTemp.Item("access").ToString()
                    Else
                        accessEntries(3, I) = rsTemp.Item("pdmaccess").ToString()
                    End If
                    accessEntries(4, I) = IIf(IsDBNull(rsTemp.Item("pdmtime")), "", rsTemp.Item("pdmtime"))

                Loop
                rsTemp.Close()
                Return True
            Else
                rsTemp.Close()
                Return False
            End If
        Catch Excep As Exception
            If rsTemp IsNot Nothing Then rsTemp.Close()
            Return False
        End Try
    End Function

    '获得可委托审阅和校审的人员以及所在角色
    Public Sub GetRepower(ByRef objright() As PDMGlobal.AccessRepower, ByVal clsId As String, ByVal userId As String, ByVal roleId As String)
        Dim i As Integer
        Dim strSql As String
        Dim clsname As String
        Dim rsRight As Common.Data.BaseDataReader
        ' clsId is folded to a class family, compared trimmed and lower-case. Example: PropEdit,
        ' probatedt and proflwedt all map to partprop, and Doc01 becomes the LIKE pattern doc01%.
        If Trim(LCase(clsId)) = "formdoc" Then
            clsname = "formdoc"
        ElseIf Trim(LCase(clsId)) = "sysdoc" Then
            clsname = "sysdoc"
        ElseIf Left(Trim(LCase(clsId)), 6) = "prdcat" Then
            clsname = "prdcat"
        ElseIf Trim(LCase(clsId)) = "partmaster" Then
            clsname = "partmaster"
        ElseIf Trim(LCase(clsId)) = "propedit" Then
            clsname = "partprop"
        ElseIf Trim(LCase(clsId)) = "probatedt" Then
            clsname = "partprop"
        ElseIf Trim(LCase(clsId)) = "proflwedt" Then
            clsname = "partprop"
        ElseIf Trim(LCase(clsId)) = "prd" Then
            clsname = "prd"
        ElseIf Trim(LCase(clsId)) = "wkfmod" Then
            clsname = "wkfmod"
        ElseIf Trim(LCase(clsId)) = "wkfins" Then
            clsname = "wkfins"
        ElseIf Trim(LCase(clsId)) = "sys" Then
            clsname = "sys"
        ElseIf Left(Trim(LCase(clsId)), 3) = "doc" Then
            ' Only this branch keeps the specific id, with % appended so the LIKE below matches it
            ' and any longer id starting with it.
            clsname = Trim(LCase(clsId)) & "%"
        ElseIf Not Left(Trim(LCase(clsId)), 6) = "change" And Not Left(Trim(LCase(clsId)), 6) = "putout" And Not Left(Trim(LCase(clsId)), 6) = "prdcat" And Not Trim(LCase(clsId)) = "partmaster" And Not Trim(LCase(clsId)) = "prj" And Not Trim(LCase(clsId)) = "wkfins" And Not Trim(LCase(clsId)) = "wkfmdl" And Not Trim(LCase(clsId)) = "sys" And Not Trim(LCase(clsId)) = "partprop" Then

            ' Ids outside the exclusion list become the generic doc family; ids starting with
            ' change or putout, and prj, wkfmdl and partprop, receive no family here.
            clsname = "doc"
        End If
        ' This check is exact and case-sensitive, unlike the trimmed checks above, and returns the
        ' user's delegations across all classes and roles.
        If clsId = "all" Then
            strSql = "select * from tipdmrepower where lower(pdmuserid)='" & EscapeSqlText(LCase(userId)) & "'"
        Else
            If Left(Trim(LCase(clsId)), 3) = "doc" Then
                strSql = "select * from tipdmrepower where lower(pdmuserid)='" & EscapeSqlText(LCase(userId)) & "' and lower(pdmclsid) like'" & EscapeSqlText(clsname) & "' and lower(pdmroleid)='" & EscapeSqlText(LCase(roleId)) & "'"
            Else
                strSql = "select * from tipdmrepower where lower(pdmuserid)='" & EscapeSqlText(LCase(userId)) & "' and lower(pdmclsid) ='" & EscapeSqlText(clsname) & "' and lower(pdmroleid)='" & EscapeSqlText(LCase(roleId)) & "'"
            End If

        End If
        rsRight = New Common.Data.BaseDataReader(strSql)
        ' Rows land from index 1, so on return UBound(objright) equals the number of delegations;
        ' ReDim Preserve also shortens any longer array the caller passed in.
        i = 1
        If rsRight.HasRows Then
            Do While rsRight.Read
                ReDim Preserve objright(i)
                objright(i).roleid = rsRight.Item("pdmroleid").ToString
                objright(i).clsid = rsRight.Item("pdmclsid").ToString
                objright(i).objrights = rsRight.Item("pdmrights")
                i = i + 1
            Loop
            rsRight.Close()
        Else
            ' With no rows the array is reset to the single unused slot 0, discarding what the
            ' caller passed, so callers can test UBound > 0.
            ReDim objright(0)
            rsRight.Close()
        End If
    End Sub


    '获得角色的工程权限值
    Public Function GetRolePropRight(ByVal roleId As String, ByVal objType As String, ByVal pdmObjPropId As String, ByVal pdmObjPropOperate As String, ByVal pdmObjPropValue As String) As Collection
        Dim strSql As String
        Dim USql As String
        Dim rsRight As Common.Data.BaseDataReader
        Dim i As Integer
        Dim objRoleRight() As PDMGlobal.RightsProp2
        Dim col As New Collection
        Try
            ' A property-specific lookup is made only for part objects with a property id, and
            ' then operator and value must match exactly too; otherwise the role's general rows,
            ' with empty or null pdmobjpropid, are fetched.
            If objType = "part" And pdmObjPropId <> "" Then
                strSql = "select * from partproright where roleid = '" & EscapeSqlText(roleId) & "' and pdmtype = '" & EscapeSqlText(objType) & "' and pdmobjpropid = '" & EscapeSqlText(pdmObjPropId) & "' and pdmobjpropoperate = '" & EscapeSqlText(pdmObjPropOperate) & "' and pdmobjpropvalue ='" & EscapeSqlText(pdmObjPropValue) & "'"
            Else : strSql = "select * from partproright where roleid = '" & EscapeSqlText(roleId) & "' and pdmtype = '" & EscapeSqlText(objType) & "' and (pdmobjpropid = '' or pdmobjpropid is null)"
            End If

            rsRight = New Common.Data.BaseDataReader(strSql)
            i = 1
            Do While rsRight.Read
                ' ReDim without Preserve makes a new array each row; it serves only as scratch,
                ' and col keeps the values.
                ReDim objRoleRight(i)
                objRoleRight(i).Prop = Trim(rsRight.Item("partproid").ToString)
                objRoleRight(i).PropRight = rsRight.Item("isalledit")
                objRoleRight(i).PropId = Trim(rsRight.Item("pdmobjpropid").ToString)
                objRoleRight(i).PropValue = Trim(rsRight.Item("pdmobjpropvalue").ToString)
                objRoleRight(i).PropOperate = Trim(rsRight.Item("pdmobjpropoperate").ToString)
                col.Add(objRoleRight(i))
                i = i + 1
            Loop
        Catch objException As Exception
            ' Errors are shown in a message box and the collection is still returned, possibly
            ' holding only the rows read before the failure.
            MsgBox(objException.Message())
        Finally
            If rsRight IsNot Nothing Then rsRight.Close()
        End Try
        Return col
    End Function

    '获得角色对类的权限值
    Public Function GetRoleRight(ByVal roleId As String, ByVal objType As String) As Integer
        Dim strSql As String
        Dim rsRight As Common.Data.BaseDataReader
        ' On the sql type the ids are compared as given; elsewhere both sides are upper-cased so
        ' role and type match regardless of case.
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "select * from funrolepower where funroleid='" + EscapeSqlText(roleId) + "' and objtype='" + EscapeSqlText(objType) + "'"
        Else
            strSql = "select * from funrolepower where upper(funroleid)='" + EscapeSqlText(UCase(roleId)) + _
                "' and upper(objtype)='" + EscapeSqlText(UCase(objType)) + "'"
        End If
        rsRight = New Common.Data.BaseDataReader(strSql)
        ' Only the first matching row is used; no row gives 0, which GetRightName shows as 空.
        If rsRight.Read Then
            GetRoleRight = rsRight.Item("power")
        Else
            GetRoleRight = 0
        End If
        rsRight.Close()
    End Function

    '更新角色对类的权限值
    Public Function UpdateRoleRight(ByVal roleId As String, ByVal objType As String, ByVal newPower As Integer) As String
        Dim objSet As Common.Data.BaseDataSet

        Try
            objSet = New Common.Data.BaseDataSet("funrolepower")
            If AccessDatabase.DatabaseType = "sql" Then
                objSet.DbSelect("where funroleid='" + EscapeSqlText(roleId) + "' and objtype='" + EscapeSqlText(objType) + "'", Common.Data.BaseDataSet.SelectType.Normal)
            Else
                objSet.DbSelect("where upper(funroleid)='" + EscapeSqlText(UCase(roleId)) + _
                    "' and upper(objtype)='" + EscapeSqlText(UCase(objType)) + "'", Common.Data.BaseDataSet.SelectType.Normal)
            End If


            ' An existing row gets only its power replaced; otherwise a new row stores roleId and
            ' objType as given, not upper-cased. Nothing reaches the database until Update.
            If objSet.RecordCount > 0 Then
                objSet.CurrentDataRow.Item("power") = newPower
            Else
                objSet.AddNew()
                objSet.CurrentDataRow.Item("funroleid") = roleId
                objSet.CurrentDataRow.Item("objtype") = objType
                objSet.CurrentDataRow.Item("power") = newPower
            End If

            objSet.Update()
            ' An empty string means success; any exception is returned as its message instead of
            ' being thrown.
            Return ""
        Catch objException As Exception
            Return objException.Message
        End Try
    End Function


    '删除角色对类的权限值
    Public Function DeleteRoleRight(ByVal roleId As String, ByVal objType As String) As String
        Dim strSql As String
        Try
            ' This delete compares without upper() on every database type, unlike the reads, so
            ' case handling follows the database.
            strSql = "delete from funrolepower WHERE funRoleID ='" & EscapeSqlText(roleId) & "' and objType = '" & EscapeSqlText(objType) & "'"

            AccessDatabase.ExecuteNonQuery(strSql)
            Return ""
        Catch objException As Exception
            Return objException.Message
        End Try
    End Function

    '删除角色对类的权限值
    Public Function DeleteClassRight(ByVal clsId As String) As String
        Dim strSql As String
        Try
            ' Removes the rights of all roles for this class in one statement.
            strSql = "delete from funrolepower WHERE  objType = '" & EscapeSqlText(clsId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            Return ""
        Catch objException As Exception
            Return objException.Message
        End Try
    End Function

    Public Function IsRepowered(ByVal userId As String) As Boolean
        Dim strsql As String
        Dim rs As Common.Data.BaseDataReader
        ' True when the user has at least one delegation row; pdmuserid is compared as stored,
        ' without the lower() used in GetRepower.
        strsql = "select distinct pdmuserid from tipdmrepower where pdmuserid='" & EscapeSqlText(userId) & "'"
        rs = New Common.Data.BaseDataReader(strsql)
        If rs.HasRows Then
            IsRepowered = True
        Else
            IsRepowered = False
        End If
        rs.Close()
    End Function


    '获取角色在属性编辑页面的属行权限
    Public Function GetPropRight(ByVal roleid As String) As Collection
        Dim strSql As String
        Dim rs As Common.Data.BaseDataReader
        Dim propcol As New Collection
        Dim strarr(5) As String
        ' Only partprop rights whose property exists on class PartRevision are returned, with the
        ' join adding the property's display name.
        strSql = "select p.*, c.name from tipdmpropright p, classprops c where lower(p.pdmactor)='" & EscapeSqlText(LCase(roleid)) & "' and p.pdmobjtype='partprop' and p.pdmobjpropid=c.prop and c.class='PartRevision'"
        rs = New Common.Data.BaseDataReader(strSql)
        Do While rs.Read
            ' Each row needs its own array, as the collection keeps references. Slot 0 stays
            ' empty; 1 is property id, 2 name, 3 operator, 4 value, 5 power.
            strarr = New String(5) {}
            strarr(1) = Trim(rs.Item("pdmobjpropid").ToString)
            strarr(2) = Trim(rs.Item("name").ToString)
            strarr(3) = Trim(rs.Item("pdmobjpropoperate").ToString)
            strarr(4) = Trim(rs.Item("pdmobjpropvalue").ToString)
            strarr(5) = Trim(rs.Item("pdmobjpower").ToString)
            propcol.Add(strarr)
        Loop
        rs.Close()

        Return propcol
    End Function


    '检查是否有权控制对象的权限。
    Public Function CheckRolePower(ByVal roleId As String, ByVal objType As String, ByVal objName As String, _
                        ByVal newPower As Integer, ByRef userId As String) As Boolean
        Dim tSql As String
        Dim dtrTemp As Common.Data.BaseDataReader

        ' Finds a workspace whose type equals objName and whose owner belongs to roleId, both
        ' compared trimmed and upper-cased.
        tSql = "select oid,owner from pdmworkspace where upper(type)='" & EscapeSqlText(UCase(Trim(objName))) & "' and upper(owner) in (SELECT upper(personid) from FunRoleUser WHERE upper(funroleID) = '" & EscapeSqlText(UCase(roleId)) & "')"
        dtrTemp = New Common.Data.BaseDataReader(tSql)
        If dtrTemp.Read Then
            ' userId changes only when such a workspace exists, becoming its trimmed owner, or an
            ' empty string for a null owner.
            userId = Trim(IIf(IsDBNull(dtrTemp.Item("Owner")), "", dtrTemp.Item("Owner").ToString))

            tSql = "select  power from funRolePower where upper(funRoleID)='" & EscapeSqlText(UCase(Trim(roleId))) & _
                "' and upper(objType)='" & EscapeSqlText(UCase(Trim(objType))) + "'"
            dtrTemp.Close()
            dtrTemp = New Common.Data.BaseDataReader(tSql)
            If dtrTemp.Read Then
                Try
                    ' Only lowering a stored power to 0 is refused. Example: stored 6 with
                    ' newPower 0 gives False; newPower 2 or 8 gives True. The comparison is
                    ' numeric, not bitwise.
                    If newPower < dtrTemp.Item("Power") Then
                        If newPower <> 0 Then Return True
                        Return False
                    End If
                    Return True
                Finally
                    ' Finally closes the reader even though both branches return from inside the
                    ' Try.
                    dtrTemp.Close()
                End Try
            Else
                dtrTemp.Close()
            End If
        Else
            dtrTemp.Close()
        End If
        ' With no matching workspace or no stored power row, any new power is allowed.
        Return True
    End Function

    '将权限值转化为权限名字
    Public Function GetRightName(ByVal power As Integer) As String
        Dim intPos As Integer
        Dim strTemp As String
        strTemp = ""
        ' Each set bit appends a name and a 、 separator; bit 128 and bits above 2048 have no name
        ' and are ignored.
        If (power And 1) = 1 Then
            strTemp &= "创建、"
        End If
        If (power And 2) = 2 Then
            strTemp &= "浏览、"
        End If
        If (power And 4) = 4 Then
            strTemp &= "修改、"
        End If
        If (power And 8) = 8 Then
            strTemp &= "删除、"
        End If
        If (power And 16) = 16 Then
            strTemp &= "复制、"
        End If
        If (power And 32) = 32 Then
            strTemp &= "公告、"
        End If
        If (power And 64) = 64 Then
            strTemp &= "收藏、"
        End If
        If (power And 256) = 256 Then
            strTemp &= "下载、"
        End If
        If (power And 512) = 512 Then
            strTemp &= "废弃、"
        End If
        If (power And 1024) = 1024 Then
            strTemp &= "不升版检出、"
        End If
        If (power And 2048) = 2048 Then
            strTemp &= "直接生效、"
        End If
        ' The last separator is cut off. Example: power 6 gives 浏览、修改、, trimmed to 浏览、修改; 0, or
        ' 128 alone, leaves no separator and yields 空.
        intPos = InStrRev(strTemp, "、")
        If intPos > 0 Then
            GetRightName = Mid(strTemp, 1, intPos - 1)
        Else
            GetRightName = "空"
        End If
    End Function

    '得到电子文档的属性字段的集合
    Public Function GetDocFormProp(ByVal docFormId As String) As Collection
        Dim strSql, strTemp(1) As String
        Dim rs As Common.Data.BaseDataReader
        GetDocFormProp = New Collection
        strSql = "select prop,name from classprops where class='" & EscapeSqlText(docFormId) & _
                "' and (attr & 1) <> 1 "
        rs = New Common.Data.BaseDataReader(strSql)
        Do While rs.Read()
            ' Items are 0-based String(1) pairs of prop id and name, one new array per row so
            ' entries do not share storage.
            strTemp = New String(1) {}
            strTemp(0) = Trim(rs.Item("prop").ToString)
            strTemp(1) = Trim(rs.Item("name").ToString)
            GetDocFormProp.Add(strTemp)
        Loop
        rs.Close()
    End Function

    
End Class


'定制表
Public Class UserRights
    Implements IEnumerable
    ''' <summary>
    ''' Set through UserId before GetUserRight, which matches it lower-cased against personid.
    ''' </summary>
    Private m_userId As String

    '用户级定制菜单的项的集合
    Private mallowMenuSet As New Collection

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Enumeration yields the full stored strings, including the part before the comma, not the
    ''' keys.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mallowMenuSet.GetEnumerator
    End Function
    Public Property UserId() As String
        Get
            UserId = m_userId
        End Get
        Set(ByVal Value As String)
            m_userId = Value
        End Set
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mallowMenuSet.Count()
        End Get
    End Property

    Public Sub Clear()
        Dim i As Integer
        ' Removing from the end keeps the remaining positions valid; going upward from 1 would
        ' skip items and run past the end.
        For i = Count To 1 Step -1
            mallowMenuSet.Remove(i)
        Next
    End Sub
    Public Sub Add(ByVal vstrGroupNum As String)
        Dim pstrMenuName As String
        ' The key is the text after the first comma. Example: "12,FileOpen" has its comma at 3 and
        ' length 11, so the last 8 characters, FileOpen, become the key while the whole string is
        ' stored. Without a comma InStr gives 0 and the whole string is the key.
        pstrMenuName = Right(vstrGroupNum, Len(vstrGroupNum) - InStr(vstrGroupNum, ",", CompareMethod.Text))

        ' Duplicate names keep the first entry; Collection keys ignore case, so FILEOPEN counts as
        ' a duplicate of FileOpen.
        If Not mallowMenuSet.Contains(pstrMenuName) Then
            mallowMenuSet.Add(vstrGroupNum, pstrMenuName)
        End If

    End Sub
    Public Default ReadOnly Property Item(ByVal vntIndexKey As Object) As Object
        Get
            ' Both branches do the same: an Integer is a 1-based position, a String is a menu-name
            ' key.
            If VarType(vntIndexKey) = VariantType.Object Then
                Item = mallowMenuSet.Item(vntIndexKey)
            Else
                Item = mallowMenuSet.Item(vntIndexKey)
            End If
        End Get
    End Property
    Public Sub Remove(ByVal vntIndexKey As String)
        mallowMenuSet.Remove(vntIndexKey)
    End Sub

    
    Public Function GetUserRight() As Boolean
        '取得用户级菜单
        Dim strSql As String
        Dim rs As Common.Data.BaseDataReader
        Try
            ' The set is emptied first, so after an error it may hold only the rows read before
            ' it.
            Clear()
            GetUserRight = False
            ' Menus come from each functional role the user belongs to; DISTINCT drops entries
            ' shared by several roles.
            strSql = "SELECT DISTINCT a.mainsubid FROM funrolbind  a,funroleuser  b"

            strSql = strSql & " WHERE ((a.funroleid = b.funroleid )"
            strSql = strSql & " AND (lower(b.personid) = '" & Replace(LCase(m_userId), "'", "''") & "'))"

            rs = New Common.Data.BaseDataReader(strSql)
            Do While rs.Read
                ' Becomes True once at least one menu row has been read.
                GetUserRight = True
                Add(rs.Item("mainsubid").ToString)
            Loop
            rs.Close()
        Catch objException As Exception
            GetUserRight = False
        End Try

    End Function

    Public Function Contains(ByVal key As String) As Boolean
        ' The key is the menu name after the comma, not the full stored string.
        Contains = mallowMenuSet.Contains(key)
    End Function

End Class
