' Computes a user's numeric access right for a single object from class settings, security levels,
' folder rights and class rights. OpenTable looks up a class id in the classes table and stores
' its proptable value in m_clsTable, which GetObjARight then uses in its SQL. GetObjARight chooses
' a table and key column from the class id prefix and returns 0 when the object's security level
' is above the user's. Otherwise it ORs in matching folder rights and takes the result from a
' workspace right, a part property right or the class entry in ObjRightCol.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Partial Public Class RightGet
    '根据类型的ID打开其对应的表
    '参数：string clsID
    '返回值: boolean
    Public Function OpenTable(ByVal clsId As String) As Boolean
        Dim strSql As String
        Dim dr As BaseDataReader
        Try
            ' For "sql" the id is compared as is; for other database types both sides are
            ' upper-cased so the match ignores case. Single quotes are doubled so the id stays
            ' inside the string literal.
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "SELECT * FROM classes where id = '" & Replace(clsId, "'", "''") & "'"
            Else
                strSql = "SELECT * FROM classes where upper(id) = '" & UCase(Replace(clsId, "'", "''")) & "'"
            End If


            dr = New BaseDataReader(strSql)
            If dr.Read = True Then
                ' m_clsDb is cleared and m_clsTable replaced only when a row is found; otherwise
                ' both keep their earlier values and the function returns its default False.
                m_clsDb = ""
                m_clsTable = dr("proptable").ToString
                OpenTable = True
            End If
            dr.Close()
        Catch ex As Exception
            ' Any database error also yields False, the same as a class id with no row.
            Return (False)
        End Try
    End Function

    '##ModelId=3B1BD91D0246
    '根据类型的ID和对象的ID获取权限的值
    '参数：string strClsId    类ID
    '返回值: int   权限的值
    Public Function GetObjARight(ByVal strClsId As String, ByVal objId As String, Optional ByVal version As String = "1") As Integer
        Dim drCheck As BaseDataReader
        Dim strSql As String
        Dim folderCol As Collection
        Dim i As Integer
        Dim j As Integer
        Dim userFolderRgt As Integer
        Dim objSecLevel As Integer
        Dim flag As Boolean
        Dim propFlag As Boolean
        Dim rgtObj As RightsObj

        If strClsId = "" Or objId = "" Then
            GetObjARight = 0
            Exit Function
        End If

        ' The "sa" user gets &H1FFFFF, all 21 low bits set (2097151), without any lookup.
        If LCase(UserId) = "sa" Then
            GetObjARight = &H1FFFFF
            Exit Function
        End If

        Call OpenTable("accessable")

        Dim userDefault As Integer = GetObjAccessRight(strClsId, objId)
        ' When m_isSafe is set, the value from GetObjAccessRight is returned, skipping security
        ' level, folder and class rights.
        If m_isSafe Then
            GetObjARight = userDefault
            Exit Function
        End If
        ' Each branch sets m_clsTable through OpenTable where needed and picks the key column;
        ' partmaster and plain prd classes use the fixed PMaster and product tables instead.
        If LCase(strClsId) = "partmaster" Then
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select securitylevel from PMaster where id='" & Replace(objId, "'", "''") & "'"
            Else
                strSql = "select securitylevel from PMaster where upper(id)='" & UCase(Replace(objId, "'", "''")) & "'"
            End If
        ElseIf LCase(Trim(Left(strClsId, 3))) = "wkf" Then
            OpenTable(strClsId)
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select securitylevel from  " & m_clsTable & " where id='" & Replace(objId, "'", "''") & "'"
            Else
                strSql = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(Replace(objId, "'", "''")) & "'"
            End If
        ElseIf LCase(Trim(Left(strClsId, 3))) = "prd" Then
            If Left(Trim(LCase(strClsId)), 3) = "prd" And Left(Trim(LCase(strClsId)), 6) <> "prdcat" Then
            ElseIf Trim(LCase(strClsId)) = "prdcat" Then
                OpenTable(strClsId)
            End If

            If Trim(LCase(strClsId)) = "prdcat" Then
                If AccessDatabase.DatabaseType = "sql" Then
                    strSql = "select securitylevel from  " & m_clsTable & "  where categoryname='" & Replace(objId, "'", "''") & "'"
                Else
                    strSql = "select securitylevel from  " & m_clsTable & "  where upper(categoryname)='" & UCase(Replace(objId, "'", "''")) & "'"
                End If
            Else
                If AccessDatabase.DatabaseType = "sql" Then
                    strSql = "select securitylevel from product where productid='" & Replace(objId, "'", "''") & "'"
                Else
                    strSql = "select securitylevel from product where upper(productid)='" & UCase(Replace(objId, "'", "''")) & "'"
                End If
            End If
        ElseIf LCase(Trim(Left(strClsId, 3))) = "prj" Then
            OpenTable(strClsId)
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select securitylevel from  " & m_clsTable & " where id='" & Replace(objId, "'", "''") & "'"
            Else
                strSql = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(Replace(objId, "'", "''")) & "'"
            End If
        ElseIf LCase(Trim(Left(strClsId, 4))) = "view" Then
            OpenTable(strClsId)
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "select securitylevel from  " & m_clsTable & " where ViewTypeName='" & Replace(objId, "'", "''") & "'"
            Else
                strSql = "select securitylevel from  " & m_clsTable & " where upper(ViewTypeName)='" & UCase(Replace(objId, "'", "''")) & "'"
            End If
        Else
            If Not OpenTable(strClsId) Then
                GetObjARight = 0
                Exit Function
            End If
            If AccessDatabase.DatabaseType = "sql" Then
                ' Val keeps the leading number and InvariantCulture keeps a dot separator, so
                ' version "2" gives "version=2", "1.5" gives "version=1.5" and "abc" gives
                ' "version=0".
                strSql = "select securitylevel from  " & m_clsTable & " where oid='" & Replace(objId, "'", "''") & "' and version=" & Val(version).ToString(System.Globalization.CultureInfo.InvariantCulture) & ""
            Else
                strSql = "select securitylevel from  " & m_clsTable & " where upper(oid)='" & UCase(Replace(objId, "'", "''")) & "' and version=" & Val(version).ToString(System.Globalization.CultureInfo.InvariantCulture) & ""
            End If
        End If

        drCheck = New BaseDataReader(strSql)
        If drCheck.Read = True Then
            ' If no row is found objSecLevel stays 0, so the check below compares the user's level
            ' with 0.
            objSecLevel = CInt(drCheck("securitylevel"))
        End If
        drCheck.Close()

        If userSeclevel < objSecLevel Then
            GetObjARight = 0
            Exit Function
        End If


        flag = False
        ' Folder rights are gathered only for classes outside the prd, view and prj prefixes and
        ' not exactly "wkf"; a class such as "wkfitem" still passes.
        If Left(Trim(LCase(strClsId)), 3) <> "prd" And Left(Trim(LCase(strClsId)), 6) <> "prdcat" And Trim(strClsId) <> "wkf" And Trim(Left(LCase(strClsId), 4)) <> "view" And Trim(Left(LCase(strClsId), 3)) <> "prj" Then
            '获取包含该对象的文件夹
            '获取用户相关的文件夹的权限，即求出并集
            folderCol = GetObjFolder(objId, strClsId)

            ' Each folder holding the object is matched against m_colFolderRight entries, string
            ' arrays of folder id and right value; the first match per folder is ORed in.
            For i = 1 To folderCol.Count
                For j = 1 To m_colFolderRight.Count
                    If folderCol.Item(i).ToString = CType(m_colFolderRight.Item(j), String())(0) Then
                        userFolderRgt = userFolderRgt Or CType(CType(m_colFolderRight.Item(j), String())(1).ToString, Integer)
                        flag = True
                        Exit For
                    End If
                Next
            Next
            If flag Then
                ' Clears bits 752 (16+32+64+128+512) from the union, e.g. 1023 becomes 271.
                userFolderRgt = userFolderRgt - (userFolderRgt And 752)
            End If
        End If


        '获取部件主文件权限，并与其他权限合并

        If Trim(LCase(strClsId)) = "partmaster" Then

            ' If GetObjPropRight leaves propFlag True, its value ORed with the folder rights is
            ' the result; otherwise it carries on to the code below.
            If PartPropCol.Count <> 0 Then
                GetObjARight = GetObjPropRight("partmaster", objId, version, propFlag)

                If propFlag Then
                    GetObjARight = GetObjARight Or userFolderRgt
                    Exit Function

                End If
            End If

        End If


        Dim wkpId As String
        ' Example: class "prdA" with object " 12 " gives workspace id "prd12", while "prdcat" with
        ' "Tools" gives "prdcatTools".
        If Left(Trim(LCase(strClsId)), 3) = "prd" Or Trim(strClsId) = "prdcat" Or Trim(strClsId) = "wkf" Then
            If Left(Trim(LCase(strClsId)), 3) = "prd" And Trim(LCase(strClsId)) <> "prdcat" Then
                wkpId = "prd" & Trim(objId)
            Else
                wkpId = Trim(strClsId) & Trim(objId)
            End If

            GetObjARight = GetWkpRight(wkpId)
        Else
            ' At this point the result is 0 or the part property right, so it becomes just the
            ' folder rights unless a class entry matches below.
            GetObjARight = GetObjARight Or userFolderRgt

            ' The first ObjRightCol entry whose class id matches, ignoring case, replaces the
            ' result with its ObjRight ORed with the folder rights.
            For j = 1 To ObjRightCol.Count
                rgtObj = ObjRightCol.Item(j)
                If LCase(rgtObj.ObjClassId) = LCase(Trim(strClsId)) Then
                    rgtObj = ObjRightCol.Item(j)
                    GetObjARight = rgtObj.ObjRight
                    GetObjARight = GetObjARight Or userFolderRgt
                    Exit For
                End If

            Next
        End If
    End Function
End Class
