' Keeps a part's structure the same across several named views. Each link row in these tables
' carries a viewtype number: part to part, part to group, group to part, part to document, product
' to part, photo structure and the three condition tables. The AutoChangeViewtype functions repeat
' one add, delete or quantity change into every view listed in a caller-supplied Collection. The
' Create...View functions copy a whole structure from one view to another and recurse into
' children, using the shared createView string to remember part ids already visited. The
' view-management region registers, edits and removes view definitions. Queries are built by
' string concatenation with text passed through SqlText, and most have one form for database type
' "sql" and one where ids are upper-cased on both sides.
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.ViewType

''' <summary>
''' All members are Shared and work directly on the database through AccessDatabase, BaseDataReader
''' and BaseDataSet; the only shared state is the createView string. The AutoChangeViewtype
''' functions catch every exception and return False but open no transaction of their own, so rows
''' already written for earlier view types in the collection stay in place.
''' </summary>
Public Class ViewtypeCommFunc
    '视图索引：结构，非结构 ，附属 ，二维、三维、数字化样机、其他。

    Public Shared createView As String

#Region "用户自定义视图"

    ''' <summary>
    ''' Repeats one sub-item change under superId/superVer into each view type in ViewtypeAutoCols,
    ''' whose items are converted to numbers with CInt or CShort. subType 0 works on parttopart
    ''' rows; subType 1 and 2 work on parttogroup rows keyed by name = subId. Any other subType
    ''' changes nothing and returns the default False. AutoType "add" inserts or updates, "del"
    ''' removes the link and its condition rows, and "num" updates the quantity of existing links.
    ''' Any other AutoType does nothing and returns True.
    ''' </summary>
    Public Shared Function AutoChangeViewtype(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal subnum As Double, ByVal SubRemark As String, ByRef subSerial As Integer, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String, Optional ByVal subType As Integer = 0, Optional ByVal colBom As Collection = Nothing) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtype = True : Exit Function

        Try
            Dim I As Integer, II As Integer, sqlStr As String, rdr As BaseDataReader
            ' Quotes are escaped once here for every statement below; superVer, subnum, the serial
            ' and the view values are concatenated as numbers.
            superId = SqlText(superId)
            subId = SqlText(subId)
            SubRemark = SqlText(SubRemark)
            ' The sub item is a part linked through parttopart by subid, and every statement in
            ' this branch filters on parent id, parent version, sub id and one target view.
            If subType = 0 Then    ' 零件
                ' AutoType is lower-cased, so "Add", "ADD" and "add" select the same branch.
                Select Case LCase(AutoType)
                    Case "add"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                ' This existence check decides between insert and update for one
                                ' target view; on "sql" ids are compared directly, otherwise both
                                ' sides are upper-cased so the match ignores case.
                                sqlStr = "select * from parttopart  where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CInt(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttopart  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            ' Only HasRows is read from this reader before it is closed, so the
                            ' selected columns do not matter.
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = False Then
                                rdr.Close()

                                ' subSerial is ByRef and an unset Integer equals Nothing (0), so
                                ' the next serial is looked up only while it is 0. Once set for
                                ' the first view that needs an insert, the same serial is reused
                                ' for every later view and handed back to the caller. Example: a
                                ' highest serial of 4 in the first missing view gives 5, and 5 is
                                ' also used in the next view even if that view's highest serial
                                ' differs.
                                If subSerial = Nothing Then
                                    If AccessDatabase.DatabaseType = "sql" Then
                                        ' Both forms read the highest serial under this parent and
                                        ' view: "sql" takes the top row by descending serial, the
                                        ' other form uses max(serial), which returns one row
                                        ' holding NULL when nothing matches.
                                        sqlStr = "select top 1 serial from parttopart where superid='" & superId & "' and superver=" & superVer & " and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ") order by serial desc"
                                    Else
                                        sqlStr = "select max(serial) from parttopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                    End If
                                    rdr = New BaseDataReader(sqlStr)
                                    ' No row starts the serial at 1, and a NULL max is read as 0,
                                    ' so it also gives 1; otherwise the result is the highest
                                    ' serial plus 1. The value passes through Short, so a highest
                                    ' serial of 32767 or more raises an overflow and the function
                                    ' returns False.
                                    If rdr.Read = False Then
                                        subSerial = 1
                                    Else
                                        subSerial = CShort(CType(IIf(IsDBNull(rdr(0)), 0, rdr(0)), Short) + 1)
                                    End If
                                    rdr.Close()
                                End If

                                ' New links are written with subver 0; the quantity column is
                                ' number on "sql" and pdmnumber on the other type, a split
                                ' repeated in every statement that touches the quantity.
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "insert into parttopart(superid,superver,subid,subver,number,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & subId & "',0," & subnum & ",'" & SubRemark & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "insert into parttopart(superid,superver,subid,subver,pdmnumber,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & subId & "',0," & subnum & ",'" & SubRemark & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else

                                ' The link already exists in this view, so "add" refreshes its
                                ' quantity and remark instead of inserting a second row; the
                                ' update is built for the "sql" and "ora" types.
                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "update parttopart set number=" & subnum & ", remark='" & SubRemark & "' where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                ElseIf AccessDatabase.DatabaseType = "ora" Then
                                    sqlStr = "update parttopart set pdmnumber=" & subnum & ", remark='" & SubRemark & "' where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If
                        Next

                    ' "del" removes the part link and then any cfgcondition rows with the same
                    ' parent, version, sub part and view; the condition rows are checked and
                    ' deleted even when no link row was found.
                    Case "del"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from parttopart  where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttopart  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            ' The reader is closed on both branches before any statement runs,
                            ' because each step opens a new reader.
                            If rdr.HasRows = True Then
                                rdr.Close()
                                sqlStr = "delete from parttopart where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and viewtype=" & CShort(ViewtypeAutoCols(I))
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If

                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from cfgcondition  where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from cfgcondition  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                ' The condition rows are matched on the same parent, version, sub
                                ' part and view key as the link removed above.
                                sqlStr = "delete from cfgcondition where viewtype=" & CShort(ViewtypeAutoCols(I)) & " and superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "'"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                        Next


                    ' "num" changes only links that already exist in a view; a view without the
                    ' link is left without it.
                    Case "num"
                        For I = 1 To ViewtypeAutoCols.Count

                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from parttopart where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()

                                ' The optional colBom entries are String arrays holding a column
                                ' name and a value. Each entry adds "name='value'," ahead of the
                                ' quantity, so its trailing comma is always followed by the
                                ' quantity assignment. Example on "sql" with subnum 3 and one
                                ' entry {"remark", "a'b"}: "update parttopart set remark='a''b',
                                ' number=3 where ...".
                                sqlStr = "update parttopart set "
                                If colBom Is Nothing = False Then
                                    For II = 1 To colBom.Count
                                        sqlStr &= DirectCast(colBom(II), String())(0) & "='" & SqlText(DirectCast(colBom(II), String())(1)) & "'," '如果有属性字段设置 更新
                                    Next
                                End If
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = sqlStr & " number=" & subnum & " where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = sqlStr & " pdmnumber=" & subnum & "  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                        Next

                End Select
                ' Part handling ends here; the group branch below is reached only for other
                ' subType values.
                AutoChangeViewtype = True
                Exit Function
            End If


            ' Here subId is the group name, and grouptype is stored as subType - 1, so 1 is stored
            ' as 0 and 2 as 1.
            If subType = 1 Or subType = 2 Then    ' 1 表示组 2 表示功能
                Select Case LCase(AutoType)
                    Case "add"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from parttogroup where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttogroup where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = False Then
                                rdr.Close()
                                ' The serial rule is the same as for parts, but the highest serial
                                ' comes from parttogroup rows under this parent and view.
                                If subSerial = Nothing Then
                                    If AccessDatabase.DatabaseType = "sql" Then
                                        sqlStr = "select top 1 serial from parttogroup where superid='" & superId & "' and superver=" & superVer & " and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ") order by serial desc"
                                    Else
                                        sqlStr = "select max(serial) from parttogroup where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                    End If
                                    rdr = New BaseDataReader(sqlStr)
                                    If rdr.Read = False Then
                                        subSerial = 1
                                    Else
                                        subSerial = CShort(CType(IIf(IsDBNull(rdr(0)), 0, rdr(0)), Short) + 1)
                                    End If
                                    rdr.Close()
                                End If

                                If AccessDatabase.DatabaseType = "sql" Then
                                    ' The group type is concatenated as the number subType - 1;
                                    ' unlike part links, no subver column is written.
                                    sqlStr = "insert into parttogroup(superid,superver,name,number,grouptype,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & subId & "'," & subnum & "," & subType - 1 & ",'" & SubRemark & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "insert into parttogroup(superid,superver,name,pdmnumber,grouptype,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & subId & "'," & subnum & "," & subType - 1 & ",'" & SubRemark & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "update parttogroup set number=" & subnum & ", remark='" & SubRemark & "' where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "update parttogroup set pdmnumber=" & subnum & ", remark='" & SubRemark & "' where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If
                        Next


                    ' Removing a group link also removes cfgcondition rows whose subid is the
                    ' group name and grouptopart member rows of that group in the same view.
                    Case "del"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from parttogroup where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttogroup where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                sqlStr = "delete from parttogroup where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from cfgcondition  where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            ElseIf AccessDatabase.DatabaseType = "ora" Then
                                sqlStr = "select * from cfgcondition  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                ' cfgcondition is keyed by subid, so the group's name is matched
                                ' in that column.
                                sqlStr = "delete from cfgcondition where superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                            ' grouptopart is matched by name alone, so every member of the group
                            ' in this view is deleted, whatever its subid.
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            ElseIf AccessDatabase.DatabaseType = "ora" Then
                                sqlStr = "select * from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                sqlStr = "delete from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If

                        Next

                    ' For groups "num" updates quantity and remark of existing links only; colBom
                    ' is not applied in this branch.
                    Case "num"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from parttogroup where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from parttogroup where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "update parttogroup set number=" & subnum & ", remark='" & SubRemark & "' where superid='" & superId & "' and superver=" & superVer & " and name='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "update parttogroup set pdmnumber=" & subnum & ", remark='" & SubRemark & "' where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                        Next

                End Select

                ' Reached for subType 1 and 2 only; other subType values skip both branches and
                ' leave the result at False.
                AutoChangeViewtype = True
            End If
        Catch
            ' Any database or conversion error ends here; statements already run for earlier view
            ' types are not undone.
            AutoChangeViewtype = False
        End Try

    End Function
    ''' <summary>
    ''' Mirrors a part-to-document link into the listed view types. Unlike the structure functions,
    ''' "add" copies the row from the source view Viewtype, so docversion, typename, creator and
    ''' document name come from that row rather than from parameters. "del" removes the link from
    ''' each listed view.
    ''' </summary>
    Public Shared Function AutoChangeViewtypeDOC(ByVal PartID As String, ByVal PartVer As Integer, ByVal docID As String, ByVal docVer As Integer, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtypeDOC = True : Exit Function
        Try
            Dim i As Integer, sqlStr As String, rdr As BaseDataReader
            PartID = SqlText(PartID)
            docID = SqlText(docID)
            ' AutoType is lower-cased; any value other than "add" or "del" skips both branches and
            ' still returns True.
            Select Case LCase(AutoType)
                Case "add"
                    For i = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from parttodoc  where partid='" & PartID & "' and partversion=" & PartVer & " and docid='" & docID & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        Else
                            sqlStr = "select * from parttodoc  where upper(partid)='" & UCase(PartID) & "' and partversion=" & PartVer & " and upper(docid)='" & UCase(docID) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        ' A link already present in a target view is left as it is, so repeating
                        ' "add" does not create a second row there.
                        If rdr.HasRows = False Then
                            rdr.Close()
                            ' insert ... select writes nothing when the source view has no such
                            ' link, so "add" depends on the link already being saved in Viewtype.
                            ' The select compares ids as stored on both database types.
                            sqlStr = "insert into parttodoc(partid,partversion,docid,docversion,typename,doccreater,docname,viewtype)  select partid,partversion,docid,docversion,typename,doccreater,docname," & CShort(ViewtypeAutoCols(i)) & " from parttodoc where partid='" & PartID & "' and partversion=" & PartVer & " and docid='" & docID & "' and (viewtype=" & Viewtype & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next
                Case "del"
                    For i = 1 To ViewtypeAutoCols.Count
                        ' Each listed view is deleted from without an existence check; a delete
                        ' that matches no row affects nothing.
                        sqlStr = "delete from parttodoc where partid='" & PartID & "' and partversion=" & PartVer & " and docid='" & docID & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        AccessDatabase.ExecuteNonQuery(sqlStr)
                    Next
            End Select
            AutoChangeViewtypeDOC = True
        Catch
            AutoChangeViewtypeDOC = False
        End Try
    End Function

    ''' <summary>
    ''' Repeats a change to one prdphotopsm row into each listed view type. The row is identified by
    ''' photo id, change status, parent, parent version and sub part. Only subType 0 is handled; any
    ''' other value skips everything and returns False. subSerial is ByVal here and written as
    ''' given, with no serial lookup.
    ''' </summary>
    Public Shared Function AutoChangeViewtypeForPhoto(ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal subnum As Double, ByVal SubRemark As String, ByVal subSerial As Integer, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String, ByVal OrderId As String, ByVal OrderChangeStatus As Integer, Optional ByRef subType As Integer = 0) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtypeForPhoto = True : Exit Function

        Try
            If subType = 0 Then    ' 零件
                Dim I As Integer, sqlStr As String, rdr As BaseDataReader
                superId = SqlText(superId)
                subId = SqlText(subId)
                ' OrderId is escaped as well because it is quoted in every statement; status and
                ' view values are concatenated as numbers.
                OrderId = SqlText(OrderId)
                Select Case LCase(AutoType)
                    Case "add"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & " and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & " and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            ' A missing row is inserted with subver 0 and the caller's serial; an
                            ' existing row only has its subnum replaced.
                            If rdr.HasRows = False Then
                                rdr.Close()
                                sqlStr = "insert into prdphotopsm(photoid,superid,superver,subid,subver,subnum,serial,status,viewtype) values('" & OrderId & "','" & superId & "'," & superVer & ",'" & subId & "',0," & subnum & "," & subSerial & "," & OrderChangeStatus & "," & CShort(ViewtypeAutoCols(I)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else

                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "update prdphotopsm set subnum=" & subnum & " where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "update prdphotopsm set subnum=" & subnum & " where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If
                        Next

                    ' Each view is checked first and then deleted from with the same filter.
                    Case "del"
                        For I = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "delete from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "delete from prdphotopsm  where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)

                            Else
                                rdr.Close()
                            End If

                        Next

                    ' "num" is the update half of "add": existing rows get the new subnum, and
                    ' missing rows stay absent.
                    Case "num"
                        For I = 1 To ViewtypeAutoCols.Count

                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select * from prdphotopsm where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "select * from prdphotopsm where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            If rdr.HasRows = True Then
                                rdr.Close()
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "update prdphotopsm set subnum=" & subnum & " where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  superid='" & superId & "' and superver=" & superVer & " and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                Else
                                    sqlStr = "update prdphotopsm set subnum=" & subnum & " where photoid='" & OrderId & "' and status=" & OrderChangeStatus & "  and  upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                rdr.Close()
                            End If
                        Next

                End Select
                AutoChangeViewtypeForPhoto = True
                Exit Function
            End If
        Catch
            AutoChangeViewtypeForPhoto = False
        End Try

    End Function
    ''' <summary>
    ''' Repeats a change to one member of group Name under superId/superVer into each listed view
    ''' type. The member is a grouptopart row keyed by Name and subId, and its quantity column is
    ''' funnum on both database types. "add" inserts, or updates quantity and remark; "del" deletes;
    ''' "num" updates existing rows only.
    ''' </summary>
    Public Shared Function AutoChangeViewtypeFUN(ByVal superId As String, ByVal superVer As Integer, ByVal Name As String, ByVal subId As String, ByVal subnum As Double, ByVal SubRemark As String, ByRef subSerial As Integer, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtypeFUN = True : Exit Function
        Try

            Dim I As Integer, sqlStr As String, rdr As BaseDataReader
            superId = SqlText(superId)
            ' Name, subId and SubRemark are escaped; subnum and the serial are concatenated as
            ' numbers.
            Name = SqlText(Name)
            subId = SqlText(subId)
            SubRemark = SqlText(SubRemark)
            Select Case LCase(AutoType)
                Case "add"
                    For I = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = False Then
                            rdr.Close()
                            ' The serial lookup is scoped to the group Name as well as the parent
                            ' and view; subSerial is ByRef and reused after the first lookup, as
                            ' in AutoChangeViewtype.
                            If subSerial = Nothing Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "select top 1 serial from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ") order by serial desc"
                                Else
                                    sqlStr = "select max(serial) from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                rdr = New BaseDataReader(sqlStr)
                                If rdr.Read = False Then
                                    subSerial = 1
                                Else
                                    ' The value is converted through Short here too, so a highest
                                    ' serial of 32767 or more raises an overflow and the function
                                    ' returns False.
                                    subSerial = CShort(CType(IIf(IsDBNull(rdr(0)), 0, rdr(0)), Short) + 1)
                                End If
                                rdr.Close()
                            End If

                            ' A new member row gets an empty remark; SubRemark is written only by
                            ' the update branch when the row already exists.
                            sqlStr = "insert into grouptopart(superid,superver,name,subid,subver,funnum,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & Name & "','" & subId & "',0," & subnum & ",'" & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "update grouptopart set funnum=" & subnum & ", remark='" & SubRemark & "' where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "update grouptopart set funnum=" & subnum & ", remark='" & SubRemark & "' where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        End If
                    Next


                Case "del"
                    For I = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = True Then
                            rdr.Close()
                            sqlStr = "delete from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next
                Case "num"
                    For I = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from grouptopart  where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from grouptopart  where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = True Then
                            rdr.Close()
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "update grouptopart set funnum=" & subnum & ", remark='" & SubRemark & "' where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "update grouptopart set funnum=" & subnum & ", remark='" & SubRemark & "' where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next
            End Select
            ' Reached for every AutoType once the loops finish, including an unknown AutoType,
            ' which runs no statement.
            AutoChangeViewtypeFUN = True
        Catch
            AutoChangeViewtypeFUN = False
        End Try
    End Function
    ''' <summary>
    ''' Mirrors group membership only. "add" inserts a grouptopart row in each listed view where the
    ''' member is missing and leaves existing rows untouched. "del" removes the member and its
    ''' cfggroupcondition rows. There is no "num" branch, so that AutoType does nothing and returns
    ''' True.
    ''' </summary>
    Public Shared Function AutoChangeViewtypeGRP(ByVal superId As String, ByVal superVer As Integer, ByVal Name As String, ByVal subId As String, ByVal subnum As Double, ByVal SubRemark As String, ByRef subSerial As Integer, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtypeGRP = True : Exit Function
        Try
            Dim I As Integer, sqlStr As String, rdr As BaseDataReader
            superId = SqlText(superId)
            Name = SqlText(Name)
            subId = SqlText(subId)
            Select Case LCase(AutoType)
                Case "add"
                    For I = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = False Then
                            rdr.Close()
                            ' subSerial starts from the caller's value. AutoCloneGrpOrFunPSM
                            ' passes a literal 0, so each of its calls looks the serial up again;
                            ' within one call, the value found for the first missing view is
                            ' reused for the rest.
                            If subSerial = Nothing Then
                                If AccessDatabase.DatabaseType = "sql" Then
                                    sqlStr = "select top 1 serial from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ") order by serial desc"
                                Else
                                    sqlStr = "select max(serial) from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                                End If
                                rdr = New BaseDataReader(sqlStr)
                                If rdr.Read = False Then
                                    subSerial = 1
                                Else
                                    subSerial = CShort(CType(IIf(IsDBNull(rdr(0)), 0, rdr(0)), Short) + 1)
                                End If
                                rdr.Close()
                            End If

                            If AccessDatabase.DatabaseType = "sql" Then
                                ' Both database types use the same statement; a new member row
                                ' gets no quantity value and an empty remark.
                                sqlStr = "insert into grouptopart(superid,superver,name,subid,subver,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & Name & "','" & subId & "',0,'" & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                            Else
                                sqlStr = "insert into grouptopart(superid,superver,name,subid,subver,remark,serial,viewtype) values('" & superId & "'," & superVer & ",'" & Name & "','" & subId & "',0,'" & "'," & subSerial & "," & CShort(ViewtypeAutoCols(I)) & ")"
                            End If
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next


                Case "del"
                    For I = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from grouptopart where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = True Then
                            rdr.Close()
                            sqlStr = "delete from grouptopart where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If


                        ' The member's cfggroupcondition rows in this view are removed whether or
                        ' not a member row was found.
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from cfggroupcondition where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        Else
                            sqlStr = "select * from cfggroupcondition where upper(superid)='" & UCase(superId) & "' and superver=" & superVer & " and upper(name)='" & UCase(Name) & "' and upper(subid)='" & UCase(subId) & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                        End If

                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = True Then
                            rdr.Close()
                            sqlStr = "delete from cfggroupcondition where superid='" & superId & "' and superver=" & superVer & " and name='" & Name & "' and subid='" & subId & "' and (viewtype=" & CShort(ViewtypeAutoCols(I)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next

            End Select
            AutoChangeViewtypeGRP = True
        Catch
            AutoChangeViewtypeGRP = False
        End Try
    End Function
    ''' <summary>
    ''' Mirrors a product-to-part link into the listed view types. "add" inserts a producttopart row
    ''' where a view lacks it; "del" removes the link together with its CfgPrdCondition rows. Any
    ''' other AutoType does nothing and returns True.
    ''' </summary>
    Public Shared Function AutoChangeViewtypePRD(ByVal prdid As String, ByVal PartID As String, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String) As Boolean
        '如果没有自动设置的视图返回TRUE
        If ViewtypeAutoCols.Count = 0 Then AutoChangeViewtypePRD = True : Exit Function
        Try
            Dim i As Integer, sqlStr As String, rdr As BaseDataReader
            prdid = SqlText(prdid)
            PartID = SqlText(PartID)
            Select Case LCase(AutoType)
                Case "add"
                    For i = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from producttopart where prdid='" & prdid & "' and partid='" & PartID & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        Else
                            sqlStr = "select * from producttopart where upper(prdid)='" & UCase(prdid) & "' and upper(partid)='" & UCase(PartID) & "' and (viewtype =" & CShort(ViewtypeAutoCols(i)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = False Then
                            rdr.Close()
                            ' A product link holds only product id, part id and view type, so no
                            ' serial or quantity is needed.
                            sqlStr = "insert into producttopart(prdid,partid,viewtype) values('" & prdid & "','" & PartID & "'," & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next

                Case "del"
                    For i = 1 To ViewtypeAutoCols.Count
                        If AccessDatabase.DatabaseType = "sql" Then
                            sqlStr = "select * from producttopart where prdid='" & prdid & "' and partid='" & PartID & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        Else
                            sqlStr = "select * from producttopart where upper(prdid)='" & UCase(prdid) & "' and upper(partid)='" & UCase(PartID) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                        End If
                        rdr = New BaseDataReader(sqlStr)
                        If rdr.HasRows = True Then
                            rdr.Close()
                            ' Both deletes compare upper-cased ids on every database type, so
                            ' their match ignores case even on "sql".
                            sqlStr = "delete from producttopart where upper(prdid)='" & UCase(prdid) & "' and upper(partid)='" & UCase(PartID) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                            sqlStr = "delete from CfgPrdCondition where upper(prdid)='" & UCase(prdid) & "' and upper(partid)='" & UCase(PartID) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Else
                            rdr.Close()
                        End If
                    Next
            End Select
            AutoChangeViewtypePRD = True
        Catch
            AutoChangeViewtypePRD = False
        End Try
    End Function
    ''' <summary>
    ''' Mirrors one configuration condition into the listed view types, with m_type choosing the
    ''' table. "prt" uses cfgcondition, "grp" uses cfggroupcondition, also keyed by Name, and "prd"
    ''' uses cfgprdcondition with superId as product id and subId as part id. Conditions are matched
    ''' with LIKE, so % or _ inside Condition act as wildcards. An empty collection reaches True
    ''' with no statements run.
    ''' </summary>
    Public Shared Function AutoChangeViewtypePrtCFG(ByVal superId As String, ByVal superVer As Integer, ByVal Name As String, ByVal subId As String, ByVal Condition As String, ByVal OperatorName As String, ByVal Result As String, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection, ByVal AutoType As String, ByVal m_type As String) As Boolean
        ' listno starts at 0, which equals Nothing. It is fetched from
        ' ConfigurationCommFunc.GetCfgListNo for the first view type that needs an insert, and
        ' every later insert in the same call reuses it, so the condition gets one list number in
        ' all views.
        Dim listno As Short
        AutoChangeViewtypePrtCFG = False
        Try
            Dim i As Integer, sqlStr As String, rdr As BaseDataReader
            If LCase(m_type) = "prt" Then
                Select Case LCase(AutoType)
                    Case "add"
                        For i = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select superid from cfgcondition  where superid='" & SqlText(superId) & "' and superver=" & superVer & " and subid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            Else
                                sqlStr = "select superid from cfgcondition  where upper(superid)='" & SqlText(UCase(superId)) & "' and superver=" & superVer & " and upper(subid)='" & SqlText(UCase(subId)) & "' and upper(condition) like '" & SqlText(UCase(Condition)) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            ' For "prt", a missing condition is inserted with operator and value,
                            ' and a condition already present has only those two replaced, keeping
                            ' its list number.
                            If rdr.HasRows = False Then
                                If listno = Nothing Then
                                    ' The list number is requested with the first view needing an
                                    ' insert, kind code 0 and an empty name; the "grp" branch
                                    ' passes 2 with the group name, and "prd" passes 1.
                                    listno = ConfigurationCommFunc.GetCfgListNo(superId, superVer, subId, CInt(ViewtypeAutoCols(i)), 0, "")
                                End If

                                sqlStr = "insert into cfgcondition(superid,superver,subid,listno,logicoperation,value,condition,viewtype)  values('" & SqlText(superId) & "'," & superVer & ",'" & SqlText(subId) & "'," & listno & ",'" & SqlText(OperatorName) & "','" & SqlText(Result) & "','" & SqlText(Condition) & "'," & CShort(ViewtypeAutoCols(i)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            Else
                                sqlStr = "update cfgcondition set logicoperation='" & SqlText(OperatorName) & "',value='" & SqlText(Result) & "' where superid='" & SqlText(superId) & "' and superver=" & superVer & " and subid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If
                            rdr.Close()
                        Next

                    Case "del"
                        For i = 1 To ViewtypeAutoCols.Count
                            ' Deletion has no existence check and matches Condition with LIKE, so
                            ' a Condition of "%" removes every condition of that sub item in the
                            ' view.
                            sqlStr = "delete from cfgcondition where superid='" & SqlText(superId) & "' and superver=" & superVer & " and subid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)


                        Next

                End Select
                AutoChangeViewtypePrtCFG = True
                Exit Function
            End If
            If LCase(m_type) = "grp" Then
                Select Case LCase(AutoType)
                    Case "add"
                        For i = 1 To ViewtypeAutoCols.Count
                            If AccessDatabase.DatabaseType = "sql" Then
                                sqlStr = "select superid from cfggroupcondition  where superid='" & SqlText(superId) & "' and superver=" & superVer & " and name='" & SqlText(Name) & "' and subid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            Else
                                sqlStr = "select superid from cfggroupcondition  where upper(superid)='" & SqlText(UCase(superId)) & "' and superver=" & superVer & " and upper(name)='" & SqlText(UCase(Name)) & "' and upper(subid)='" & SqlText(UCase(subId)) & "' and upper(condition) like '" & SqlText(UCase(Condition)) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            ' For groups a condition already present is left unchanged; only
                            ' missing ones are inserted.
                            If rdr.HasRows = False Then
                                If listno = Nothing Then
                                    listno = ConfigurationCommFunc.GetCfgListNo(superId, superVer, subId, CInt(ViewtypeAutoCols(i)), 2, Name)
                                End If
                                sqlStr = "insert into cfggroupcondition(superid,superver,name,subid,listno,condition,viewtype)  values('" & SqlText(superId) & "'," & superVer & ",'" & SqlText(Name) & "','" & SqlText(subId) & "'," & listno & ",'" & SqlText(Condition) & "'," & CShort(ViewtypeAutoCols(i)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If
                            rdr.Close()
                        Next
                    Case "del"
                        For i = 1 To ViewtypeAutoCols.Count
                            sqlStr = "delete from cfggroupcondition where superid='" & SqlText(superId) & "' and superver=" & superVer & " and name='" & SqlText(Name) & "' and subid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Next
                End Select
                AutoChangeViewtypePrtCFG = True
                Exit Function
            End If
            ' m_type is compared without LCase here, so only lowercase "prd" selects product
            ' conditions, while "prt" and "grp" match in any case; any other value leaves the
            ' result False.
            If m_type = "prd" Then
                Select Case LCase(AutoType)
                    Case "add"
                        For i = 1 To ViewtypeAutoCols.Count

                            If AccessDatabase.DatabaseType = "sql" Then
                                ' Product conditions use prdid and partid in place of superid and
                                ' subid, so superVer is not part of their key.
                                sqlStr = "select prdid from cfgprdcondition  where prdid='" & SqlText(superId) & "' and partid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            Else
                                sqlStr = "select prdid from cfgprdcondition  where upper(prdid)='" & SqlText(UCase(superId)) & "' and upper(partid)='" & SqlText(UCase(subId)) & "' and upper(condition) like '" & SqlText(UCase(Condition)) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            End If
                            rdr = New BaseDataReader(sqlStr)
                            ' Only missing rows are inserted, with no operator or value; superVer
                            ' is used only for the list number request.
                            If rdr.HasRows = False Then
                                If listno = Nothing Then
                                    listno = ConfigurationCommFunc.GetCfgListNo(superId, superVer, subId, CInt(ViewtypeAutoCols(i)), 1, "")
                                End If
                                sqlStr = "insert into cfgprdcondition(prdid,partid,listno,condition,viewtype)  values('" & SqlText(superId) & "','" & SqlText(subId) & "'," & listno & ",'" & SqlText(Condition) & "'," & CShort(ViewtypeAutoCols(i)) & ")"
                                AccessDatabase.ExecuteNonQuery(sqlStr)
                            End If

                            rdr.Close()
                        Next
                    Case "del"
                        For i = 1 To ViewtypeAutoCols.Count
                            sqlStr = "delete from cfgprdcondition where prdid='" & SqlText(superId) & "' and partid='" & SqlText(subId) & "' and condition like '" & SqlText(Condition) & "' and (viewtype=" & CShort(ViewtypeAutoCols(i)) & ")"
                            AccessDatabase.ExecuteNonQuery(sqlStr)
                        Next
                End Select
                AutoChangeViewtypePrtCFG = True
            End If
        Catch
            AutoChangeViewtypePrtCFG = False
        End Try

    End Function
    ''' <summary>
    ''' Spreads an existing group named strName under NewSuperId/NewSuperVer from view Viewtype into
    ''' every view in ViewtypeAutoCols. It reads the group's rows in Viewtype and replays each as an
    ''' "add" call. iType 1 replays grouptopart members, cfggroupcondition rows and cfgcondition
    ''' rows whose subid is strName; iType 2 replays members and cfgcondition rows only. The
    ''' replayed calls' results are not checked, and any other iType does nothing and returns True.
    ''' </summary>
    Public Shared Function AutoCloneGrpOrFunPSM(ByVal iType As Integer, ByVal NewSuperId As String, ByVal NewSuperVer As Integer, ByVal strName As String, ByVal Viewtype As Integer, ByVal ViewtypeAutoCols As Collection) As Boolean
        AutoCloneGrpOrFunPSM = False
        Try
            If iType = 1 Then
                Dim rdr As BaseDataReader
                Dim sqlstr As String
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "select * from grouptopart where superid='" & SqlText(NewSuperId) & "' and superver=" & NewSuperVer & " and name='" & SqlText(strName) & "' and (viewtype=" & Viewtype & ")"
                Else
                    sqlstr = "select * from grouptopart where upper(superid)='" & SqlText(UCase(NewSuperId)) & "' and superver=" & NewSuperVer & " and upper(name)='" & SqlText(UCase(strName)) & "' and (viewtype=" & Viewtype & ")"
                End If
                rdr = New BaseDataReader(sqlstr)
                While rdr.Read
                    ' Quantity 0, an empty remark and serial 0 are passed; AutoChangeViewtypeGRP
                    ' writes no quantity or remark and looks up a fresh serial for each call.
                    AutoChangeViewtypeGRP(NewSuperId, NewSuperVer, strName, Trim(rdr("subId").ToString), 0, "", 0, Viewtype, ViewtypeAutoCols, "add")
                End While
                ' Each reader is closed before the next table is read.
                rdr.Close()

                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "select * from cfggroupcondition where superid='" & SqlText(NewSuperId) & "' and superver=" & NewSuperVer & " and name='" & SqlText(strName) & "' and (viewtype =" & Viewtype & ")"
                Else
                    sqlstr = "select * from cfggroupcondition where upper(superid)='" & SqlText(UCase(NewSuperId)) & "' and superver=" & NewSuperVer & " and upper(name)='" & SqlText(UCase(strName)) & "' and (viewtype=" & Viewtype & ")"
                End If
                rdr = New BaseDataReader(sqlstr)
                While rdr.Read
                    ' Operator and value are passed empty because the "grp" branch of
                    ' AutoChangeViewtypePrtCFG does not write them.
                    AutoChangeViewtypePrtCFG(NewSuperId, NewSuperVer, strName, Trim(rdr("subId").ToString), Trim(rdr("Condition").ToString), "", "", Viewtype, ViewtypeAutoCols, "add", "grp")
                End While
                rdr.Close()

                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "select * from cfgcondition where superid='" & SqlText(NewSuperId) & "' and superver=" & NewSuperVer & " and subid='" & SqlText(strName) & "' and (viewtype=" & Viewtype & ")"
                Else
                    sqlstr = "select * from cfgcondition where upper(superid)='" & SqlText(UCase(NewSuperId)) & "' and superver=" & NewSuperVer & " and upper(subid)='" & SqlText(UCase(strName)) & "' and (viewtype=" & Viewtype & ")"
                End If
                rdr = New BaseDataReader(sqlstr)
                While rdr.Read
                    ' A NULL value is sent as a single space, and Name is empty because the "prt"
                    ' branch does not use it.
                    AutoChangeViewtypePrtCFG(NewSuperId, NewSuperVer, "", Trim(rdr("subId").ToString), Trim(rdr("Condition").ToString), Trim(rdr("LogicOperation").ToString), IIf(IsDBNull(rdr("Value")), " ", rdr("Value")).ToString, Viewtype, ViewtypeAutoCols, "add", "prt")

                End While
                rdr.Close()
            ElseIf iType = 2 Then
                Dim rdr As BaseDataReader
                Dim sqlstr As String
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "select * from grouptopart where superid='" & SqlText(NewSuperId) & "' and superver=" & NewSuperVer & " and name='" & SqlText(strName) & "' and (viewtype =" & Viewtype & ")"
                Else
                    sqlstr = "select * from grouptopart where upper(superid)='" & SqlText(UCase(NewSuperId)) & "' and superver=" & NewSuperVer & " and upper(name)='" & SqlText(UCase(strName)) & "' and (viewtype=" & Viewtype & ")"
                End If
                rdr = New BaseDataReader(sqlstr)
                While rdr.Read
                    AutoChangeViewtypeGRP(NewSuperId, NewSuperVer, strName, Trim(rdr("subId").ToString), 0, "", 0, Viewtype, ViewtypeAutoCols, "add")
                End While
                rdr.Close()

                If AccessDatabase.DatabaseType = "sql" Then
                    sqlstr = "select * from cfgcondition where superid='" & SqlText(NewSuperId) & "' and superver=" & NewSuperVer & " and subid='" & SqlText(strName) & "' and (viewtype=" & Viewtype & ")"
                Else
                    sqlstr = "select * from cfgcondition where upper(superid)='" & SqlText(UCase(NewSuperId)) & "' and superver=" & NewSuperVer & " and upper(subid)='" & SqlText(UCase(strName)) & "' and (viewtype=" & Viewtype & ")"
                End If
                rdr = New BaseDataReader(sqlstr)
                While rdr.Read
                    ' Here a NULL value becomes an empty string through ToString and Trim rather
                    ' than a space, and strName is passed as Name, which the "prt" branch ignores.
                    AutoChangeViewtypePrtCFG(NewSuperId, NewSuperVer, strName, Trim(rdr("subId").ToString), Trim(rdr("Condition").ToString), Trim(rdr("LogicOperation").ToString), Trim(rdr("Value").ToString), Viewtype, ViewtypeAutoCols, "add", "prt")
                End While
                rdr.Close()
            End If
            AutoCloneGrpOrFunPSM = True
        Catch
            AutoCloneGrpOrFunPSM = False
        End Try
    End Function

    ''' <summary>
    ''' Reports whether photo PhotoId has any structure row in the named view; ViewtypeName is ByRef
    ''' but only read.
    ''' </summary>
    Public Shared Function CheckPhotoViewType(ByVal PhotoId As String, ByRef ViewtypeName As String) As Boolean
        Dim rdr As BaseDataReader
        Dim sqlStr As String
        Dim viewtype = g_View.GetValueFromName(ViewtypeName)
        Dim HasView As Boolean = False
        PhotoId = SqlText(PhotoId)
        If AccessDatabase.DatabaseType = "sql" Then
            sqlStr = "select * from prdphotopsm where photoid='" & PhotoId & "' and (viewtype=" & viewtype & ")"
        Else
            sqlStr = "select * from prdphotopsm where upper(photoid)='" & UCase(PhotoId) & "' and (viewtype=" & viewtype & ")"
        End If
        rdr = New BaseDataReader(sqlStr)
        ' Only the presence of a row matters, so no row is read before closing.
        If rdr.HasRows = True Then
            HasView = True
        Else
            HasView = False
        End If
        rdr.Close()
        Return HasView
    End Function

    ''' <summary>
    ''' Answers whether a part ("part") or product ("prd") already has content in the named view.
    ''' For a part, parttopart, parttogroup and parttodoc are checked in that order, stopping at the
    ''' first hit. A product checks producttopart only. The Create...View functions skip copying
    ''' when this returns True.
    ''' </summary>
    Public Shared Function CheckViewType(ByVal partId As String, ByVal viewTypeName As String, ByVal Optional prdOrPart As String = "part", ByVal Optional partVer As Integer = 0) As Boolean
        Dim sqlStr As String = ""
        ' A part with no structure in any view reports True, so callers treat it as having nothing
        ' to copy; partVer is used only by HasPsm.
        If prdOrPart = "part" Then If HasPsm(partId, partVer) = False Then Return True
        partId = SqlText(partId)

        CheckViewType = False
        Dim viewType As Integer = g_View.GetValueFromName(viewTypeName)
        '查询是否有
        Select Case prdOrPart
            Case "part" '查询是否有视图索引：结构，非结构 ，附属 ，二维、三维、数字化样机、其他。
                If AccessDatabase.DatabaseType = "sql" Then
                    ' The view checks filter on id and viewtype only, so a row under any version
                    ' of the part counts.
                    sqlStr = "select * from parttopart where superid='" & partId & "' and (viewtype=" & viewType & ")"
                Else
                    sqlStr = "select * from parttopart where upper(superid)='" & UCase(partId) & "' and (viewtype=" & viewType & ")"
                End If

            Case "prd"
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlStr = "select * from producttopart where prdid='" & partId & "' and (viewtype=" & viewType & ")"
                Else
                    sqlStr = "select * from producttopart where upper(prdid)='" & UCase(partId) & "' and (viewtype=" & viewType & ")"
                End If
        End Select
        Dim rdr As New BaseDataReader(sqlStr)
        If rdr.HasRows = True Then
            CheckViewType = True
            rdr.Close()
        ElseIf prdOrPart = "prd" Then
            CheckViewType = False
            rdr.Close()
        Else
            rdr.Close()
            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "select * from parttogroup where superid='" & partId & "' and viewtype=" & viewType & ""
            Else
                sqlStr = "select * from parttogroup where upper(superid)='" & UCase(partId) & "' and viewtype=" & viewType & ""
            End If
            rdr = New BaseDataReader(sqlStr)
            If rdr.HasRows = True Then
                CheckViewType = True
                rdr.Close()
            Else
                rdr.Close()
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlStr = "select * from parttodoc where partid='" & partId & "' and viewtype=" & viewType & ""
                Else
                    sqlStr = "select * from parttodoc where upper(partid)='" & UCase(partId) & "' and viewtype=" & viewType & ""
                End If
                rdr = New BaseDataReader(sqlStr)
                If rdr.HasRows = True Then
                    CheckViewType = True
                    rdr.Close()
                Else
                    rdr.Close()
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' True when the part is a parent in parttopart or parttogroup, or owns a parttodoc row, in any
    ''' view type. On "sql" every version counts; on the other type only PartVer counts, so the
    ''' default 0 that CheckViewType passes matches only version 0 there.
    ''' </summary>
    Public Shared Function HasPsm(ByVal PartID As String, ByVal PartVer As Integer) As Boolean
        HasPsm = False
        Dim sqlStr As String
        PartID = SqlText(PartID)
        If AccessDatabase.DatabaseType = "sql" Then
            sqlStr = "select superid from parttopart where superid='" & PartID & "'"
        Else
            sqlStr = "select superid from parttopart where upper(superid)='" & UCase(PartID) & "' and superver=" & PartVer & ""
        End If

        Dim rdr As New BaseDataReader(sqlStr)
        ' The checks stop at the first table with a row, closing each reader before the next
        ' query.
        If rdr.HasRows = True Then
            rdr.Close()
            Return True
        Else
            rdr.Close()

            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "select superid from parttogroup where superid='" & PartID & "'"
            Else
                sqlStr = "select superid from parttogroup where upper(superid)='" & UCase(PartID) & "' and superver=" & PartVer & ""
            End If
            rdr = New BaseDataReader(sqlStr)
            If rdr.HasRows = True Then
                rdr.Close()
                Return True
            Else
                rdr.Close()
                If AccessDatabase.DatabaseType = "sql" Then
                    sqlStr = "select partid from parttodoc where partid='" & PartID & "'"
                Else
                    sqlStr = "select partid from parttodoc where upper(partid)='" & UCase(PartID) & "' and partversion=" & PartVer & ""
                End If
                rdr = New BaseDataReader(sqlStr)
                If rdr.HasRows = True Then
                    rdr.Close()
                    Return True
                End If
                rdr.Close()
                Return False
            End If
        End If
    End Function
    '复制视图
    Public Shared Function CreatePhotoPsmView(ByVal PhotoId As String, ByVal ViewtypeName1 As String, ByVal ViewtypeName2 As String) As Boolean
        ' Copies every prdphotopsm row of the photo from view ViewtypeName1 into view
        ' ViewtypeName2 with one insert ... select, keeping all other columns; it returns False
        ' only when an exception is caught.
        Dim sqlStr As String
        Try

            ' Both names become numbers through g_View.GetValueFromName; the copy writes viewtype2
            ' in place of each row's view value.
            Dim viewtype1 = g_View.GetValueFromName(ViewtypeName1)
            Dim viewtype2 = g_View.GetValueFromName(ViewtypeName2)
            PhotoId = SqlText(PhotoId)
            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "select * from prdphotopsm where photoid='" & PhotoId & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlStr = "select * from prdphotopsm where upper(photoid)='" & UCase(PhotoId) & "' and viewtype=" & viewtype1 & ""
            End If
            Dim rdr As New BaseDataReader(sqlStr)

            ' An empty source view counts as success with nothing to copy.
            If rdr.HasRows = False Then
                CreatePhotoPsmView = True
                rdr.Close()
                Exit Function
            End If
            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "insert into prdphotopsm(photoid,superid,superver,subid,subver,subnum,serial,status,viewtype) " & _
                          " select photoid,superid,superver,subid,subver,subnum,serial,status," & viewtype2 & _
                          " from prdphotopsm where photoid='" & PhotoId & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlStr = "insert into prdphotopsm(photoid,superid,superver,subid,subver,subnum,serial,status,viewtype) " & _
                          " select photoid,superid,superver,subid,subver,subnum,serial,status," & viewtype2 & _
                          " from prdphotopsm where upper(photoid)='" & UCase(PhotoId) & "' and (viewtype=" & viewtype1 & ")"
            End If

            AccessDatabase.ExecuteNonQuery(sqlStr)
            rdr.Close()
            CreatePhotoPsmView = True
        Catch
            CreatePhotoPsmView = False
        End Try
    End Function
    ''' <summary>
    ''' Copies a product's producttopart rows from one view to another. Each listed part's structure
    ''' is then copied with CreatePsmView, unless CheckViewType finds the part already present in
    ''' the target view. Each part id is appended to createView followed by "&lt;$$&gt;", whether or
    ''' not it was copied, so later CreatePsmView recursion can skip it.
    ''' </summary>
    Public Shared Function CreateProductPsmView(ByVal prdid As String, ByVal ViewtypeName1 As String, ByVal ViewtypeName2 As String) As Boolean
        Dim sqlStr As String
        Try

            Dim viewtype1 = g_View.GetValueFromName(ViewtypeName1)
            Dim viewtype2 = g_View.GetValueFromName(ViewtypeName2)
            prdid = SqlText(prdid)

            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "select * from producttopart where prdid='" & prdid & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlStr = "select * from producttopart where upper(prdid)='" & UCase(prdid) & "' and (viewtype=" & viewtype1 & ")"
            End If
            Dim rdr As New BaseDataReader(sqlStr)
            If rdr.HasRows = False Then
                CreateProductPsmView = True
                rdr.Close()

                Exit Function
            End If
            Dim partColl As New Collection
            While rdr.Read
                ' The part ids are gathered and the reader closed before the insert and the
                ' recursive copies run their own queries.
                partColl.Add(Trim(CType(rdr("partid"), String)))
            End While
            rdr.Close()

            If AccessDatabase.DatabaseType = "sql" Then
                sqlStr = "insert into producttopart(prdid,partid,viewtype)" & _
                             " select prdid,partid," & viewtype2 & " from producttopart" & _
                             " where prdid='" & prdid & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlStr = "insert into producttopart(prdid,partid,viewtype)" & _
                             " select prdid,partid," & viewtype2 & " from producttopart" & _
                             " where upper(prdid)='" & UCase(prdid) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlStr)
            For i As Integer = 1 To partColl.Count
                ' CheckViewType is called with its defaults, "part" and version 0, so a part with
                ' no structure in any view reports True and is skipped.
                If CheckViewType(CStr(partColl(i)), ViewtypeName2) = False Then
                    CreatePsmView(CStr(partColl(i)), ViewtypeName1, ViewtypeName2)
                End If
                ' createView is only appended to in this class and never cleared, so ids marked by
                ' earlier calls stay marked.
                createView = createView & CStr(partColl(i)) & "<$$>"
            Next
            ' True is returned even if a CreatePsmView call failed, since its result is not
            ' checked.
            CreateProductPsmView = True
        Catch
            CreateProductPsmView = False
        End Try
    End Function
    '通过循环获取零件属性值
    Public Shared Function CreatePsmView(ByVal PartID As String, ByVal ViewtypeName1 As String, ByVal ViewtypeName2 As String) As Boolean
        ' Copies one part's structure from view ViewtypeName1 to ViewtypeName2: part links, group
        ' links, group members, document links and both condition tables. It recurses into sub
        ' parts and group members not yet in createView and without content in the target view.
        ' Rows of every version of PartID are copied, since no superver filter applies. There is
        ' no transaction, so an error leaves the copies made so far and returns False.
        Dim cp As ClassProperty
        Dim i As Integer
        Dim viewPro As String = ""
        Dim rdr As BaseDataReader
        Try
            Dim viewtype1 = g_View.GetValueFromName(ViewtypeName1)
            Dim viewtype2 = g_View.GetValueFromName(ViewtypeName2)
            PartID = SqlText(PartID)
            ' Extra parttopart columns come from g_GetPartProp entries whose ClsId is
            ' "parttopart", except "number", since the quantity column is named explicitly.
            ' Example: properties material and color give "material,color,", spliced into both the
            ' column list and the select list just before viewtype.
            For i = 1 To g_GetPartProp.Count
                cp = CType(g_GetPartProp(i), ClassProperty)
                If Not cp.Name = "number" And cp.ClsId = "parttopart" Then
                    viewPro = viewPro & cp.Name & ","
                End If
            Next
            Dim sqlstr As String
            Dim rdsub As BaseDataSet
            If AccessDatabase.DatabaseType = "sql" Then
                ' On "sql" the quantity column is written as [number] in the column list; the
                ' select side names it plainly.
                sqlstr = "insert into parttopart(superid,superver,subid,subver,[number],serial," & viewPro & "viewtype) "
            Else
                sqlstr = "insert into parttopart(superid,superver,subid,subver,pdmnumber,serial," & viewPro & "viewtype) "
            End If

            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = sqlstr & " select superid,superver,subid,subver,number,serial," & viewPro & viewtype2 & " from parttopart where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = sqlstr & " select superid,superver,subid,subver,pdmnumber,serial," & viewPro & viewtype2 & " from parttopart where  upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            ' The part's own links are copied before recursing, so when a child's structure leads
            ' back to this part, CheckViewType already finds it in the target view and the
            ' recursion stops there.
            AccessDatabase.ExecuteNonQuery(sqlstr)

            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "select subid from parttopart where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "select subid from parttopart where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If

            ' The sub part ids are loaded into a BaseDataSet and walked with CurrentDataRow and
            ' MoveNext while recursive calls run.
            rdsub = New BaseDataSet("parttopart")
            rdsub.DbSelectFullSql(sqlstr)
            While rdsub.EOF = False
                ' An id counts as visited only with "<$$>" on both sides of it in createView.
                ' CheckViewType gets version 1 here, which affects only HasPsm on non-"sql"
                ' databases. The id is marked after its recursive copy returns.
                If InStr(createView, "<$$>" & Trim(CStr(rdsub.CurrentDataRow()("subid"))) & "<$$>") = 0 Then
                    If CheckViewType(Trim(CStr(rdsub.CurrentDataRow()("subid"))), ViewtypeName2, "part", 1) = False Then
                        CreatePsmView(Trim(CStr(rdsub.CurrentDataRow()("subid"))), ViewtypeName1, ViewtypeName2)
                    End If
                    createView = createView & Trim(CStr(rdsub.CurrentDataRow()("subid"))) & "<$$>"
                End If
                rdsub.MoveNext()
            End While

            ' Group links and group members are copied next, and members are then walked like sub
            ' parts so their structures follow into the target view.
            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "insert into parttogroup(superid,superver,name,[number],grouptype,remark,serial,viewtype) " & _
                       " select superid,superver,name,number,grouptype,remark,serial," & viewtype2 & _
                       " from parttogroup where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "insert into parttogroup(superid,superver,name,pdmnumber,grouptype,remark,serial,viewtype) " & _
                       " select superid,superver,name,pdmnumber,grouptype,remark,serial," & viewtype2 & _
                       " from parttogroup where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr)

            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "insert into grouptopart(superid,superver,name,subid,subver,funnum,remark,serial,viewtype) " & _
                       " select superid,superver,name,subid,subver,funnum,remark,serial," & viewtype2 & _
                       " from grouptopart where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "insert into grouptopart(superid,superver,name,subid,subver,funnum,remark,serial,viewtype) " & _
                      " select superid,superver,name,subid,subver,funnum,remark,serial," & viewtype2 & _
                      " from grouptopart where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr)
            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "select  * from grouptopart where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "select  * from grouptopart where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If

            rdr = New BaseDataReader(sqlstr)
            While rdr.Read
                ' The same visit rule as for sub parts applies: skip ids in createView, copy only
                ' when the member has nothing in the target view, then mark it.
                If InStr(createView, "<$$>" & Trim(rdr("subId").ToString) & "<$$>") = 0 Then
                    If CheckViewType(Trim(rdr("subId").ToString), ViewtypeName2, "part", 1) = False Then
                        CreatePsmView(Trim(rdr("subId").ToString), ViewtypeName1, ViewtypeName2)
                    End If
                    createView = createView & Trim(rdr("subId").ToString) & "<$$>"

                End If
            End While
            rdr.Close()
            ' Documents and both condition tables are copied last, with no recursion.
            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "insert into parttodoc(partid,partversion,docid,docversion,typename,doccreater,docname,viewtype) " & _
                        " select partid,partversion,docid,docversion,typename,doccreater,docname," & viewtype2 & _
                        " from parttodoc where partid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "insert into parttodoc(partid,partversion,docid,docversion,typename,doccreater,docname,viewtype) " & _
                      " select partid,partversion,docid,docversion,typename,doccreater,docname," & viewtype2 & _
                      " from parttodoc where upper(partid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr)

            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "insert into cfgcondition(superid,superver,subid,listno,logicoperation,value,condition,viewtype) " & _
                    " select superid,superver,subid,listno,logicoperation,value,condition," & viewtype2 & _
                    " from cfgcondition where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "insert into cfgcondition(superid,superver,subid,listno,logicoperation,value,condition,viewtype) " & _
                   " select superid,superver,subid,listno,logicoperation,value,condition," & viewtype2 & _
                   " from cfgcondition where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr)

            If AccessDatabase.DatabaseType = "sql" Then
                sqlstr = "insert into cfggroupcondition(superid,superver,name,subid,listno,condition,viewtype) " & _
                       " select superid,superver,name,subid,listno,condition," & viewtype2 & _
                       " from cfggroupcondition where superid='" & PartID & "' and (viewtype=" & viewtype1 & ")"
            Else
                sqlstr = "insert into cfggroupcondition(superid,superver,name,subid,listno,condition,viewtype) " & _
                       " select superid,superver,name,subid,listno,condition," & viewtype2 & _
                       " from cfggroupcondition where upper(superid)='" & UCase(PartID) & "' and (viewtype=" & viewtype1 & ")"
            End If
            AccessDatabase.ExecuteNonQuery(sqlstr)

            CreatePsmView = True
        Catch
            CreatePsmView = False
        End Try
    End Function

#End Region

#Region "视图管理"

    ''' <summary>
    ''' Registers a new view. A name already in g_View.ColViewtype is rejected; otherwise the view
    ''' definition and its class, security and managed-object entries are written in one global
    ''' transaction. The new value is twice the largest existing value, starting from 1: with values
    ''' 1, 2, 4 and 8 the new view gets 16, and with none it gets 2.
    ''' </summary>
    Public Shared Sub SaveView(ByVal viewName As String, ByVal viewRemark As String)
        Dim maxViewtype As Integer = 1
        Dim viewtype As Object(,) = g_View.ColViewtype
        ' ColViewtype holds names in row 0 and values in row 1; column 0 is not read.
        For I As Integer = 1 To UBound(viewtype, 2)
            If CInt(viewtype(1, I)) > maxViewtype Then
                maxViewtype = CInt(viewtype(1, I))
            End If
            ' The duplicate check runs against g_View.ColViewtype before any database access,
            ' throwing with a resource message.
            If viewName = CStr(viewtype(0, I)) Then
                Throw New Exception(ResourceComm.GetResourceInfo("M_ViewExistChangeViewNameThenSave"))
            End If
        Next

        ' The four inserts are all or nothing: any failure rolls the transaction back and rethrows
        ' the exception to the caller.
        AccessDatabase.StartGlobalTransaction()
        Try
            Dim sqlStr As String
            viewName = SqlText(viewName)
            viewRemark = SqlText(viewRemark)
            ' The view is stored as non-default ('n') with security level 3, stamped with the
            ' current user and DelCommFunc.DatNow.
            sqlStr = "insert into tipdmviewtype (viewtypename,viewtypevalue,viewtypedefault,viewtyperemark,securitylevel,creater, createtime) " & " values('" & viewName & "'," & CStr(maxViewtype * 2) & ",'n','" & viewRemark & "',3,'" & g_PdmSystem.CurUser & "','" & DelCommFunc.DatNow & "' )"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            ' The keys written here are "view__" plus the name for the security level, and "view"
            ' plus the name for classes and manageobj; DeleteView removes rows by the same keys.
            sqlStr = "insert into classsecuritylevels values('view__" & viewName & "',3)"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            sqlStr = "insert into classes(id,name,attr,proptable,propdb ) values( 'view" & viewName & "','" & viewName & "',1042" & ",'tipdmviewtype','" & g_PdmSystem.DbName & "')"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            sqlStr = "insert into manageobj (clsid, name) values('view" & viewName & "','" & viewName & "')"
            AccessDatabase.ExecuteNonQuery(sqlStr)

            AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' The stored name and viewName are both upper-cased before the comparison, so the match
    ''' ignores case. No transaction is opened here, and an exception is
    ''' passed on.
    ''' </summary>
    Public Shared Sub UpdateViewInfo(ByVal viewName As String, ByVal viewRemark As String)
        Try
            Dim sqlstr As String
            ' Only the remark changes; the name and numeric value stay, so stored links keep their
            ' view.
            sqlstr = "update Tipdmviewtype set viewtyperemark='" & SqlText(viewRemark) & "' where upper(viewtypename)='" & SqlText(UCase(viewName)) & "'"
            AccessDatabase.ExecuteNonQuery(sqlstr)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Removes a view definition, returning "" on success or a message otherwise. It refuses while
    ''' the view is on either side of a g_View.ChangeRelation entry, or while any parttopart,
    ''' parttodoc or parttogroup row uses its value. These checks run in that order, and the first
    ''' match's message is returned. The registration rows are deleted in one global transaction; a
    ''' failure rolls back and returns the exception message instead of throwing.
    ''' </summary>
    Public Shared Function DeleteView(ByVal viewName As String) As String
        Dim viewType As Integer = g_View.GetValueFromName(viewName)
        Dim collFront As Collection = g_View.ChangeRelation
        ' Each ChangeRelation entry is a String array whose items 1 and 2 hold view names; a match
        ' on either blocks deletion.
        For Each arrStr As String() In collFront
            If arrStr(1) = viewName Or arrStr(2) = viewName Then
                Return ResourceComm.GetResourceInfo("M_DelChangeRelationsThenDelView")
            End If
        Next
        Dim sqlstr As String = "select count(superid) from parttopart where viewtype =" & viewType
        ' ExecuteScalar returns the count as an Object, converted with CType; any count above 0
        ' blocks deletion.
        Dim obj As Object = AccessDatabase.ExecuteScalar(sqlstr)
        If CType(obj, Integer) > 0 Then
            Return ResourceComm.GetResourceInfo("M_DelStructureRelationsThenDelView")
        End If
        sqlstr = "select count(partid) from parttodoc where viewtype =" & viewType
        obj = AccessDatabase.ExecuteScalar(sqlstr)
        If CType(obj, Integer) > 0 Then
            Return ResourceComm.GetResourceInfoReplace("M_DelTAndPartRelationsThenDelView")
        End If
        sqlstr = "select count(superid) from parttogroup where viewtype =" & viewType
        obj = AccessDatabase.ExecuteScalar(sqlstr)
        If CType(obj, Integer) > 0 Then
            Return ResourceComm.GetResourceInfoReplace("M_DelPartAndVirtualPartRelationsThenDelView")
        End If

        ' The blocking checks run before the transaction starts, so a refusal leaves nothing to
        ' roll back.
        AccessDatabase.StartGlobalTransaction()
        Try
            viewName = SqlText(viewName)
            sqlstr = "delete from Tipdmviewtype where viewtypename='" & viewName & "'"
            AccessDatabase.ExecuteNonQuery(sqlstr)
            sqlstr = "delete from manageobj where clsid='view" & viewName & "'"
            AccessDatabase.ExecuteNonQuery(sqlstr)
            sqlstr = "delete from classsecuritylevels where class='view__" & viewName & "'"
            AccessDatabase.ExecuteNonQuery(sqlstr)
            sqlstr = "delete from classes where id='view" & viewName & "'"
            AccessDatabase.ExecuteNonQuery(sqlstr)
            AccessDatabase.CommitGlobalTransaction()
            ' An empty string is the only success result; every other path returns a message.
            Return ""
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Return ex.Message
        End Try
    End Function
    ''' <summary>
    ''' Doubles every single quote so text can sit inside a quoted SQL literal, for example a'b
    ''' becomes a''b; Nothing is returned as it is.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function
    ''' <summary>
    ''' True when g_View.ChangeRelation has an entry whose item 1 equals viewTypeNameFront and item
    ''' 2 equals viewTypeNameBehind. The direction matters, so an entry from A to B does not match a
    ''' query from B to A.
    ''' </summary>
    Public Shared Function CheckViewTypeChange(ByVal viewTypeNameFront As String, ByVal viewTypeNameBehind As String) As Boolean
        CheckViewTypeChange = False
        For Each arrStr As String() In g_View.ChangeRelation
            If arrStr(1) = viewTypeNameFront And arrStr(2) = viewTypeNameBehind Then
                Return True
            End If
        Next
    End Function
#End Region

End Class
