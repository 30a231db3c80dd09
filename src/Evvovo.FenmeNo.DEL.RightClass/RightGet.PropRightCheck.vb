' Decides whether the current user holds a given right value on a named property of an object
' type, using the rules in PropRightCol. When a part id is given and PartPropCol holds conditions,
' the part's partrevision row is read and each "partprop" condition is tested against the column
' it names. A satisfied condition grants the right only through a rule tied to that exact
' condition. Unconditional rules, those with an empty PropId, are consulted only when no condition
' is satisfied. ComparePartPropValue supplies the ordering for the "<" and ">" conditions, and
' both collections are only read here.
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Partial Public Class RightGet

    ''' <summary>
    ''' 判断用户是否有对象的属性权限
    ''' </summary>
    ''' <param name="strType">部件类型</param>
    ''' <param name="prop">属性</param>
    ''' <param name="right">权限值</param>
    ''' <param name="partId">部件零件号</param>
    ''' <param name="partVer">部件版本号</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IfHasPropRight(ByVal strType As String, ByVal prop As String, ByVal right As Integer, Optional ByVal partId As String = "", Optional ByVal partVer As Integer = 0) As Boolean
        ' The result starts as False, so any path that finds no matching rule reports no right,
        ' including a part id and version with no partrevision row.
        IfHasPropRight = False
        ' Without conditions, or without a part to test them against, only unconditional rules can
        ' grant the right.
        If (PartPropCol.Count = 0 Or partId = "") Then
            ' PropRightCol is a 1-based collection scanned in order. Type and property names match
            ' case-insensitively, the right value must be equal, and only rules with an empty
            ' PropId count; for example a rule ("Part", "Weight", 2, "") grants
            ' IfHasPropRight("part", "weight", 2) but not right 4.
            For i As Integer = 1 To PropRightCol.Count
                If LCase(CType(PropRightCol.Item(i), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(i), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(i), RightsProp2).PropRight = right And CType(PropRightCol.Item(i), RightsProp2).PropId = "" Then
                    IfHasPropRight = True
                    Exit For
                End If
            Next
        Else ' 长先比较属性限制时使用
            Dim strsql As String
            ' Single quotes in the id are doubled so it stays inside the SQL literal, and the
            ' version is appended as a plain integer; only the first row read is examined.
            strsql = "select * from partrevision where id='" + partId.Replace("'", "''") + "' and  version=" & partVer
            Dim rdr As BaseDataReader = New BaseDataReader(strsql)
            ' If no row exists for this id and version, no condition is tested and the
            ' unconditional fallback below is not reached either, so the result stays False.
            If rdr.Read() Then
                ' blnHit records whether the row satisfied any condition at all, even one with no
                ' rule attached, and it alone decides whether the unconditional fallback runs.
                Dim blnHit As Boolean = False
                For i As Integer = 1 To PartPropCol.Count
                    ' Only entries typed "partprop" are conditions on partrevision columns. In
                    ' each one, PropId names the column, PropOperate the test and PropValue the
                    ' operand, and an operator outside the chain below never counts as a hit.
                    If CType(PartPropCol.Item(i), ObjpropRights).PropType = "partprop" Then
                        If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = "=" Then
                            ' Equality trims the column value and ignores case on both sides, so a
                            ' stored " Released " satisfies the condition "= released".
                            If LCase(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString())) = LCase(CType(PartPropCol.Item(i), ObjpropRights).PropValue) Then
                                blnHit = True
                                For j As Integer = 1 To PropRightCol.Count
                                    ' A satisfied condition grants only through a rule carrying
                                    ' the same PropId, PropValue and PropOperate. These three are
                                    ' compared exactly, so a case difference between the rule and
                                    ' the condition entry prevents a match, while type, property
                                    ' and right match as in the unconditional scan.
                                    If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                        IfHasPropRight = True
                                        ' The reader is closed before every early exit, because
                                        ' Exit Function skips the Close at the end of the method.
                                        rdr.Close()
                                        Exit Function
                                    End If
                                Next
                            End If
                        Else
                            If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = "<" Then

                                ' Numeric values are compared as numbers, other values as strings,
                                ' and neither side is lower-cased.
                                If ComparePartPropValue(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString()), CType(PartPropCol.Item(i), ObjpropRights).PropValue) < 0 Then
                                    blnHit = True
                                    For j As Integer = 1 To PropRightCol.Count
                                        If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                            IfHasPropRight = True
                                            rdr.Close()
                                            Exit Function
                                        End If
                                    Next
                                End If
                            Else
                                If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = "like" Then

                                    ' The lowercased PropValue is used as a Like pattern, so *, ?,
                                    ' # and [ ] act as wildcards; for example "a*" matches a
                                    ' column value of "ABC" after both sides are lowercased.
                                    If LCase(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString())) Like LCase(CType(PartPropCol.Item(i), ObjpropRights).PropValue) Then
                                        blnHit = True
                                        For j As Integer = 1 To PropRightCol.Count
                                            If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                                IfHasPropRight = True
                                                rdr.Close()
                                                Exit Function
                                            End If
                                        Next
                                    End If
                                Else

                                    If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = ">" Then
                                        ' As with "<", numeric values are compared as numbers and
                                        ' other values as strings.
                                        If ComparePartPropValue(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString()), CType(PartPropCol.Item(i), ObjpropRights).PropValue) > 0 Then
                                            blnHit = True
                                            For j As Integer = 1 To PropRightCol.Count
                                                If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                                    IfHasPropRight = True
                                                    rdr.Close()
                                                    Exit Function
                                                End If
                                            Next
                                        End If
                                    Else

                                        If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = "<>" Then
                                            ' "<>" is the exact negation of "=": the column is
                                            ' trimmed and case is ignored, so an empty column
                                            ' differs from any non-empty PropValue.
                                            If LCase(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString())) <> LCase(CType(PartPropCol.Item(i), ObjpropRights).PropValue) Then
                                                blnHit = True
                                                For j As Integer = 1 To PropRightCol.Count
                                                    If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                                        IfHasPropRight = True
                                                        rdr.Close()
                                                        Exit Function
                                                    End If
                                                Next
                                            End If
                                        Else

                                            If CType(PartPropCol.Item(i), ObjpropRights).PropOperate = "not like" Then
                                                ' Unlike "like", "not like" is a plain substring
                                                ' test in which wildcard characters are searched for
                                                ' literally. The condition holds when the lowercased
                                                ' PropValue does not occur in the trimmed,
                                                ' lowercased column value. InStr returns 1 for an
                                                ' empty search string, so an empty PropValue never
                                                ' holds.
                                                If InStr(1, LCase(Trim(rdr.Item(CType(PartPropCol.Item(i), ObjpropRights).PropId).ToString())), LCase(CType(PartPropCol.Item(i), ObjpropRights).PropValue)) <= 0 Then
                                                    blnHit = True
                                                    For j As Integer = 1 To PropRightCol.Count
                                                        If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = CType(PartPropCol.Item(i), ObjpropRights).PropId And CType(PropRightCol.Item(j), RightsProp2).PropValue = CType(PartPropCol.Item(i), ObjpropRights).PropValue And CType(PropRightCol.Item(j), RightsProp2).PropOperate = CType(PartPropCol.Item(i), ObjpropRights).PropOperate Then
                                                            IfHasPropRight = True
                                                            rdr.Close()
                                                            Exit Function
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If


                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The fallback runs only when no condition held. If a part satisfies "= released"
                ' but no rule is attached to that condition, the part is refused even when a
                ' matching unconditional rule exists.
                If blnHit = False Then
                    For j As Integer = 1 To PropRightCol.Count
                        If LCase(CType(PropRightCol.Item(j), RightsProp2).PropType) = LCase(strType) And LCase(CType(PropRightCol.Item(j), RightsProp2).Prop) = LCase(prop) And CType(PropRightCol.Item(j), RightsProp2).PropRight = right And CType(PropRightCol.Item(j), RightsProp2).PropId = "" Then
                            IfHasPropRight = True
                            rdr.Close()
                            Exit Function
                        End If
                    Next
                End If
            End If
            ' Reached when the row was missing or when nothing matched, so the result is still
            ' False.
            rdr.Close()
        End If
    End Function

    ''' <summary>
    ''' Returns a negative, zero or positive value in the manner of CompareTo. When both strings
    ''' parse as Double, the comparison is numeric: "9" against "10" gives -1, whereas as text "9"
    ''' sorts after "10".
    ''' </summary>
    Private Function ComparePartPropValue(ByVal value As String, ByVal condition As String) As Integer
        Dim dblValue As Double
        Dim dblCondition As Double
        ' Parsing follows the current culture. A trimmed empty column value does not parse, so it
        ' is compared as text.
        If Double.TryParse(value, dblValue) AndAlso Double.TryParse(condition, dblCondition) Then
            Return dblValue.CompareTo(dblCondition)
        End If
        ' If either side is not numeric, both are compared with VB string operators, whose
        ' ordering follows the Option Compare setting in effect. An empty value sorts before any
        ' non-empty condition, so an empty column satisfies every "<" condition.
        If value < condition Then Return -1
        If value > condition Then Return 1
        Return 0
    End Function

End Class
