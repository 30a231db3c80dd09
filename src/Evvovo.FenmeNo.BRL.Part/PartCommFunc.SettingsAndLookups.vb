' Shared helpers on PartCommFunc that read and write part tables by building SQL text, doubling
' single quotes inside string literals, and running it through BaseDataReader for queries and
' AccessDatabase.ExecuteNonQuery for changes. Property display order is kept per user in
' FenmeNoPropOrder, and the rows stored under user "sa" serve as the template and the fallback for
' users who have none. Other members look up document links, superior parts, effective dates and
' leaf lines of the BOM report, and several rely on global state in Define such as
' g_PartTypeProcess and g_PdmSystem. Results come back as VB Collections, often keyed by
' column-like names that callers read back by the same keys.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource

Partial Public Class PartCommFunc

#Region "零件通用设置"

    ''' <summary>
    ''' Upserts one property's display order and visibility for a user. The existence check
    ''' lowercases both sides, so user and property ids match case-insensitively. An existing row is
    ''' updated; otherwise a row is created by copying the "sa" template row for the same property,
    ''' so a property with no "sa" row gets no user row at all.
    ''' </summary>
    Public Shared Sub SavePartPropDisplayOrder(ByVal userId As String, ByVal propId As String, ByVal propOrder As Integer, ByVal isDisplay As Integer)

        Dim sSql As String = "select pdmuserid from FenmeNoPropOrder " & _
                             "where lower(pdmuserid)='" & Replace(LCase(userId), "'", "''") & "' " & _
                             " and lower(pdmpropid)='" & Replace(LCase(propId), "'", "''") & "'"
        Dim reader As BaseDataReader
        reader = New BaseDataReader(sSql)
        ' Only HasRows matters here. The reader stays open while the write statements run and is
        ' closed at the end.
        If reader.HasRows = True Then
            sSql = "update FenmeNoPropOrder set pdmserial=" & propOrder & " , pdmisshow=" & isDisplay & " where lower(pdmuserid)='" & Replace(LCase(userId), "'", "''") & "' " & _
                             " and lower(pdmpropid)='" & Replace(LCase(propId), "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' This VB comparison is case-sensitive, unlike the SQL match above. Only exactly "sa"
            ' also pushes the order into classprops.dispindex for the partrevision class, so the
            ' template order and the class property index move together.
            If userId = "sa" Then
                sSql = "update classprops set dispindex=" & propOrder & " where class='partrevision' and prop='" & Replace(propId, "'", "''") & "'"
                AccessDatabase.ExecuteNonQuery(sSql)
            End If
        Else
            ' The INSERT ... SELECT takes pdmtypeid and pdmpropname from the template row and
            ' stores the given order and flag, with pdmremark set to a single space. Here the ids
            ' are compared without lower(), unlike in the update branch.
            sSql = "insert into FenmeNoPropOrder (pdmuserid,pdmtypeid,pdmpropid,pdmpropname,pdmserial,pdmisshow,pdmremark) select '" & Replace(userId, "'", "''") & "', pdmtypeid, pdmpropid, pdmpropname," & propOrder & "," & isDisplay & ",' ' " & _
                    "from FenmeNoPropOrder where pdmuserid='sa' and pdmpropid='" & Replace(propId, "'", "''") & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
        End If
        reader.Close()
    End Sub

    '获取零件属性显示
    Public Shared Function GetPartPropDisplay(ByVal userId As String) As Collection

        ' Returns one Collection per property, each holding the trimmed propid, propname and
        ' isshow strings in that order, sorted by pdmserial.
        Dim colReturn As New Collection
        Dim sSql As String = "select * from FenmeNoPropOrder where lower(pdmuserid)='" & Replace(LCase(userId), "'", "''") & "' " & _
                             " order by pdmserial"
        Dim reader As BaseDataReader
        reader = New BaseDataReader(sSql)
        ' If the user has any row at all, only the user's rows are returned; the "sa" rows are
        ' used only when the user has none. A user who has saved a single property through
        ' SavePartPropDisplayOrder therefore gets just that one row.
        If reader.HasRows Then
            While reader.Read
                Dim arrItem As New Collection
                arrItem.Add(Trim(reader("pdmpropid").ToString))
                arrItem.Add(Trim(reader("pdmpropname").ToString))
                arrItem.Add(Trim(reader("pdmisshow").ToString))
                colReturn.Add(arrItem)
            End While
            reader.Close()
        Else
            ' The first reader is closed before the fallback query reuses the variable.
            reader.Close()

            sSql = "select * from FenmeNoPropOrder where lower(pdmuserid)='sa' " & _
                             " order by pdmserial"
            reader = New BaseDataReader(sSql)
            While reader.Read
                Dim arrItem As New Collection
                arrItem.Add(Trim(reader("pdmpropid").ToString))
                arrItem.Add(Trim(reader("pdmpropname").ToString))
                arrItem.Add(Trim(reader("pdmisshow").ToString))
                colReturn.Add(arrItem)
            End While
            reader.Close()
        End If

        Return colReturn
    End Function

#End Region

#Region "零件停用"

    '获取零件停用列表
    Public Shared Function GetColDisusedPart(ByVal ColPartId As Collection) As Collection

        ' Returns, as strings, the ids from ColPartId whose partrevision rows have status 16.
        Dim colReturn As New Collection


        ' Empty or missing input returns an empty Collection before any SQL is built, which also
        ' avoids an empty IN list.
        If ColPartId Is Nothing OrElse ColPartId.Count = 0 Then
            Return colReturn
        End If

        Dim i As Integer
        ' Builds the IN list. For ColPartId {"P1","O'K"} the loop yields "('P1','O''K',", then Mid
        ' drops the final comma and ")" closes it as "('P1','O''K')".
        Dim sPartTemp As String = "("
        For i = 1 To ColPartId.Count
            sPartTemp = sPartTemp & "'" & Replace(ColPartId(i).ToString, "'", "''") & "',"
        Next i
        sPartTemp = Mid(sPartTemp, 1, Len(sPartTemp) - 1)
        sPartTemp = sPartTemp & ")"
        Dim sSql As String = "select id from partrevision where status=16 and id in " & sPartTemp & ""
        Dim reader As BaseDataReader
        reader = New BaseDataReader(sSql)
        If reader.HasRows = False Then
            reader.Close()
            Return colReturn
        End If
        While reader.Read
            ' One entry is added per matching row, so an id with several status-16 revisions
            ' appears more than once.
            colReturn.Add(reader("id").ToString)
        End While
        reader.Close()

        Return colReturn
    End Function

#End Region

#Region "获取零件相关的文档"


    '获取本零件的相关文档
    Public Shared Function GetPartsRelateDoc(ByVal values As String, ByVal isPart As Boolean) As Collection
        ' values is placed directly after IN, so the caller supplies a complete parenthesised list
        ' such as "('P1','P2')". With isPart True it returns the documents linked to those parts;
        ' otherwise it returns the parts linked to those documents.
        Dim col As New Collection
        Dim i As Integer = 0
        Dim colrelobj As Collection
        Dim sSql As String = ""
        If isPart Then
            sSql = "SELECT distinct  d.oid AS objid, d.name AS objname, d.doctype AS clsid, d.creater AS creator, d.createtime AS createtime, d.securitylevel AS securitylevel " _
                   & "FROM pdmDocmaster d INNER JOIN  PartToDoc p ON d.oid = p.DocId " _
                   & " WHERE  p.partid in " & values
        Else
            sSql = "SELECT distinct p.id AS objid , p.name AS objname, p.type AS clsid,  p.SecurityLevel AS securitylevel  " _
                             & " FROM PMaster p INNER JOIN   PartToDoc d ON p.id = d.PartId  " _
                             & " Where d.docid in " & values
        End If

        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        ' Every entry gets the same six keys so callers can read both kinds alike. The part branch
        ' has no class, creator or create time and stores empty strings for them.
        While reader.Read
            colrelobj = New Collection
            If isPart Then
                colrelobj.Add(CType(reader("objid"), String), "objid")
                colrelobj.Add(CType(reader("objname"), String), "objname")
                colrelobj.Add(CType(reader("clsid"), String), "clsid")
                colrelobj.Add(CType(reader("creator"), String), "creator")
                colrelobj.Add(CType(reader("createtime"), String), "createtime")
                colrelobj.Add(CType(reader("securitylevel"), String), "objsecuritylevel")
            Else
                colrelobj.Add(CType(reader("objid"), String), "objid")
                colrelobj.Add(CType(reader("objname"), String), "objname")
                colrelobj.Add("", "clsid")
                colrelobj.Add("", "creator")
                colrelobj.Add("", "createtime")
                colrelobj.Add(CType(reader("securitylevel"), String), "objsecuritylevel")
            End If


            ' Outer keys run "relobj0", "relobj1", ... in read order.
            col.Add(colrelobj, "relobj" & i)
            i = i + 1
        End While
        reader.Close()
        Return col
    End Function


    '获取本零件的相关文档（如果是源文档，添加一个属性：源文档）
    Public Shared Function GetPartsRelateDocWithOldObj(ByVal values As Collection, ByVal isPart As Boolean) As Collection

        ' Works like GetPartsRelateDoc, but runs one query per source item and tags each related
        ' object with the source's objid, objname and soutype, stored as souid, souname and
        ' soutype. Each item in values must be a Collection keyed at least by objid, objname and
        ' soutype.
        Dim col As New Collection
        Dim i As Integer = 0
        Dim colrelobj As Collection
        Dim sSql As String = ""

        For Each item As Collection In values
            If isPart Then
                sSql = "SELECT distinct  d.oid AS objid, d.name AS objname, d.doctype AS clsid, d.creater AS creator, d.createtime AS createtime, d.securitylevel AS securitylevel " _
                       & "FROM pdmDocmaster d INNER JOIN  PartToDoc p ON d.oid = p.DocId " _
                       & " WHERE  p.partid = '" & Replace(CStr(item("objid")), "'", "''") & "'"
            Else
                sSql = "SELECT distinct p.id AS objid , p.name AS objname, p.type AS clsid,  p.SecurityLevel AS securitylevel  " _
                                 & " FROM PMaster p INNER JOIN   PartToDoc d ON p.id = d.PartId  " _
                                 & " Where d.docid = '" & Replace(CStr(item("objid")), "'", "''") & "'"
            End If

            Dim reader As BaseDataReader = New BaseDataReader(sSql)
            While reader.Read
                colrelobj = New Collection

                If isPart Then
                    colrelobj.Add(CType(reader("objid"), String), "objid")
                    colrelobj.Add(CType(reader("objname"), String), "objname")
                    colrelobj.Add(CType(reader("clsid"), String), "clsid")
                    colrelobj.Add(CType(reader("creator"), String), "creator")
                    colrelobj.Add(CType(reader("createtime"), String), "createtime")
                    colrelobj.Add(CType(reader("securitylevel"), String), "objsecuritylevel")
                Else
                    colrelobj.Add(CType(reader("objid"), String), "objid")
                    colrelobj.Add(CType(reader("objname"), String), "objname")
                    colrelobj.Add("", "clsid")
                    colrelobj.Add("", "creator")
                    colrelobj.Add("", "createtime")
                    colrelobj.Add(CType(reader("securitylevel"), String), "objsecuritylevel")
                End If

                colrelobj.Add(item("objid"), "souid")
                colrelobj.Add(item("objname"), "souname")
                colrelobj.Add(item("soutype"), "soutype")
                ' The key is the source objid followed by a counter that keeps growing across all
                ' sources; for example, source "D1" with i = 3 gives "D13".
                col.Add(colrelobj, CType(item("objid"), String) & CType(i, String))
                i = i + 1
            End While
            reader.Close()

        Next


        Return col
    End Function
#End Region

#Region "更新零件在总图纸中的序号"
    '更新零件在总图纸中的序号
    Public Shared Sub UpdateSubPartSerial(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal serial As Integer)
        ' There is no viewtype condition, so the serial changes on the link row in every view of
        ' that parent revision.
        Dim sSql As String = "update parttopart set serial=" & serial _
                             & " where superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer _
                             & " and subid='" & Replace(subId, "'", "''") & "'"
        AccessDatabase.ExecuteNonQuery(sSql)
    End Sub

#End Region

#Region "获取零件数量"

    '获取零件数量
    Public Shared Function GetPartNumber() As Integer
        ' Counts pmaster rows. The function-name assignment below sets the return value from the
        ' first column.
        Dim sSql As String = "select count(id) from pmaster "

        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        reader.Read()
        GetPartNumber = CType(reader(0), Integer)
        reader.Close()
    End Function

#End Region

    '获取零件服役日期
    Public Shared Function GetPartEffectTime(ByVal objId As String, ByVal objVer As String) As String
        ' Val turns the version text into a number: "3" gives 3, and text with no leading digits
        ' gives 0. An unmatched revision and a NULL EffectTime both return "".
        Dim sSql As String = "select EffectTime from partrevision where id='" & Replace(objId, "'", "''") & "' and version=" & Val(objVer)
        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        Dim effectTime As String

        If reader.Read Then
            effectTime = IIf(IsDBNull(reader(0)), "", reader(0)).ToString
        Else
            effectTime = ""
        End If

        reader.Close()

        Return effectTime
    End Function

    '判断PartRevision表中是否有目录(零件分类)数据
    Public Shared Function IsHasPartClassData(ByVal partClass As String) As Boolean
        ' True when at least one partrevision row uses the given type; only HasRows is checked.
        Dim sSql As String = "select id from partrevision where type = '" & Replace(partClass, "'", "''") & "'"
        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        Dim result As Boolean
        If reader.HasRows Then
            result = True
        Else
            result = False
        End If

        reader.Close()
        Return result
    End Function

    '判断零件类型或其下级类型是否在指定的零件类型集合中
    Public Shared Function IsFolderPartType(ByVal partTypeId As String, ByVal colPartType As Collection) As Boolean
        ' Depth-first search. A type qualifies if it is itself a key of colPartType
        ' (Collection.Contains checks keys), or if any descendant returned by
        ' g_PartTypeProcess.GetSubPartType qualifies; each child is a string array with the type
        ' id at index 0. Example: if A has child B, B has child C, and colPartType holds key "C",
        ' then A returns True through B. Recursion ends at types with no children.
        Dim result As Boolean = False
        If colPartType.Contains(partTypeId) Then
            Return True
        Else
            Dim colChild As Collection = Define.g_PartTypeProcess.GetSubPartType(partTypeId)
            Dim i As Integer
            For i = 1 To colChild.Count
                Dim arrPartType As String() = colChild(i)
                If IsFolderPartType(arrPartType(0), colPartType) Then
                    Return True
                End If
            Next
        End If
        Return result
    End Function

    '获取零件的所有总零件信息
    Public Shared Function GetSuperCreator(ByVal partId As String) As Collection
        Dim col As New Collection
        Dim sSql As String
        ' Joins on both superid and superver, so each entry is a parent revision that lists partId
        ' as a child. A parent that holds the child in several views appears once per link row.
        ' Values are raw reader values keyed id, ver, name and creater.
        sSql = "select id,name,version,creater from partrevision a ,parttopart b where a.id=b.superid and a.version=b.superver and b.subid='" & Replace(partId, "'", "''") & "'"

        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        While reader.Read
            Dim partinfo As New Collection
            partinfo.Add(reader("id"), "id")
            partinfo.Add(reader("version"), "ver")
            partinfo.Add(reader("name"), "name")
            partinfo.Add(reader("creater"), "creater")
            col.Add(partinfo)
        End While
        reader.Close()

        Return col

    End Function

    Public Shared Sub SendPartBorrowMessage(ByVal partId As String)
        ' Sends one message per parent revision found by GetSuperCreator to that revision's
        ' creator, naming the parent id, version and name and the borrowed partId in 【】 brackets.
        ' Nothing is sent when there are no parents.
        Dim col As Collection = GetSuperCreator(partId)
        Dim msg As String = ""
        For Each item As Collection In col
            msg = ResourceComm.GetResourceInfoReplace("M_YouFoundPartId") & _
            "【" & CType(item("id"), String) & "】," & ResourceComm.GetResourceInfo("C_rev") & "【" & CType(item("ver"), String) & "】," & ResourceComm.GetResourceInfo("C_name") & "【" & CType(item("name"), String) & "】" & ResourceComm.GetResourceInfoReplace("M_BorrowPartId") & "【" & partId & "】" & ResourceComm.GetResourceInfo("M_HadBeDetectedChangePConfirm")
            Common.BrlCommFunc.SaveAndSendMessageToServer(CType(item("creater"), String), ResourceComm.GetResourceInfoReplace("M_BorrowPartHadBeDetectedChange"), msg)
        Next
    End Sub

    '获取指定时间段内服役的零件
    Public Shared Function GetPartsLimitEffectTime(ByVal beginTime As String, ByVal endTime As String) As Collection
        Dim col As New Collection
        Dim sSql As String
        ' Both bounds are exclusive. cdate converts the text inside the SQL, so beginTime and
        ' endTime must be in a date form the database can parse.
        sSql = " select id,version,EvvovoObjectId from partrevision where effecttime > cdate('" & Replace(beginTime, "'", "''") & "') and effecttime < cdate('" & Replace(endTime, "'", "''") & "')"

        Dim reader As BaseDataReader = New BaseDataReader(sSql)
        While reader.Read
            Dim partinfo As New Collection
            partinfo.Add(reader("id"), "id")
            partinfo.Add(reader("version"), "ver")
            partinfo.Add(reader("EvvovoObjectId"), "EvvovoObjectId")
            col.Add(partinfo)
        End While
        reader.Close()

        Return col
    End Function

    '删除zip中的辅组更改产生的文件列表中多加上的一个文档(和零件最低版本的对应关系)
    Public Shared Function DeletePartToDoc(ByVal partId As String, ByVal partVer As String, ByVal docId As String, ByVal docVer As String) As Boolean
        Dim sSql As String
        ' Removes the single link row for that exact part version and document version; Val
        ' converts the version texts to numbers.
        sSql = "delete from parttodoc where partid ='" & Replace(partId, "'", "''") & "' and partversion =" & Val(partVer) & " and docid = '" & Replace(docId, "'", "''") & "' and docversion = " & Val(docVer)
        AccessDatabase.ExecuteNonQuery(sSql)
    End Function

    '获取零件汇总表数据
    Public Shared Function GetSumData(Optional ByVal sWhere As String = "", Optional ByVal outWeight As Boolean = False, Optional ByVal outPrice As Boolean = False) As Collection
        Dim sSql As String
        Dim colSum As New Collection
        ' An empty filter falls back to the current host from Define.g_PdmSystem, and that value
        ' is compared with pdm_report_host throughout.
        If sWhere = "" Then
            sWhere = Define.g_PdmSystem.Host
        End If

        ' Selects the leaf lines of the report: subids of this host that never appear as a superid
        ' for the same host. These are left-joined to partrevision for weight, price and
        ' EvvovoObjectId.
        sSql = "select * from pdm_bom_report a left join partrevision b on  a.pdm_report_subid=b.id and a.pdm_report_subver=b.version " & _
               "where a.pdm_report_subid  in " & _
               "(select distinct pdm_report_subid from pdm_bom_report where pdm_report_host='" & Replace(sWhere, "'", "''") & "' and pdm_report_subid not in (select pdm_report_superid  from pdm_bom_report where pdm_report_host='" & Replace(sWhere, "'", "''") & "'))" & _
               "and pdm_report_host='" & Replace(sWhere, "'", "''") & "'"


        Dim collItem As Collection
        Dim reader As BaseDataReader
        Dim sTemp As String

        reader = New BaseDataReader(sSql)
        If reader.HasRows Then
            While reader.Read
                collItem = New Collection
                collItem.Add(reader("pdm_report_subid"), "pdm_report_subid")
                sTemp = reader("pdm_report_subid").ToString
                collItem.Add(reader("pdm_report_sum"), "pdm_report_sum")
                collItem.Add(reader("EvvovoObjectId"), "thitobjectId")
                ' Weight and price are read only on request; otherwise "0" is stored so the keys
                ' always exist.
                If outWeight Then
                    collItem.Add(reader("weight"), "weight")
                Else
                    collItem.Add("0", "weight")
                End If

                If outPrice Then
                    collItem.Add(reader("price"), "price")
                Else
                    collItem.Add("0", "price")
                End If

                ' Entries are keyed by subid; only the first row seen for a subid is kept and
                ' later rows for it are skipped.
                If Not colSum.Contains(sTemp) Then
                    colSum.Add(collItem, sTemp)
                End If

            End While
        Else
            ' No rows gives Nothing rather than an empty Collection, so callers must test for
            ' Nothing.
            colSum = Nothing
        End If

        reader.Close()
        Return colSum
    End Function

    Public Shared Function GetPartID(ByVal sObjID As String) As String
        Dim sSql As String
        Dim sPartID As String
        ' Returns the trimmed id of the first revision with that object id. When none exists it
        ' shows a message box and the result stays Nothing.
        sSql = "select id from partrevision  where  evvovoObjectID ='" & Replace(sObjID, "'", "''") & "'"
        Dim reader As BaseDataReader

        reader = New BaseDataReader(sSql)
        If reader.Read Then
            sPartID = Trim(reader("id").ToString)
        Else
            MsgBox("零件系统ID有问题,请联系管理员.", MsgBoxStyle.Information)
        End If
        reader.Close()

        Return sPartID
    End Function

    ''零件是否有公共文档(判断文档上一版是否有其他零件使用)
    Public Shared Function PartHasPublicDoc(ByVal partId As String, ByVal docId As String, ByVal ver As String, ByRef otherPublicDocPart As Collection) As Boolean
        Dim sSql As String
        Dim reader As BaseDataReader
        Dim otherPart As New Collection
        Dim result As Boolean = False
        ' Looks at the previous document version: ver "4" checks docversion 3 for links from parts
        ' other than partId. CInt raises an error on non-numeric ver.
        sSql = "select count(*) from parttodoc where docid='" & Replace(docId, "'", "''") & "' and docversion=" & CInt(ver) - 1 & " and partid<>'" & Replace(partId, "'", "''") & "'"
        reader = New BaseDataReader(sSql)
        If reader.Read Then
            If CInt(reader(0)) >= 1 Then
                result = True
            End If
        End If
        reader.Close()

        If result Then
            ' The grouping with max(PartVersion) yields each other part with its highest version
            ' linked to that document version. Rows are added to the caller's otherPublicDocPart,
            ' which must already exist, keyed by partid; Collection.Add raises an error if the
            ' same partid comes back in two groups.
            sSql = "select partid,max(PartVersion) as PartVersion ,docID,DocVersion,TypeName,DocCreater,DocName,Viewtype from parttodoc where docid='" & Replace(docId, "'", "''") & "' and docversion=" & CInt(ver) - 1 & " and partid<>'" & Replace(partId, "'", "''") & "' group by partid,docID,DocVersion,TypeName,DocCreater,DocName,Viewtype"
            reader = New BaseDataReader(sSql)
            While reader.Read
                otherPart = New Collection
                otherPart.Add(reader("partid").ToString, "partid")
                otherPart.Add(reader("partversion").ToString, "partversion")
                otherPart.Add(reader("typename").ToString, "typename")
                otherPart.Add(reader("docid").ToString, "docid")
                otherPart.Add(reader("docversion").ToString, "docversion")
                otherPublicDocPart.Add(otherPart, reader("partid").ToString)
            End While
            reader.Close()
        End If

        Return result

    End Function
End Class
