' Maintains role permission rows and answers object access checks for the current user. The two
' DeletePropEdit overloads and DeletePropPower delete rows from partproright and Tipdmpropright,
' UpdatePropPower inserts or updates one Tipdmpropright row, and IfHasObjRight2 decides whether a
' right bitmask is held on an object. Each query doubles single quotes in its inputs before
' placing them inside SQL literals. When AccessDatabase.DatabaseType is not "sql", it wraps
' columns in upper() and values in UCase so matches ignore case. IfHasObjRight2 reads class state
' such as m_isSafe, m_colFolderRight, ObjRightCol and PartPropCol, and in several branches it
' builds its query from m_clsTable right after calling OpenTable.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common

Partial Public Class RightGet

#Region "删除某个角色的某种类型对象属性值编辑权限"
    ''' <summary>
    ''' 删除某个角色的某种类型对象属性值编辑权限
    ''' </summary>
    Public Function DeletePropEdit(ByVal objType As String, ByVal roleId As String, ByVal propId As String, ByVal pdmObjPropId As String, ByVal pdmObjPropValue As String, ByVal pdmObjPropOperate As String, ByVal isAllEdit As Integer) As Boolean
        ' This overload always filters on isalledit, so rows with a different isalledit value are
        ' kept.
        Dim strSql As String
        Try
            ' Doubling each quote lets a value such as O'Neil be written as 'O''Neil' inside the
            ' quoted literals built below.
            objType = Replace(objType, "'", "''")
            roleId = Replace(roleId, "'", "''")
            propId = Replace(propId, "'", "''")
            pdmObjPropId = Replace(pdmObjPropId, "'", "''")
            pdmObjPropValue = Replace(pdmObjPropValue, "'", "''")
            pdmObjPropOperate = Replace(pdmObjPropOperate, "'", "''")
            ' The "part" test is an exact, case-sensitive string comparison, so "Part" takes the
            ' Else branch. Only part rows with a property condition (pdmObjPropId, value, operate)
            ' are matched here.
            If objType = "part" And pdmObjPropId <> "" Then
                ' With propId empty, the delete is not restricted by partproid, so the condition
                ' rows for every part property of this role are removed.
                If propId = "" Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and isalledit=" & isAllEdit _
                        & " and pdmobjpropid='" & pdmObjPropId & "' and pdmobjpropvalue='" & pdmObjPropValue & "' and pdmobjpropoperate='" & pdmObjPropOperate & "'"
                    Else
                        ' On the non-sql database both sides are upper-cased, so roleId "Ab"
                        ' builds 'AB' and also removes a row stored as "ab".
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) _
                        & "' and isalledit=" & isAllEdit & " and upper(pdmobjpropid)='" & UCase(pdmObjPropId) _
                        & "' and upper(pdmobjpropvalue)='" & UCase(pdmObjPropValue) & "' and upper(pdmobjpropoperate)='" & UCase(pdmObjPropOperate) & "'"
                    End If
                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and partproid='" & propId & "' and isalledit=" & isAllEdit _
                        & " and pdmobjpropid='" & pdmObjPropId & "' and pdmobjpropvalue='" & pdmObjPropValue & "' and pdmobjpropoperate='" & pdmObjPropOperate & "'"
                    Else
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) _
                        & "' and upper(partproid)='" & UCase(propId) & "' and isalledit=" & isAllEdit & " and upper(pdmobjpropid)='" & UCase(pdmObjPropId) _
                        & "' and upper(pdmobjpropvalue)='" & UCase(pdmObjPropValue) & "' and upper(pdmobjpropoperate)='" & UCase(pdmObjPropOperate) & "'"
                    End If
                End If
            Else
                ' This covers rows without a property condition, where pdmobjpropid is empty or
                ' NULL. partproid is always filtered here, even when propId is empty.
                If AccessDatabase.DatabaseType = "sql" Then
                    strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and partproid='" & propId & "' and isalledit=" & isAllEdit _
                    & " and (pdmobjpropid = '' or pdmobjpropid is null) "
                Else
                    strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) _
                    & "' and upper(partproid)='" & UCase(propId) & "' and isalledit=" & isAllEdit & " and (pdmobjpropid = '' or pdmobjpropid is null) "
                End If
            End If
            ' True is returned even when no row matched, because the delete count is not checked.
            AccessDatabase.ExecuteNonQuery(strSql)
            Return True
        Catch ex As Exception
            ' Any failure, whether building the SQL or executing it, is reported only as False,
            ' and the exception is discarded.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same as the first overload except that isalledit is not filtered, so matching rows go
    ''' whatever their isalledit value.
    ''' </summary>
    Public Function DeletePropEdit(ByVal objType As String, ByVal roleId As String, ByVal propId As String, ByVal pdmObjPropId As String, ByVal pdmObjPropValue As String, ByVal pdmObjPropOperate As String) As Boolean
        Dim strSql As String
        Try
            objType = Replace(objType, "'", "''")
            roleId = Replace(roleId, "'", "''")
            propId = Replace(propId, "'", "''")
            pdmObjPropId = Replace(pdmObjPropId, "'", "''")
            pdmObjPropValue = Replace(pdmObjPropValue, "'", "''")
            pdmObjPropOperate = Replace(pdmObjPropOperate, "'", "''")
            If objType = "part" And pdmObjPropId <> "" Then
                If propId = "" Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and pdmobjpropid='" & pdmObjPropId & "' and pdmobjpropvalue='" & pdmObjPropValue & "' and pdmobjpropoperate='" & pdmObjPropOperate & "'"
                    Else
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) _
                        & "' and upper(pdmobjpropid)='" & UCase(pdmObjPropId) & "' and upper(pdmobjpropvalue)='" & UCase(pdmObjPropValue) & "' and upper(pdmobjpropoperate)='" & UCase(pdmObjPropOperate) & "'"
                    End If
                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and partproid='" & propId & "' and pdmobjpropid='" & pdmObjPropId & "' and pdmobjpropvalue='" & pdmObjPropValue & "' and pdmobjpropoperate='" & pdmObjPropOperate & "'"
                    Else
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) _
                        & "' and upper(partproid)='" & UCase(propId) & "' and upper(pdmobjpropid)='" & UCase(pdmObjPropId) & "' and upper(pdmobjpropvalue)='" & UCase(pdmObjPropValue) & "' and upper(pdmobjpropoperate)='" & UCase(pdmObjPropOperate) & "'"
                    End If
                End If
            Else
                ' Unlike the first overload, an empty propId here removes every unconditioned row
                ' for this type and role instead of matching partproid = ''.
                If propId = "" Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                    Else
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                    End If
                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "delete from partproright where pdmtype = '" & objType & "' and roleid='" & roleId & "' and partproid='" & propId & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                    Else
                        strSql = "delete from partproright where upper(pdmtype) = '" & UCase(objType) & "' and upper(roleid)='" & UCase(roleId) & "' and upper(partproid)='" & UCase(propId) & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                    End If
                End If
            End If
            ' As above, success does not depend on whether any rows were deleted.
            AccessDatabase.ExecuteNonQuery(strSql)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "删除某个角色的某种类型对象属性值权限"
    ''' <summary>
    ''' Removes the Tipdmpropright rows of one role that match an object type and a property id,
    ''' value and operator. It returns True whenever the delete runs without an exception.
    ''' </summary>
    Public Function DeletePropPower(ByVal objType As String, ByVal roleId As String, ByVal objPropId As String, ByVal objPropValue As String, ByVal operate As String) As Boolean
        Dim strSql As String
        Try
            objType = Replace(objType, "'", "''")
            roleId = Replace(roleId, "'", "''")
            objPropId = Replace(objPropId, "'", "''")
            objPropValue = Replace(objPropValue, "'", "''")
            operate = Replace(operate, "'", "''")
            If AccessDatabase.DatabaseType = "sql" Then
                strSql = "delete  from Tipdmpropright where pdmactor='" & roleId & "' and pdmobjtype='" & objType & "' and pdmobjpropid='" & objPropId & "' and pdmobjpropvalue='" & objPropValue & "' and pdmobjpropoperate='" & operate & "'"
            Else
                strSql = "delete  from Tipdmpropright where upper(pdmactor)='" & UCase(roleId) & "' and upper(pdmobjtype)='" & UCase(objType) & "' and upper(pdmobjpropid)='" & UCase(objPropId) & "' and upper(pdmobjpropvalue)='" & UCase(objPropValue) & "' and upper(pdmobjpropoperate)='" & UCase(operate) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(strSql)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "更新某个角色的某种类型对象属性值权限"
    ''' <summary>
    ''' Sets the power for one role, type and property condition, updating an existing row or adding
    ''' one. It returns "" on success or the exception message on failure.
    ''' </summary>
    Public Function UpdatePropPower(ByVal roleId As String, ByVal pdmObjType As String, ByVal pdmObjPropId As String, ByVal pdmObjPropValue As String, ByVal pdmObjPropOperate As String, ByVal newPower As Integer) As String
        Dim tipdmpropright As Data.BaseDataSet
        Try
            ' The select uses ForModify so the rows it loads can be changed and written back by
            ' Update.
            tipdmpropright = New Data.BaseDataSet("Tipdmpropright")
            If AccessDatabase.DatabaseType = "sql" Then
                tipdmpropright.DbSelect("where pdmactor='" & Replace(roleId, "'", "''") & "' and pdmobjtype='" & Replace(pdmObjType, "'", "''") & "' and pdmobjpropid='" & Replace(pdmObjPropId, "'", "''") & "' and pdmobjpropvalue='" & Replace(pdmObjPropValue, "'", "''") & "' and pdmobjpropoperate='" & Replace(pdmObjPropOperate, "'", "''") & "'", Data.BaseDataSet.SelectType.ForModify)
            Else
                tipdmpropright.DbSelect("where upper(pdmactor)='" & UCase(Replace(roleId, "'", "''")) & "' and upper(pdmobjtype)='" & UCase(Replace(pdmObjType, "'", "''")) & "' and upper(pdmobjpropid)='" & UCase(Replace(pdmObjPropId, "'", "''")) & "' and upper(pdmobjpropvalue)='" & UCase(Replace(pdmObjPropValue, "'", "''")) & "' and upper(pdmobjpropoperate)='" & UCase(Replace(pdmObjPropOperate, "'", "''")) & "'", Data.BaseDataSet.SelectType.ForModify)
            End If

            ' If several rows match, only the current row gets the new power.
            If tipdmpropright.RecordCount > 0 Then
                tipdmpropright.CurrentDataRow.Item("pdmobjpower") = newPower
            Else
                ' The new row stores the raw arguments, not the quote-doubled forms, because these
                ' are data values rather than SQL text.
                tipdmpropright.AddNew()
                tipdmpropright.CurrentDataRow.Item("pdmactor") = roleId
                tipdmpropright.CurrentDataRow.Item("pdmobjtype") = pdmObjType
                tipdmpropright.CurrentDataRow.Item("pdmobjpropid") = pdmObjPropId
                tipdmpropright.CurrentDataRow.Item("pdmobjpropvalue") = pdmObjPropValue
                tipdmpropright.CurrentDataRow.Item("pdmObjPropOperate") = pdmObjPropOperate
                tipdmpropright.CurrentDataRow.Item("pdmobjpower") = newPower
            End If
            ' Update writes either the changed row or the new row back to Tipdmpropright.
            tipdmpropright.Update()
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns the 1-based position of the first entry whose first element equals folderId, or 0
    ''' when none does. Each item must be a String array whose element 0 converts to Integer, or
    ''' CInt throws.
    ''' </summary>
    Private Function IsExist(ByVal folderId As Integer, ByVal colFolderRight As Collection) As Integer
        Dim i As Integer
        IsExist = 0
        For i = 1 To colFolderRight.Count
            If folderId = CInt(CType(colFolderRight.Item(i), String())(0)) Then
                IsExist = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Checks whether the current user holds every bit of right on obj of class objClass. Tests run
    ''' in a fixed order: empty input, the sa user, the m_isSafe bitmask, security level, folder
    ''' rights, part property rights, and finally class or workflow rights. version is used only by
    ''' the part property check.
    ''' </summary>
    Public Function IfHasObjRight2(ByVal objClass As String, ByVal obj As String, ByVal right As Integer, ByVal folderId As Integer, Optional ByVal version As String = "1") As Boolean
        Dim hasCondition As Boolean
        If objClass = "" Or obj = "" Then  '如果没有传入对象名，则任何人都没有权限
            IfHasObjRight2 = False
            Exit Function
        End If

        ' The "sa" user is matched case-insensitively and is granted every right without any table
        ' lookups.
        If LCase(UserId) = "sa" Then
            IfHasObjRight2 = True
            Exit Function
        End If

        ' The accessable table is opened before GetObjAccessRight is called.
        OpenTable("accessable")
        '去访问权限表读取相关数据：未赋予权限不意味着不能有权限
        Dim objRight As Integer = GetObjAccessRight(objClass, obj)
        If m_isSafe Then
            ' Every requested bit must be present. For example, objRight 6 and right 2 give 6 And
            ' 2 = 2, which is True, while right 3 gives 2, not 3, which is False.
            If (objRight And right) = right Then
                IfHasObjRight2 = True
            Else
                IfHasObjRight2 = False
            End If
            Exit Function
        Else
            Dim levelReader As Data.BaseDataReader
            Dim strSql As String
            Dim objSecLevel As Integer
            ' This escaped value feeds every security-level query below.
            Dim objValue As String = Replace(obj, "'", "''")
            ' The table and key column come from the class name. partmaster uses PMaster.id, wkf*
            ' and prj* use id, prdcat uses categoryname, other prd* use product.productid, view*
            ' uses ViewTypeName, and anything else uses oid.
            If Trim(LCase(objClass)) = "partmaster" Then
                If AccessDatabase.DatabaseType = "sql" Then
                    strSql = "select securitylevel from PMaster where id='" & objValue & "'"
                Else
                    strSql = "select securitylevel from PMaster where upper(id)='" & UCase(objValue) & "'"
                End If
            Else
                If Trim(Left(LCase(objClass), 3)) = "wkf" Then  '工作流
                    OpenTable(objClass)
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "select securitylevel from  " & m_clsTable & " where id='" & objValue & "'"
                    Else
                        strSql = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(objValue) & "'"
                    End If
                ElseIf Trim(Left(LCase(objClass), 3)) = "prd" Then
                    If Left(Trim(LCase(objClass)), 3) = "prd" And Left(Trim(LCase(objClass)), 6) <> "prdcat" Then
                    ElseIf Trim(LCase(objClass)) = "prdcat" Then
                        OpenTable(objClass)
                    End If
                    If Trim(LCase(objClass)) = "prdcat" Then
                        If AccessDatabase.DatabaseType = "sql" Then
                            strSql = "select securitylevel from  " & m_clsTable & "  where categoryname='" & objValue & "'"
                        Else
                            strSql = "select securitylevel from  " & m_clsTable & "  where upper(categoryname)='" & UCase(objValue) & "'"
                        End If
                    Else
                        If AccessDatabase.DatabaseType = "sql" Then
                            strSql = "select securitylevel from product where productid='" & objValue & "'"
                        Else
                            strSql = "select securitylevel from product where upper(productid)='" & UCase(objValue) & "'"
                        End If
                    End If
                ElseIf Trim(Left(LCase(objClass), 3)) = "prj" Then
                    OpenTable(objClass)
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "select securitylevel from  " & m_clsTable & " where id='" & objValue & "'"
                    Else
                        strSql = "select securitylevel from  " & m_clsTable & " where upper(id)='" & UCase(objValue) & "'"
                    End If
                ElseIf Trim(Left(LCase(objClass), 4)) = "view" Then '视图管理
                    OpenTable(objClass)
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "select securitylevel from  " & m_clsTable & " where ViewTypeName='" & objValue & "'"
                    Else
                        strSql = "select securitylevel from  " & m_clsTable & " where upper(ViewTypeName)='" & UCase(objValue) & "'"
                    End If
                Else
                    OpenTable(objClass)
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSql = "select securitylevel from  " & m_clsTable & " where oid='" & objValue & "'"
                    Else
                        strSql = "select securitylevel from  " & m_clsTable & " where upper(oid)='" & UCase(objValue) & "'"
                    End If
                End If
            End If
            ' If no row is found, objSecLevel keeps its initial 0.
            levelReader = New Data.BaseDataReader(strSql)
            Try
                If levelReader.Read Then
                    objSecLevel = levelReader.Item("securitylevel")
                End If
            Finally
                levelReader.Close()
            End Try

            ' A user whose level is below the object's level is denied before any folder or class
            ' rights are checked.
            If userSeclevel < objSecLevel Then    '如果用户密级小于对象密级，则没有权限
                IfHasObjRight2 = False
            Else
                Dim i As Integer
                ' The first m_colFolderRight entry whose element 0 equals folderId decides the
                ' answer from its element 1 bitmask, and the function stops there.
                For i = 1 To m_colFolderRight.Count
                    If CInt(CType(m_colFolderRight.Item(i), String())(0).ToString) = folderId Then
                        If (CInt(CType(m_colFolderRight.Item(i), String())(1).ToString) And right) = right Then
                            IfHasObjRight2 = True
                        Else
                            IfHasObjRight2 = False
                        End If
                        Exit Function
                    End If
                Next i

                '如果所有文件夹中没有找到指定文件夹，则如果对象是零件的话，表示按属性能否有权，如果没有再检查按职责所得权限，如果还没有，则无权。
                If Trim(LCase(objClass)) = "partmaster" AndAlso Me.PartPropCol.Count <> 0 Then  '如果该文档属于零件，则将该零件所包含的属性的权限放到该零件上
                    ' GetObjPropRight sets hasCondition. When it comes back True, the property
                    ' result is final. Otherwise the result stays set and can be replaced by the
                    ' class check below.
                    objRight = GetObjPropRight("partmaster", obj, version, hasCondition)
                    If (objRight And right) = right Then
                        IfHasObjRight2 = True
                    Else
                        IfHasObjRight2 = False
                    End If
                    '如果按零件属性已经有权，不再判断
                    If hasCondition = True Then
                        Exit Function
                    End If
                End If

                Dim tmpStr As String
                ' Workflow and product rights are looked up by a key made from the class and the
                ' trimmed object. Class "prdtype" with obj "A1" gives "prdA1", while "prdcat" or
                ' "wkf" with "A1" gives "prdcatA1" or "wkfA1".
                If Left(Trim(LCase(objClass)), 3) = "prd" Or Trim(objClass) = "prdcat" Or Trim(objClass) = "wkf" Then
                    If Left(Trim(LCase(objClass)), 3) = "prd" And Trim(objClass) <> "prdcat" Then
                        tmpStr = "prd" + Trim(obj)
                    Else
                        tmpStr = Trim(objClass) & Trim(obj)
                    End If
                    If (GetWkpRight(tmpStr) And right) = right Then
                        IfHasObjRight2 = True
                    Else
                        IfHasObjRight2 = False
                    End If
                    ' The GetWkpRight result is final for these classes.
                    Exit Function
                Else
                    Dim tmpRightsObj As RightsObj
                    ' Among the ObjRightCol entries for this class, the first one that grants all
                    ' bits returns True. A non-granting entry sets False and the search goes on.
                    ' If no entry matches, the earlier property result, or else the default False,
                    ' is returned.
                    For i = 1 To ObjRightCol.Count
                        tmpRightsObj = ObjRightCol.Item(i)
                        If LCase(tmpRightsObj.ObjClassId) = LCase(Trim(objClass)) Then
                            tmpRightsObj = ObjRightCol.Item(i)
                            If (tmpRightsObj.ObjRight And right) = right Then
                                IfHasObjRight2 = True
                                Exit For
                            Else
                                IfHasObjRight2 = False
                            End If
                        End If
                    Next i
                End If
            End If
        End If
    End Function
End Class
