' Works out creation and property rights from rule collections held outside these methods, and
' writes permission rows through AccessDatabase. For a part master, property-conditioned rules
' from PartPropCol are tried first and combined with a bitwise And. If none apply, the class-level
' right in ObjRightCol is used. The write methods build SQL text in one of two ways: when
' DatabaseType is "sql" they compare values directly, and otherwise they wrap columns in upper()
' and upper-case the values so matching ignores case. Every literal has its single quotes doubled,
' and any exception during a write is returned as False.
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Partial Public Class RightGet

    ''' <summary>
    ''' Returns the right to create an object of class objClass. Property rules are checked only
    ''' when objClass, trimmed and lower-cased, is "partmaster" and propCol has more than one slot.
    ''' Every element of propCol from index 1 on is tested against every rule whose PropId matches
    ''' it, ignoring case and surrounding spaces.
    ''' </summary>
    Public Function GetPartCreateRight(ByVal objClass As String, ByRef propCol As ProCol()) As Int32
        Dim RetRight As Int32, i As Int32, j As Int32, rit As ObjpropRights, NofPro As Int32, pcr As ObjpropRights, pcr1 As ObjpropRights

        NofPro = 0
        ' A propCol whose upper bound is 0 holds only slot 0, which the loop never reads, so the
        ' property rules are skipped entirely.
        If UBound(propCol) <> 0 AndAlso Trim(LCase(objClass)) = "partmaster" Then
            ' Slot 0 of propCol is never examined, so callers must place their properties from
            ' index 1.
            For i = 1 To UBound(propCol)
                For j = 1 To PartPropCol.Count
                    pcr = PartPropCol.Item(j)

                    ' The operator is trimmed but not lower-cased, so it must be written exactly
                    ' as "=", "<", "like", ">", "<>" or "not like". A rule with any other operator
                    ' is ignored.
                    If Trim(pcr.PropOperate) = "=" Then
                        pcr1 = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr1.PropId)) Then
                            pcr1 = PartPropCol.Item(j)
                            If LCase(Trim(propCol(i).PropValue)) = LCase(Trim(pcr1.PropValue)) Then
                                ' NofPro counts matching rules across all properties. The first
                                ' match sets the result and each later match is And-ed into it.
                                ' For example, matches with rights 7 and 5 give 7 And 5 = 5.
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    ElseIf Trim(pcr.PropOperate) = "<" Then
                        pcr = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr.PropId)) Then
                            pcr = PartPropCol.Item(j)
                            ' Numeric values are compared as numbers, other values as text.
                            If ComparePartPropValue(Trim(propCol(i).PropValue), Trim(pcr.PropValue)) < 0 Then
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    ElseIf Trim(pcr.PropOperate) = "like" Then
                        pcr1 = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr1.PropId)) Then
                            pcr = PartPropCol.Item(j)
                            ' The rule value acts as a VB Like pattern, and both sides are
                            ' lower-cased first. For example, a rule value of "a*" matches a
                            ' property value of "ABC".
                            If (LCase(Trim(propCol(i).PropValue)) Like LCase(Trim(pcr.PropValue))) = True Then
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    ElseIf Trim(pcr.PropOperate) = ">" Then
                        pcr1 = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr1.PropId)) Then
                            pcr = PartPropCol.Item(j)
                            If ComparePartPropValue(Trim(propCol(i).PropValue), Trim(pcr.PropValue)) > 0 Then
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    ElseIf Trim(pcr.PropOperate) = "<>" Then
                        pcr1 = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr1.PropId)) Then
                            pcr = PartPropCol.Item(j)
                            If LCase(Trim(propCol(i).PropValue)) <> LCase(Trim(pcr.PropValue)) Then
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    ElseIf Trim(pcr.PropOperate) = "not like" Then
                        pcr1 = PartPropCol.Item(j)
                        If LCase(Trim(propCol(i).PropId)) = LCase(Trim(pcr1.PropId)) Then
                            pcr = PartPropCol.Item(j)
                            ' This branch checks that the rule value does not occur as a
                            ' substring. It does not use a Like pattern, so wildcard characters in
                            ' the rule are taken literally here.
                            If InStr(1, LCase(Trim(propCol(i).PropValue)), LCase(Trim(pcr.PropValue))) <= 0 Then
                                NofPro = NofPro + 1
                                If NofPro = 1 Then
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight
                                Else
                                    pcr1 = PartPropCol.Item(j)
                                    RetRight = pcr1.PropRight And RetRight
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            ' The result is returned only if at least one rule matched. Otherwise the method falls
            ' through to the class-level lookup, even for a part master.
            If NofPro <> 0 Then Return RetRight
        End If

        ' Takes ObjRight from the first ObjRightCol entry whose class id matches and stops there.
        ' If no entry matches, or the collection is empty, the result is 0.
        For i = 1 To ObjRightCol.Count
            Dim classEntry As RightsObj
            classEntry = ObjRightCol.Item(i)
            ' Case is ignored here, but unlike the property checks above, surrounding spaces are
            ' not trimmed.
            If LCase(classEntry.ObjClassId) = LCase(objClass) Then
                Dim objR As RightsObj
                objR = ObjRightCol.Item(i)
                RetRight = objR.ObjRight
                Exit For
            Else
                RetRight = 0
            End If
        Next

        Return RetRight
    End Function

    ''' <summary>
    ''' Looks up the right on property prop for type strType, ignoring case. It returns the entry's
    ''' PropRight on a match, -1 if entries of that type exist but none is for prop, and 0 if no
    ''' entry has that type at all.
    ''' </summary>
    Public Function GetPropRight(ByVal strType As String, ByVal prop As String) As Int32
        Dim i As Int32, RetRight As Int32

        For i = 1 To PropRightCol.Count
            Dim propEntry As RightsProp2
            propEntry = PropRightCol.Item(i)
            If LCase(propEntry.PropType) = LCase(strType) Then
                Dim propR As RightsProp2
                propR = PropRightCol.Item(i)
                If LCase(propR.Prop) = LCase(prop) Then
                    propR = PropRightCol.Item(i)
                    RetRight = propR.PropRight
                    Exit For
                End If
                ' This line is reached only for entries of the right type but the wrong property.
                ' For example, if the type's entries are for "a" and "b" and prop is "c", the
                ' result is -1.
                RetRight = -1
            End If
        Next

        Return RetRight
    End Function

    Public Function DeleteObjClassPower(ByVal objClass As String) As Boolean
        Dim i As Int32
        Dim str As String

        Try
            ' Runs one update per role in UserRole, with no transaction in this code. If a later
            ' role fails, the earlier roles' power is already 0, yet the method returns False.
            For i = 1 To UserRole.Count
                ' On "sql", funroleid and objtype are compared exactly. On any other database
                ' type, both sides are upper-cased, so the match ignores case.
                If AccessDatabase.DatabaseType = "sql" Then
                    str = "update funrolepower set power =0 where funroleid='" & Replace(UserRole.Item(i).ToString, "'", "''") & "' and objtype='" & Replace(objClass, "'", "''") & "'"
                Else
                    str = "update funrolepower set power =0 where upper(funroleid)='" & UCase(Replace(UserRole.Item(i).ToString, "'", "''")) & "' and upper(objtype)='" & UCase(Replace(objClass, "'", "''")) & "'"
                End If

                AccessDatabase.ExecuteNonQuery(CommandType.Text, str)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DeleteObjPower(ByVal objClass As String, ByVal objId As String) As Boolean
        Dim str As String
        Try
            If AccessDatabase.DatabaseType = "sql" Then
                ' Clears only the access row where the current UserId is the actor object, the
                ' actor is 'psn', and the class and object id match. Rows for other actors are
                ' left as they are.
                str = "update manageableaccess set access =0 where actorobj='" & Replace(UserId, "'", "''") & "' and manageable='" & Replace(objClass, "'", "''") & "' and manageableobj='" & Replace(objId, "'", "''") & "' and actor='psn'"
            Else
                str = "update manageableaccess set access =0 where upper(actorobj)='" & UCase(Replace(UserId, "'", "''")) & "' and upper(manageable)='" & UCase(Replace(objClass, "'", "''")) & "' and upper(manageableobj)='" & UCase(Replace(objId, "'", "''")) & "' and upper(actor)='PSN'"
            End If

            AccessDatabase.ExecuteNonQuery(CommandType.Text, str)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Partpropright原来是元件的，现在是所有对象都plm把属性控制完全考虑过来了
    Public Function UpdatePropEdit(ByVal objType As String, ByVal roleId As String, ByVal propId As String, ByVal propName As String, ByVal editType As Int32, ByVal pdmObjPropId As String, ByVal pdmObjPropValue As String, ByVal pdmObjPropOperate As String) As Boolean
        Dim strsql As String, dataRead As BaseDataReader
        Try
            ' Part rules that carry a property condition are matched on the condition's id, value
            ' and operator. Everything else is matched as an unconditioned rule.
            If objType = "part" And pdmObjPropId <> "" Then
                If AccessDatabase.DatabaseType = "sql" Then
                    strsql = "select * from partproright where roleid='" & Replace(roleId, "'", "''") & "' and partproid='" & Replace(propId, "'", "''") & "' and partproname='" & Replace(propName, "'", "''") & "' and isalledit=" & editType & " and pdmtype='" & Replace(objType, "'", "''") & "' and pdmobjpropid = '" & Replace(pdmObjPropId, "'", "''") & "' and pdmobjpropvalue = '" & Replace(pdmObjPropValue, "'", "''") & "' and pdmobjpropoperate = '" & Replace(pdmObjPropOperate, "'", "''") & "'"
                Else
                    strsql = "select * from partproright where upper(roleid)='" & UCase(Replace(roleId, "'", "''")) & "' and upper(partproid)='" & UCase(Replace(propId, "'", "''")) & "' and upper(partproname)='" & UCase(Replace(propName, "'", "''")) & "' and isalledit=" & editType & " and upper(pdmtype)='" & UCase(Replace(objType, "'", "''")) & "'and upper(pdmobjpropid) = '" & UCase(Replace(pdmObjPropId, "'", "''")) & "' and upper(pdmobjpropvalue) = '" & UCase(Replace(pdmObjPropValue, "'", "''")) & "' and upper(pdmobjpropoperate) = '" & UCase(Replace(pdmObjPropOperate, "'", "''")) & "'"
                End If
            Else
                If AccessDatabase.DatabaseType = "sql" Then
                    ' An unconditioned rule is one whose pdmobjpropid is either empty or NULL, so
                    ' both forms are treated as "no condition".
                    strsql = "select * from partproright where roleid='" & Replace(roleId, "'", "''") & "' and partproid='" & Replace(propId, "'", "''") & "' and partproname='" & Replace(propName, "'", "''") & "' and isalledit=" & editType & " and pdmtype='" & Replace(objType, "'", "''") & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                Else
                    strsql = "select * from partproright where upper(roleid)='" & UCase(Replace(roleId, "'", "''")) & "' and upper(partproid)='" & UCase(Replace(propId, "'", "''")) & "' and upper(partproname)='" & UCase(Replace(propName, "'", "''")) & "' and isalledit=" & editType & " and upper(pdmtype)='" & UCase(Replace(objType, "'", "''")) & "' and (pdmobjpropid = '' or pdmobjpropid is null) "
                End If
            End If
            dataRead = New BaseDataReader(strsql)
            ' A new row is inserted only when no matching row exists, so calling this again with
            ' the same arguments adds nothing. Rows that already exist are left unchanged.
            If Not dataRead.HasRows Then
                ' The insert always writes all three condition columns, whichever branch built the
                ' lookup query. editType is written as a quoted literal here, while the lookup
                ' compares it as a bare number.
                strsql = "insert into partproright(roleid,partproid,partproname,isalledit,pdmobjpropid,pdmobjpropvalue,pdmobjpropoperate,pdmtype) values ('" & Replace(roleId, "'", "''") & "','" & Replace(propId, "'", "''") & "','" & Replace(propName, "'", "''") & "','" & editType & "','" & Replace(pdmObjPropId, "'", "''") & "','" & Replace(pdmObjPropValue, "'", "''") & "','" & Replace(pdmObjPropOperate, "'", "''") & "','" & Replace(objType, "'", "''") & "')"
                AccessDatabase.ExecuteNonQuery(strsql)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
