' Reads and writes the parttopart BOM links and the parttodoc document links of part revisions.
' Every query branches on AccessDatabase.DatabaseType: for "sql" ids are compared directly and the
' quantity column is [number]; otherwise ids are compared through upper()/UCase and the quantity
' column is pdmnumber. SavePartSub is the main writer. It compares a stored signature of attribute
' values and quantity with the new one, then updates, inserts with a new serial, or does nothing,
' and when Define.g_FunctionConfig.HasView is set it repeats the change for extra view types. Both
' delete helpers remove matching cfgcondition rows after the parttopart rows, and the attachment
' lookup filters through Define.g_DocType.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.BRL.Common

Partial Public Class PartCommFunc


    ''' <summary>
    ''' 获取Bom关系的属性值
    ''' </summary>
    Public Shared Function GetBomPropertyValue(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal viewType As Integer, ByVal propertyCol As Collection, ByRef num As Integer) As Collection

        ' Only the first matching link row is used. Each ClassProperty's Name doubles as a column
        ' name, and values come back in propertyCol order, trimmed, with NULL returned as "".
        Dim strSQL As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSQL = "select * from parttopart where superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid ='" & Replace(subId, "'", "''") & "' and (viewtype=" & viewType & ")"
        Else
            strSQL = "select * from parttopart where upper(superid)='" & UCase(Replace(superId, "'", "''")) & "' and superver=" & superVer & " and upper(subid)='" & UCase(Replace(subId, "'", "''")) & "' and (viewtype=" & viewType & ")"
        End If
        Dim colReturn As New Collection
        Dim dataRead As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If dataRead.Read Then
            Dim strValue As String = ""
            Dim i As Integer
            For i = 1 To propertyCol.Count
                If Not IsDBNull(dataRead(DirectCast(propertyCol(i), ClassProperty).Name)) Then
                    strValue = Trim(dataRead(DirectCast(propertyCol(i), ClassProperty).Name))
                Else
                    strValue = ""
                End If
                colReturn.Add(strValue)
            Next
            ' num is set only when a row exists. With no row it keeps the caller's value and the
            ' result is empty.
            If AccessDatabase.DatabaseType = "sql" Then
                num = dataRead("number")
            Else
                num = dataRead("pdmnumber")
            End If
        End If
        dataRead.Close()
        Return colReturn
    End Function


    ''' <summary>
    ''' 获取零件类型的不具有的custom属性下，
    ''' </summary>
    ''' <param name="partClass"></param>
    ''' <remarks>返回的collection中多个collection，每个collection中有两个字符串，分别为属性的prop和name值</remarks>
    Public Shared Function GetPartClassCustomAttr(ByVal partClass As String) As Collection
        Dim strSql As String
        ' Returns Collections of trimmed prop and name for the class, limited to rows where the
        ' expression (attr & 256) equals 256; on SQL Server this tests the 256 bit of attr.
        strSql = "select prop,name from classprops where  (attr & 256) =256 and class= '" & Replace(partClass, "'", "''") & "'"
        Dim dataRead As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        Dim colReturn As New Collection
        While dataRead.Read
            Dim col As New Collection
            col.Add(Trim(dataRead("prop")))
            col.Add(Trim(dataRead("name")))
            colReturn.Add(col)
        End While
        dataRead.Close()
        Return colReturn
    End Function

    ''' <summary>
    ''' Lists the children of one parent revision in one view whose pmaster.attr is 0, in serial
    ''' order. Each entry holds the trimmed subid, EvvovoObjectId and name, read by position.
    ''' </summary>
    Public Shared Function GetPartUneffectSub(ByVal superId As String, ByVal superVer As Integer, ByVal viewType As Integer) As Collection
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            strSql = "select parttopart.subid,pmaster.EvvovoObjectId,pmaster.name " & _
            "from parttopart,pmaster where parttopart.subid=pmaster.id " & _
            "and parttopart.superid='" & Replace(superId, "'", "''") & "' and parttopart.superver=" & superVer & " and pmaster.attr=0" & _
            " and (parttopart.viewtype=" & viewType & ") order by parttopart.serial"
        Else
            strSql = "select parttopart.subid,pmaster.EvvovoObjectId,pmaster.name " & _
                "from parttopart,pmaster where upper(parttopart.subid)=upper(pmaster.id) " & _
                "and upper(parttopart.superid)='" & UCase(Replace(superId, "'", "''")) & "' and parttopart.superver=" & superVer & " and pmaster.attr=0" & _
                " and (parttopart.viewtype=" & viewType & ") order by parttopart.serial"
        End If


        Dim dataRead As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        Dim colReturn As New Collection
        While dataRead.Read
            Dim col As New Collection
            col.Add(Trim(dataRead(0).ToString))
            col.Add(Trim(dataRead(1).ToString))
            col.Add(Trim(dataRead(2).ToString))
            colReturn.Add(col)
        End While
        dataRead.Close()
        Return colReturn
    End Function


    Public Shared Sub DeletePartSub(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal viewType As Integer)
        Dim strSql As String
        ' subId is pasted into IN (...), so it must be a ready quoted list such as "'P1','P2'".
        ' Both statements use the same view, parent and child scope, so the configuration
        ' conditions go with the removed links.
        strSql = "delete from parttopart where viewtype=" & viewType & " and superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid in (" & subId & ")"
        AccessDatabase.ExecuteNonQuery(strSql)
        strSql = "delete from cfgcondition where viewtype=" & viewType & " and superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid  in (" & subId & ")"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub

    Public Shared Sub DeletePartSubNotInString(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String)
        Dim strSql As String
        ' The inverse of DeletePartSub, applied across all views: every child of the parent
        ' revision that is not listed in subId loses its links and conditions.
        strSql = "delete from parttopart where  superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid not in (" & subId & ")"
        AccessDatabase.ExecuteNonQuery(strSql)
        strSql = "delete from cfgcondition where superid='" & Replace(superId, "'", "''") & "' and superver=" & superVer & " and subid not in (" & subId & ")"
        AccessDatabase.ExecuteNonQuery(strSql)
    End Sub


    ''' <summary>
    ''' 保存零件的子件列表
    ''' </summary>
    ''' <param name="curPart">父件</param>
    ''' <param name="subId">子件ID</param>
    ''' <param name="colAttr">具有的属性集合</param>
    ''' <param name="colAttrValue">具有对应的属性值</param>
    ''' <param name="num">用量</param>
    ''' <param name="viewType">视图名称</param>
    Public Shared Function SavePartSub(ByVal curPart As PDMPart, ByVal subId As String, Optional ByVal colAttr As Collection = Nothing, Optional ByVal colAttrValue As Collection = Nothing, Optional ByVal num As Double = 1, Optional ByVal viewType As Integer = 0, Optional ByVal viewtypeAutoCols As Collection = Nothing) As Boolean
        Dim bRtn As Boolean = False
        Dim strSQL As String
        Dim i As Integer
        Dim strAttr As String
        Dim maxSerial As Integer

        Dim oldValue As String
        Dim curValue As String

        ' Builds a signature the database can compute for the stored row. Numeric columns are
        ' joined raw and text columns through isnull(...,''), each followed by '_'. curValue
        ' builds the same shape from colAttrValue, which must list values in colAttr order.
        ' Example: text A = "x", int B = "5" and num = 2 give isnull(A,'')+'_'+B+'_'+[number],
        ' compared against "x_5_2".
        If Not colAttr Is Nothing Then
            For i = 1 To colAttr.Count
                If DirectCast(colAttr.Item(i), ClassProperty).DataType = "int" Or DirectCast(colAttr.Item(i), ClassProperty).DataType = "float" Then
                    strAttr &= DirectCast(colAttr.Item(i), ClassProperty).Name & "+'_'+"
                Else
                    strAttr &= "isnull(" & DirectCast(colAttr.Item(i), ClassProperty).Name & ",'')+'_'+"
                End If

                curValue &= colAttrValue.Item(i).ToString & "_"

            Next

        End If
        ' The quantity ends the signature. Because the check is a text comparison, the stored
        ' quantity must render exactly as num does for the row to count as unchanged.
        curValue &= num

        Dim reader As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
        If AccessDatabase.DatabaseType = "sql" Then
            strSQL = "select " & strAttr & "[number] from parttopart where superid='" & Replace(curPart.PartID, "'", "''") & "' and superver=" & curPart.Ver & " and subid='" & Replace(subId, "'", "''") & "' and (viewtype=" & viewType & ")"
        Else
            strSQL = "select " & strAttr & "trim(t_char(pdmnumber)) from parttopart where upper(superid)='" & UCase(Replace(curPart.PartID, "'", "''")) & "' and superver=" & curPart.Ver & " and upper(subid)='" & UCase(Replace(subId, "'", "''")) & "' and (viewtype=" & viewType & ")"
        End If
        reader = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
        If reader.Read Then

            ' oldValue is the signature computed by the database for the existing link.
            oldValue = IIf(IsDBNull(reader(0).ToString()), "", reader(0).ToString()).ToString()

            If oldValue <> curValue Then '相同，则不用更新了
                '表示已经有了数据了，则只能update
                strAttr = "update parttopart set "
                If Not colAttr Is Nothing Then
                    For i = 1 To colAttr.Count
                        If DirectCast(colAttr.Item(i), ClassProperty).DataType = "int" Or DirectCast(colAttr.Item(i), ClassProperty).DataType = "float" Then
                            ' Empty numeric values are written as NULL; all other values are
                            ' quoted.
                            strAttr &= DirectCast(colAttr.Item(i), ClassProperty).Name & "=" & IIf(colAttrValue.Item(i).ToString = "", "null", "'" & Replace(colAttrValue.Item(i).ToString, "'", "''") & "'").ToString & ","
                        Else
                            strAttr &= DirectCast(colAttr.Item(i), ClassProperty).Name & "='" & Replace(colAttrValue.Item(i).ToString, "'", "''") & "',"
                        End If
                    Next
                End If
                If AccessDatabase.DatabaseType = "sql" Then
                    strAttr &= " number=" & num & " where superid='" & Replace(curPart.PartID, "'", "''") & "' and superver=" & curPart.Ver & " and subid='" & Replace(subId, "'", "''") & "'"
                Else
                    strAttr &= " pdmnumber=" & num & "  where upper(superid)='" & UCase(Replace(curPart.PartID, "'", "''")) & "' and superver=" & curPart.Ver & " and upper(subid)='" & UCase(Replace(subId, "'", "''")) & "'"
                End If
                ' strAttr keeps the SET clause and the parent/child WHERE without a view, so the
                ' same text is reused below with each extra view type from viewtypeAutoCols.
                strSQL = strAttr & " and (viewtype=" & viewType & ")"
                ' Closed before the update runs, so the reader is not held during the write.
                reader.Close()
                AccessDatabase.ExecuteNonQuery(strSQL)
                If Define.g_FunctionConfig.HasView AndAlso Not viewtypeAutoCols Is Nothing Then
                    For i = 1 To viewtypeAutoCols.Count
                        strSQL = strAttr & " and (viewtype=" & viewtypeAutoCols.Item(i).ToString & ")"
                        AccessDatabase.ExecuteNonQuery(strSQL)
                    Next
                End If

            Else
                reader.Close()
            End If
        Else
            ' There is no link in this view yet, so a new row is inserted after the current
            ' highest serial.
            reader.Close()
            If AccessDatabase.DatabaseType = "sql" Then
                ' When the parent has no children in this view, the "sql" branch returns no row
                ' and maxSerial becomes 1. The max() branch instead returns one NULL row, which
                ' gives 0 + 1 = 1.
                strSQL = "select top 1 serial from parttopart where superid='" & Replace(curPart.PartID, "'", "''") & "' and superver=" & curPart.Ver & " and (viewtype=" & viewType & ") order by serial desc"
            Else
                strSQL = "select max(serial) from parttopart where upper(superid)='" & UCase(Replace(curPart.PartID, "'", "''")) & "' and superver=" & curPart.Ver & " and (viewtype=" & viewType & ")"
            End If
            reader = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
            If Not reader.Read Then
                maxSerial = 1
            Else
                maxSerial = CInt(IIf(IsDBNull(reader(0)), 0, reader(0))) + 1
            End If
            reader.Close()
            If AccessDatabase.DatabaseType = "sql" Then
                strSQL = "insert into parttopart(superid,superver,subid,subver,[number],serial,viewtype,"
            Else
                strSQL = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial,viewtype,"
            End If
            ' strAttr now holds the attribute column list, each name followed by a comma. The copy
            ' statements below reuse it.
            strAttr = ""

            If Not colAttr Is Nothing Then
                For i = 1 To colAttr.Count
                    strAttr &= DirectCast(colAttr.Item(i), ClassProperty).Name & ","
                Next
            End If
            strSQL &= strAttr

            ' Removes the comma that ends either "viewtype," or the last attribute name.
            If Microsoft.VisualBasic.Right(strSQL, 1) = "," Then
                strSQL = Microsoft.VisualBasic.Left(strSQL, Len(strSQL) - 1)
            End If

            ' Inserts with subver 0 and serial maxSerial + 1. If the highest serial is 5,
            ' maxSerial is 6 and the row gets 7; with no children the row gets 2.
            strSQL = strSQL & ") values ('" & Replace(curPart.PartID, "'", "''") & "'," & curPart.Ver & ",'" & Replace(subId, "'", "''") & "',0," & num & "," & maxSerial + 1 & "," & viewType & ","

            ' Values are counted from colAttrValue, so it must match colAttr's count for columns
            ' and values to line up.
            If Not colAttr Is Nothing Then
                For i = 1 To colAttrValue.Count
                    strSQL &= "'" & Replace(colAttrValue.Item(i).ToString, "'", "''") & "',"
                Next
            End If
            strSQL = Microsoft.VisualBasic.Left(strSQL, Len(strSQL) - 1) & ")"
            AccessDatabase.ExecuteNonQuery(strSQL)
            ' For each extra view type with no link yet, copies the row just inserted with INSERT
            ' ... SELECT, substituting the view number as a literal. Views that already have the
            ' link are left untouched.
            If Define.g_FunctionConfig.HasView AndAlso Not viewtypeAutoCols Is Nothing Then
                For i = 1 To viewtypeAutoCols.Count
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSQL = "select superid from parttopart where superid='" & Replace(curPart.PartID, "'", "''") & "' and superver=" & curPart.Ver & " and subid='" & Replace(subId, "'", "''") & "' and viewtype=" & viewtypeAutoCols.Item(i).ToString()
                    Else
                        strSQL = "select superid from parttopart where upper(superid)='" & UCase(Replace(curPart.PartID, "'", "''")) & "' and superver=" & curPart.Ver & " and upper(subid)='" & UCase(Replace(subId, "'", "''")) & "' and viewtype=" & viewtypeAutoCols.Item(i).ToString()
                    End If
                    reader = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)
                    If Not reader.Read Then
                        reader.Close()
                        If AccessDatabase.DatabaseType = "sql" Then
                            strSQL = "insert into parttopart(superid,superver,subid,subver,[number],serial," & strAttr & "viewtype) select superid,superver,subid,subver,number,serial," & strAttr & viewtypeAutoCols.Item(i).ToString()
                        Else
                            strSQL = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial," & strAttr & "viewtype) select superid,superver,subid,subver,pdmnumber,serial," & strAttr & viewtypeAutoCols.Item(i).ToString()
                        End If
                        ' This source filter compares ids without upper() in both database
                        ' branches.
                        strSQL = strSQL & " from parttopart where superid='" & Replace(curPart.PartID, "'", "''") & "' and superver=" & curPart.Ver & " and subid='" & Replace(subId, "'", "''") & "' and viewtype=" & viewType
                        AccessDatabase.ExecuteNonQuery(strSQL)
                    Else
                        reader.Close()
                    End If
                Next
            End If
        End If
        ' The log entry is written on every path, including when nothing changed, and the function
        ' returns True whenever it completes.
        Common.BrlCommFunc.SaveToLog(curPart.EvvovoObjectId, "", "零件", Define.g_PdmSystem.CurUser, "增加子件" & subId, True, "")
        bRtn = True
        Return bRtn
    End Function

    ''' <summary>获取零件的所有图纸</summary>
    Public Shared Function GetPartDoc(ByVal partId As String, ByVal partVer As Integer, ByVal viewType As Integer) As Collection
        Dim strSql As String
        If AccessDatabase.DatabaseType = "sql" Then
            ' Both branches build the same statement. Returns the trimmed docids of the revision
            ' in the given view.
            strSql = "select docid from parttodoc where partid='" & Replace(partId, "'", "''") & "' and partversion=" & partVer & " and (viewtype=" & viewType & ")"
        Else
            strSql = "select docid from parttodoc where partid='" & Replace(partId, "'", "''") & "' and partversion=" & partVer & " and (viewtype=" & viewType & ")"
        End If
        Dim colReturn As New Collection
        Dim dataRead As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If dataRead.HasRows Then
            While dataRead.Read
                colReturn.Add(Trim(dataRead("docid").ToString))
            End While
        End If
        dataRead.Close()
        Return colReturn
    End Function


    ''' <summary>
    ''' 获取零件的所有附件
    ''' </summary>
    Public Shared Function GetPartDocFile(ByVal partId As String, ByVal partVer As Integer) As Collection
        ' Uses view type 1 when none is given.
        Return GetPartDocFile(partId, partVer, 1)
    End Function


    ''' <summary>
    ''' 获取零件的所有附件
    ''' </summary>
    Public Shared Function GetPartDocFile(ByVal partId As String, ByVal partVer As Integer, ByVal viewType As Integer) As Collection
        Dim colParentName As New Collection
        Dim col As New Collection
        Dim strSql As String
        strSql = "select docid from parttodoc where  partid='" & Replace(partId, "'", "''") & "' and partversion= " & partVer & " and (viewtype=" & viewType & ")"
        Dim dataRead As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        ' Document ids are gathered and the reader closed first, so only one reader is open while
        ' each document is queried.
        If dataRead.HasRows Then
            While dataRead.Read
                colParentName.Add(dataRead("docid").ToString)
            End While
        End If
        dataRead.Close()
        For Each docId As String In colParentName
            ' Matches the binary file whose trimmed filename equals the trimmed text of the
            ' document oid and whose docrevision equals the current revision. Str puts a leading
            ' space before positive numbers, which trim removes.
            strSql = _
            "select d.oid,b.orgname,b.filesize,currevision,doctype,holder,creater,createsoft from pdmdocmaster d,binaryfiles b,pdmdoctype t " & _
            " where trim(b.filename) = trim(Str(d.oid)) And int(b.docrevision) = d.currevision And d.doctype = t.name and d.oid ='" & docId & "'"
            dataRead = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
            If dataRead.HasRows Then
                While dataRead.Read
                    ' Only document types that g_DocType reports as part attachments are kept.
                    ' Each becomes an 8-element string array of oid, orgname, filesize,
                    ' currevision, type id, holder, creater and createsoft, with NULL filesize,
                    ' holder and createsoft stored as "".
                    If Define.g_DocType.IsPartAttachment(dataRead("doctype").ToString, False) Then
                        Dim colRec(7) As String
                        colRec(0) = dataRead("oid").ToString
                        colRec(1) = dataRead("orgname").ToString
                        colRec(2) = IIf(IsDBNull(dataRead("filesize")), "", dataRead("filesize")).ToString
                        colRec(3) = dataRead("currevision").ToString
                        colRec(4) = Define.g_DocType.GetTypeId(dataRead("doctype").ToString)
                        colRec(5) = IIf(IsDBNull(dataRead("holder")), "", dataRead("holder"))
                        colRec(6) = dataRead("creater").ToString
                        colRec(7) = IIf(IsDBNull(dataRead("createsoft")), "", dataRead("createsoft"))
                        col.Add(colRec)
                    End If
                End While
            End If
            dataRead.Close()
        Next
        Return col
    End Function

    Public Shared Function HasDocs(ByVal partId As String, ByVal partVer As Integer, ByVal viewType As Integer) As Boolean
        Dim bHasDocs As Boolean
        Dim strSql As String
        ' True when the revision has at least one document link in the view; otherwise the default
        ' False is returned.
        strSql = "select docid from parttodoc where partid='" & Replace(partId, "'", "''") & "' and partversion=" & partVer & " and (viewtype=" & viewType & ")"
        Dim reader As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
        If reader.HasRows Then
            bHasDocs = True
        End If
        reader.Close()
        Return bHasDocs
    End Function

End Class
