' Decides whether the current user holds a permission bitmask on one object, on a whole object
' class, or for creating a part. IfHasObjRight applies its checks in layers: the user sa bypasses
' everything. When m_isSafe is set, the access right from GetObjAccessRight decides. Otherwise the
' security levels are compared, then folder rights, part property rights, role-based rights from
' GetWkpRight or the class entries in ObjRightCol decide. Every check requires all bits of the
' requested right to be present.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Partial Public Class RightGet

#Region " 操作权限验证 "

    ''' <summary>
    '''是否有相关的权限
    ''' </summary>
    ''' <param name="objClass">模型配置中的对象名称</param>
    ''' <param name="obj">对象的唯一标识</param>
    ''' <param name="right">权限值</param>
    ''' <param name="version">版本号</param>
    Public Function IfHasObjRight(ByVal objClass As String, ByVal obj As String, ByVal right As Integer, Optional ByVal version As String = "1") As Boolean
        Dim isIn As Boolean
        Dim ObjSeclevel As Integer

        ' Either key being empty denies the right before any database access.
        If objClass = "" Or obj = "" Then
            Return False
        End If

        ' The user id sa is matched case-insensitively and is granted every right without any
        ' lookup.
        If LCase(UserId) = "sa" Then
            Return True
        End If

        Call OpenTable("accessable")
        ' The accessable table is opened before GetObjAccessRight reads the object's direct right
        ' mask.
        Dim objRight As Integer = GetObjAccessRight(objClass, obj)

        '首先判断安全性，如果不满足，直接返回false
        If m_isSafe Then
            ' All requested bits must be set: with objRight 5 (bits 1 and 4), right 4 passes but
            ' right 6 fails because bit 2 is missing.
            If (objRight And right) = right Then
                Return True
            Else
                Return False
            End If
        Else
            '判断密级
            Dim tmpSTR As String
            ' Each branch builds a query for the object's securitylevel, choosing the table and
            ' key column by the class name's prefix. The partmaster branch and plain product
            ' classes use fixed tables; the others read m_clsTable after calling
            ' OpenTable(objClass).
            If Trim(LCase(objClass)) = "partmaster" Then
                ' When DatabaseType is "sql" the id is compared as given; otherwise both the
                ' column and the value are upper-cased so the match ignores case. Single quotes in
                ' the value are doubled in every branch.
                If AccessDatabase.DatabaseType = "sql" Then
                    tmpSTR = "select securitylevel from PMaster where id='" & Replace(obj, "'", "''") & "'"
                Else
                    tmpSTR = "select securitylevel from PMaster where upper(id)='" & UCase(Replace(obj, "'", "''")) & "'"
                End If
            ElseIf Trim(Left(LCase(objClass), 3)) = "wkf" Then
                Call OpenTable(objClass)
                If AccessDatabase.DatabaseType = "sql" Then
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where id='" & Replace(obj, "'", "''") & "'"
                Else
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(Replace(obj, "'", "''")) & "'"
                End If
            ElseIf Trim(Left(LCase(objClass), 3)) = "prd" Then
                If Left(Trim(LCase(objClass)), 3) = "prd" And Left(Trim(LCase(objClass)), 6) <> "prdcat" Then

                ElseIf Trim(LCase(objClass)) = "prdcat" Then
                    ' Only prdcat opens its own table; other prd classes query the fixed product
                    ' table by productid.
                    Call OpenTable(objClass)
                End If
                If Trim(LCase(objClass)) = "prdcat" Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        tmpSTR = "select securitylevel from  " & m_clsTable & "  where categoryname='" & Replace(obj, "'", "''") & "'"
                    Else
                        tmpSTR = "select securitylevel from  " & m_clsTable & "  where upper(categoryname)='" & UCase(Replace(obj, "'", "''")) & "'"
                    End If
                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        tmpSTR = "select securitylevel from product where productid='" & Replace(obj, "'", "''") & "'"
                    Else
                        tmpSTR = "select securitylevel from product where upper(productid)='" & UCase(Replace(obj, "'", "''")) & "'"
                    End If
                End If
            ElseIf Trim(Left(LCase(objClass), 3)) = "prj" Then
                Call OpenTable(objClass)
                If AccessDatabase.DatabaseType = "sql" Then
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where id='" & Replace(obj, "'", "''") & "'"
                Else
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(Replace(obj, "'", "''")) & "'"
                End If
            ElseIf Trim(Left(LCase(objClass), 4)) = "view" Then
                Call OpenTable(objClass)
                If AccessDatabase.DatabaseType = "sql" Then
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where ViewTypeName='" & Replace(obj, "'", "''") & "'"
                Else
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where upper(ViewTypeName)='" & UCase(Replace(obj, "'", "''")) & "'"
                End If
            Else
                ' Any class without a recognised prefix is keyed by its oid column.
                Call OpenTable(objClass)
                If AccessDatabase.DatabaseType = "sql" Then
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where oid='" & Replace(obj, "'", "''") & "'"
                Else
                    tmpSTR = "select securitylevel from  " & m_clsTable & " where upper(oid)='" & UCase(Replace(obj, "'", "''")) & "'"
                End If
            End If
            Dim levelReader As New BaseDataReader(tmpSTR)
            If levelReader.Read Then
                ' A missing row or a null securitylevel leaves the object's level at 0.
                ObjSeclevel = CInt(IIf(IsDBNull(levelReader("securitylevel")), 0, levelReader("securitylevel")))
            End If
            levelReader.Close()
            ' A user whose level is below the object's is denied outright, e.g. user level 2
            ' against object level 3.
            If userSeclevel < ObjSeclevel Then
                Return False
            End If

            '尝试文件夹权限
            If Not (Left(Trim(LCase(objClass)), 3) = "prd") And Not (Left(Trim(LCase(objClass)), 6) = "prdcat") And Not Trim(objClass) = "wkf" And Not (Trim(Left(LCase(objClass), 4)) = "view") AndAlso (right <> 16 And right <> 32 And right <> 64 And right <> 128 And right <> 512) Then
                Dim colFolder As Collection = GetObjFolder(obj, objClass)
                ' The direct access right is discarded here, so when any folder matches, folder
                ' rights alone decide.
                objRight = 0
                Dim isFolderRight As Boolean
                Dim count1 As Integer
                For count1 = 1 To colFolder.Count
                    Dim count2 As Integer
                    For count2 = 1 To m_colFolderRight.Count
                        ' Each m_colFolderRight item is a string array of folder id and right
                        ' value. Only the first entry matching a folder is used, and rights from
                        ' all matched folders are ORed, e.g. folders granting 1 and 4 give 5.
                        If colFolder.Item(count1).ToString = CType(m_colFolderRight(count2), String())(0) Then
                            objRight = objRight Or CInt(CType(m_colFolderRight(count2), String())(1))
                            isFolderRight = True
                            Exit For
                        End If
                    Next
                Next
                ' If none of the object's folders has an entry, the check falls through to the
                ' class-specific rules below.
                If isFolderRight Then
                    If (objRight And right) = right Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

            If Trim(LCase(objClass)) = "partmaster" Then
                If PartPropCol.Count <> 0 Then
                    ' Part property rights are consulted only when PartPropCol has entries. When
                    ' isIn comes back true, this result is final; otherwise it stays as the return
                    ' value unless a later step sets it again.
                    objRight = GetObjPropRight("partmaster", obj, version, isIn)

                    If (objRight And right) = right Then IfHasObjRight = True Else IfHasObjRight = False
                    If isIn Then Exit Function
                    '取继承的权限
                End If
            End If

            If Left(Trim(LCase(objClass)), 3) = "prd" Or Trim(objClass) = "prdcat" Or Trim(objClass) = "wkf" Then
                Dim objType As String
                ' Product classes other than prdcat build the key as "prd" plus the id, while
                ' prdcat and wkf use the class name plus the id. This key is matched against the
                ' objtype column in GetWkpRight.
                If Left(Trim(LCase(objClass)), 3) = "prd" And Not Trim(objClass) = "prdcat" Then
                    objType = "prd" & Trim(obj)
                Else
                    objType = Trim(objClass) & Trim(obj)
                End If
                Dim objRight1 As Integer = GetWkpRight(objType)
                If (objRight1 And right) = right Then
                    Return True
                Else
                    Return False
                End If
            Else
                Dim count As Integer
                ' Every ObjRightCol entry for the class is tested: the first one with all
                ' requested bits grants the right, and an entry that lacks them sets the result to
                ' False.
                For count = 1 To ObjRightCol.Count
                    Dim objar As RightsObj = ObjRightCol.Item(count)
                    If LCase(objar.ObjClassId) = LCase(Trim(objClass)) Then
                        Dim matchedEntry As RightsObj = ObjRightCol.Item(count)
                        If ((matchedEntry.ObjRight) And right) = right Then
                            Return True
                        Else
                            IfHasObjRight = False
                        End If
                    End If
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' 获取工作流权限
    ''' </summary>
    ''' <param name="objType">工作流前缀+guid</param>
    Private Function GetWkpRight(ByVal objType As String) As Integer
        ' ORs together the power granted to each of the user's roles for objType. A role with no
        ' funrolepower row adds nothing, and a user with no roles gets 0; for example, roles with
        ' power 3 and 8 yield 11.
        Dim Cmd As String, objRight As Integer
        '开始取工作流权限
        Dim count4 As Integer
        For count4 = 1 To UserRole.Count '判断用户所在组的工作流权限
            If AccessDatabase.DatabaseType = "sql" Then
                Cmd = "select * from funrolepower where funroleid='" & Replace(UserRole.Item(count4).ToString, "'", "''") & "' and objtype='" & Replace(objType, "'", "''") & "'"
            Else
                Cmd = "select * from funrolepower where upper(funroleid)='" & UCase(Replace(UserRole.Item(count4).ToString, "'", "''")) & "' and upper(objtype)='" & UCase(Replace(objType, "'", "''")) & "'"
            End If
            Dim powerReader As New BaseDataReader(Cmd)
            ' Only the first matching row is read for each role.
            If powerReader.Read Then objRight = objRight Or CInt(powerReader("power"))
            powerReader.Close()
        Next

        GetWkpRight = objRight
    End Function

    ''' <summary>
    ''' 判断是否存在某个类中的某个权限
    ''' </summary>
    Public Function IfHasObjClassRight(ByVal objClass As String, ByVal right As Integer) As Boolean
        ' An empty class name is denied. Otherwise the result is True as soon as one ObjRightCol
        ' entry for the class has all requested bits, and False when none does.
        If Not objClass = "" Then
            Dim count As Integer
            For count = 1 To ObjRightCol.Count
                Dim objar As RightsObj = ObjRightCol.Item(count)
                If LCase(objar.ObjClassId) = LCase(Trim(objClass)) Then
                    Dim matchedEntry As RightsObj = ObjRightCol.Item(count)
                    If ((matchedEntry.ObjRight) And right) = right Then Return True
                    IfHasObjClassRight = False
                End If
            Next
        Else
            Return False
        End If
    End Function

#End Region

#Region "Part的创建与查看权限"
    ''' <summary>
    ''' 判断是否存在创建权限
    ''' </summary>
    Public Function IfHasPartCreateRight(ByVal objClass As String, ByRef propCol() As ProCol, ByVal right As Integer) As Boolean
        Dim objRight As Integer
        ' GetPartCreateRight turns the class and property values into a right mask, and every bit
        ' of right must be present in it.
        objRight = GetPartCreateRight(objClass, propCol)

        If (objRight And right) = right Then IfHasPartCreateRight = True Else IfHasPartCreateRight = False

    End Function
#End Region
End Class
