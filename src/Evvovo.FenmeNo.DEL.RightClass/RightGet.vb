' Loads one user's rights and merges the rights of all the user's roles into the public
' collections. LoadMain first reads the user's security level and role ids, filling roleId and
' UserRole. Every later step loops over roleId, so the role step must run first. The merge steps
' then fill ObjRightCol with object-class rights, PropRightCol with part property rights and
' PartPropCol with per-property-value rights. A user with no roles skips the merging, and both
' paths end by calling GetFolderPower, which ColFolderRight also calls on every read.
Option Strict Off
Option Explicit On 

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Partial Public Class RightGet

    Private m_clsDb As String
    Private m_clsTable As String
    Private m_isSafe As Boolean
    ''' <summary>
    ''' Set from persons.securitylevel in LoadMain; it stays 0 when no person row matches the id.
    ''' </summary>
    Private userSeclevel As Integer
    Private m_colFolderRight As Collection
    ''' <summary>
    ''' Filled once per LoadMain with one entry per object class from index 1 of anObjType,
    ''' including classes no role grants anything (their ObjRight stays 0).
    ''' </summary>
    Public ObjRightCol As New Collection()
    ''' <summary>
    ''' Holds role-granted part property rights first, followed by partrevision class properties
    ''' that no role covers.
    ''' </summary>
    Public PropRightCol As New Collection()
    Public PartPropCol As New Collection()
    ''' <summary>
    ''' Role ids in the order the funroleuser rows were read.
    ''' </summary>
    Public UserRole As New Collection()
    Public UserId As String
    ''' <summary>
    ''' Used from index 1 to roleCount; slot 0 is left empty so every role loop in LoadMain can run
    ''' from 1.
    ''' </summary>
    Private roleId() As String
    Private roleCount As Integer

    ''' <summary>
    ''' Calls GetFolderPower on each read before handing back m_colFolderRight.
    ''' </summary>
    Public ReadOnly Property ColFolderRight() As Collection
        Get
            GetFolderPower()
            Return m_colFolderRight
        End Get
    End Property

    ''' <summary>
    ''' Must run before the collections are read, because it is what fills them; each query below is
    ''' built per role from roleId.
    ''' </summary>
    Public Sub LoadMain(ByVal curUserId As String)
        UserId = curUserId
        Dim tempRs As BaseDataReader
        Dim tempCmd As String
        ' On SQL the id is matched as written; on other databases both sides are upper-cased for a
        ' case-insensitive match. Doubling quotes keeps the id inside the SQL literal.
        If AccessDatabase.DatabaseType = "sql" Then
            tempCmd = "select * from persons where  id='" + Replace(UserId, "'", "''") + "'"
        Else
            tempCmd = "select * from persons where  upper(id)='" + UCase(Replace(UserId, "'", "''")) + "'"
        End If

        tempRs = New BaseDataReader(tempCmd)
        ' Only the first matching person row supplies the security level.
        If tempRs.Read Then
            userSeclevel = tempRs("securitylevel")
        End If

        tempRs.Close()
        If AccessDatabase.DatabaseType = "sql" Then
            tempCmd = " where personid='" + Replace(UserId, "'", "''") + "'"
        Else
            tempCmd = " where upper(personid)='" + UCase(Replace(UserId, "'", "''")) + "'"
        End If
        Dim tempDt As BaseDataSet
        tempDt = New BaseDataSet("funroleuser")
        tempDt.DbSelect(tempCmd, BaseDataSet.SelectType.Normal)

        Dim j, k, colCount As Integer

        If tempDt.RecordCount > 0 Then
            ' ReDim to RecordCount gives RecordCount+1 slots, so the roles land at 1..RecordCount.
            ' For example, 3 rows give indices 0..3 with roles at 1, 2 and 3.
            ReDim roleId(tempDt.RecordCount)
            roleCount = tempDt.RecordCount
            j = 1
            Do Until tempDt.EOF = True
                roleId(j) = tempDt.CurrentDataRow("funroleid").ToString
                UserRole.Add(roleId(j))
                tempDt.MoveNext()
                j = j + 1
            Loop

        Else
            ' A user without roles gets no object or property rights, but the folder step still
            ' runs.
            GetFolderPower()
            Exit Sub
        End If

        Dim anObjType() As PDMGlobal.RightsObj

        Dim i As Integer
        tempCmd = "SELECT * FROM ManageOBJ order by clsid"

        tempRs = New BaseDataReader(tempCmd)
        If tempRs.HasRows Then
            j = 1
            Do While tempRs.Read
                ' The array grows by one per class row, keeping slot 0 unused so every later loop
                ' can start at 1.
                ReDim Preserve anObjType(j)
                anObjType(j).ObjClassId = Trim(tempRs("clsid").ToString())
                anObjType(j).ObjClassName = Trim(tempRs("name").ToString())
                j = j + 1
            Loop
            tempRs.Close()

        Else
            ' With no classes there is a single slot 0, so the loops from 1 to UBound never run.
            ReDim anObjType(0)
            tempRs.Close()
        End If

        Dim isHas As Boolean

        j = 1
        k = 1
        ' For each role, its funrolepower rows are joined to ManageOBJ on objType = clsid. Each
        ' row's power is ORed into the class with the same id (trimmed, case-insensitive). A class
        ' granted power 1 by one role and 4 by another therefore ends with 5.
        For colCount = 1 To roleCount
            isHas = False
            If AccessDatabase.DatabaseType = "sql" Then
                tempCmd = "SELECT * FROM funrolepower,ManageOBJ where funroleid = '" + Replace(roleId(colCount), "'", "''") + "' and objType=clsid"
            Else
                tempCmd = "SELECT * FROM funrolepower,ManageOBJ where upper(funroleid) = '" + UCase(Replace(roleId(colCount), "'", "''")) + "' and ucase(objType)=ucase(clsid)"
            End If


            tempRs = New BaseDataReader(tempCmd)

            If tempRs.HasRows Then
                Do Until tempRs.Read = False
                    For i = 1 To UBound(anObjType)
                        If LCase(Trim(anObjType(i).ObjClassId)) = LCase(Trim(tempRs("objtype").ToString())) Then
                            anObjType(i).ObjRight = anObjType(i).ObjRight Or CLng(tempRs("power"))
                            isHas = True
                        End If
                    Next
                    ' A row whose objtype matched no loaded class is added as a new entry carrying
                    ' that row's power. isHas is reset once per role, not per row.
                    k = UBound(anObjType)
                    If isHas = False Then
                        ReDim Preserve anObjType(k + 1)
                        anObjType(k + 1).ObjRight = CInt(tempRs("power"))
                        anObjType(k + 1).ObjClassId = CStr(tempRs("objtype"))
                    End If
                    j = j + 1
                Loop
                tempRs.Close()

            Else
                tempRs.Close()
            End If
        Next
        For j = 1 To UBound(anObjType)
            ObjRightCol.Add(anObjType(j))
        Next

        Dim aPropRight2() As PDMGlobal.RightsProp2

        j = 1
        k = 1
        i = 1
        Dim lastIndex As Integer
        Dim isPropHas As Boolean
        ' The first role fills the array directly. Each later role's rows are checked against
        ' every entry so far and appended only when new.
        For j = 1 To roleCount
            If AccessDatabase.DatabaseType = "sql" Then
                tempCmd = " where roleid = '" + Replace(roleId(j), "'", "''") + "'"
            Else
                tempCmd = " where upper(roleid) = '" + UCase(Replace(roleId(j), "'", "''")) + "'"
            End If

            tempDt = New BaseDataSet("partproright")
            tempDt.DbSelect(tempCmd, BaseDataSet.SelectType.Normal)
            If Not tempDt.EOF Then
                If j <= 1 Then
                    ' Rows fill 1..RecordCount; k already starts at 1 from the line above.
                    ReDim aPropRight2(tempDt.RecordCount)
                    Do Until tempDt.EOF = True
                        aPropRight2(k).Prop = Trim(tempDt.CurrentDataRow("partproid").ToString)
                        aPropRight2(k).PropName = Trim(tempDt.CurrentDataRow("partproname").ToString)
                        aPropRight2(k).PropRight = CInt(tempDt.CurrentDataRow("isalledit"))
                        aPropRight2(k).PropType = Trim(tempDt.CurrentDataRow("pdmtype").ToString)
                        ' IIf evaluates both branches, and a database null becomes an empty
                        ' string, so PropId, PropValue and PropOperate are never null.
                        aPropRight2(k).PropId = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropid")), "", tempDt.CurrentDataRow("pdmobjpropid")))
                        aPropRight2(k).PropValue = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropvalue")), "", tempDt.CurrentDataRow("pdmobjpropvalue")))

                        aPropRight2(k).PropOperate = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropoperate")), "", tempDt.CurrentDataRow("pdmobjpropoperate")))
                        PropRightCol.Add(aPropRight2(k))
                        k = k + 1
                        tempDt.MoveNext()
                    Loop
                Else
                    Do Until tempDt.EOF = True
                        isPropHas = False
                        For i = LBound(aPropRight2) To UBound(aPropRight2)
                            ' A row duplicates an entry when partproid, isalledit and pdmtype all
                            ' match, ignoring case. Unlike object rights, nothing is ORed, so two
                            ' roles with different isalledit values yield two separate entries.
                            If LCase(Trim(tempDt.CurrentDataRow("partproid").ToString)) = LCase(aPropRight2(i).Prop) And CInt(tempDt.CurrentDataRow("isalledit")) = aPropRight2(i).PropRight And LCase(tempDt.CurrentDataRow("pdmtype").ToString) = LCase(aPropRight2(i).PropType) Then
                                ' When the row has no property condition, it matches only an entry
                                ' that also has none. An entry with a PropId is skipped and the
                                ' search goes on.
                                If IsDBNull(tempDt.CurrentDataRow("pdmobjpropid")) Then
                                    If aPropRight2(i).PropId <> "" Then
                                        Continue For
                                    Else
                                        isPropHas = True
                                        Exit For

                                    End If
                                Else
                                    ' When the row has a condition, its property id, operator and
                                    ' value must all match, trimmed and ignoring case.
                                    If LCase(Trim(tempDt.CurrentDataRow("pdmobjpropid").ToString)) = LCase(Trim(aPropRight2(i).PropId)) And LCase(Trim(tempDt.CurrentDataRow("pdmobjpropoperate").ToString)) = LCase(Trim(aPropRight2(i).PropOperate)) And LCase(Trim(tempDt.CurrentDataRow("pdmobjpropvalue").ToString)) = LCase(Trim(aPropRight2(i).PropValue)) Then
                                        isPropHas = True
                                        Exit For
                                    End If
                                End If
                            End If

                        Next

                        lastIndex = UBound(aPropRight2)
                        If isPropHas = False Then
                            ReDim Preserve aPropRight2(lastIndex + 1)
                            aPropRight2(lastIndex + 1).Prop = Trim(tempDt.CurrentDataRow("partproid").ToString)
                            aPropRight2(lastIndex + 1).PropName = Trim(tempDt.CurrentDataRow("partproname").ToString)
                            aPropRight2(lastIndex + 1).PropRight = CInt(tempDt.CurrentDataRow("isalledit"))
                            aPropRight2(lastIndex + 1).PropType = Trim(tempDt.CurrentDataRow("pdmtype").ToString)
                            aPropRight2(lastIndex + 1).PropId = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropid")), "", tempDt.CurrentDataRow("pdmobjpropid")))
                            aPropRight2(lastIndex + 1).PropValue = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropvalue")), "", tempDt.CurrentDataRow("pdmobjpropvalue")))

                            aPropRight2(lastIndex + 1).PropOperate = Trim(IIf(IsDBNull(tempDt.CurrentDataRow("pdmobjpropoperate")), "", tempDt.CurrentDataRow("pdmobjpropoperate")))

                            PropRightCol.Add(aPropRight2(lastIndex + 1))

                        End If
                        tempDt.MoveNext()
                    Loop
                End If
            ElseIf j <= 1 Then
                ReDim aPropRight2(0)
            End If
        Next

        ' Every partrevision class property gets an entry of type "part". Properties already
        ' granted by a role keep their role rights; the others are added with PropRight -1.
        Dim bHas As Boolean
        If AccessDatabase.DatabaseType = "sql" Then
            tempCmd = "SELECT * FROM classprops where Class ='partrevision'"
        Else
            tempCmd = "SELECT * FROM classprops where upper(Class) ='PARTREVISION'"
        End If

        tempRs = New BaseDataReader(tempCmd)
        If tempRs.HasRows Then
            Do While tempRs.Read
                Dim rightPro As PDMGlobal.RightsProp2
                For j = 1 To PropRightCol.Count
                    rightPro = PropRightCol(j)
                    ' This comparison trims but is case-sensitive, and it requires PropType to be
                    ' exactly "part".
                    If Trim(rightPro.Prop) = Trim(tempRs("prop").ToString()) And CType(PropRightCol(j), PDMGlobal.RightsProp2).PropType = "part" Then
                        bHas = True
                        Exit For
                    Else
                        bHas = False
                    End If
                Next
                If bHas = False Then
                    ' The new entry is appended after all role-derived entries in aPropRight2,
                    ' then added to PropRightCol in the same order.
                    i = UBound(aPropRight2)
                    ReDim Preserve aPropRight2(i + 1)
                    aPropRight2(i + 1).Prop = Trim(tempRs("prop").ToString())
                    aPropRight2(i + 1).PropName = Trim(tempRs("name").ToString())
                    aPropRight2(i + 1).PropRight = -1
                    aPropRight2(i + 1).PropType = "part"
                    PropRightCol.Add(aPropRight2(i + 1))
                End If
            Loop

        End If
        tempRs.Close()
        ' k is reset because the part-property loop below starts filling from index 1 again.
        j = 1
        k = 1

        Dim anObjPropRight() As PDMGlobal.ObjpropRights
        ' Starting with one slot keeps UBound valid even when no role has rows in tipdmpropright.
        ReDim anObjPropRight(0)
        For j = 1 To roleCount
            If AccessDatabase.DatabaseType = "sql" Then
                tempCmd = " where pdmactor = '" + Replace(roleId(j), "'", "''") + "'"
            Else
                tempCmd = " where upper(pdmactor) = '" + UCase(Replace(roleId(j), "'", "''")) + "'"
            End If

            tempDt = New BaseDataSet("tipdmpropright")
            tempDt.DbSelect(tempCmd, BaseDataSet.SelectType.Normal)

            If tempDt.EOF = False Then
                If j <= 1 Then
                    ' As with the part properties, the first role's rows fill 1..RecordCount
                    ' directly. If the first role has none, the array stays at its single slot.
                    ReDim anObjPropRight(tempDt.RecordCount)
                    Do Until tempDt.EOF = True
                        anObjPropRight(k).PropId = Trim(tempDt.CurrentDataRow("pdmobjpropid").ToString)
                        anObjPropRight(k).PropValue = Trim(tempDt.CurrentDataRow("pdmobjpropvalue").ToString)
                        anObjPropRight(k).PropOperate = Trim(tempDt.CurrentDataRow("pdmobjpropoperate").ToString)
                        anObjPropRight(k).PropRight = CInt(tempDt.CurrentDataRow("pdmobjpower"))

                        anObjPropRight(k).PropType = "partprop"
                        PartPropCol.Add(anObjPropRight(k))
                        k = k + 1
                        tempDt.MoveNext()
                    Loop

                Else
                    ' lastIndex is taken before the loop, so rows appended from this role are not
                    ' compared with one another.
                    lastIndex = UBound(anObjPropRight)
                    Do Until tempDt.EOF = True
                        isHas = False
                        For i = LBound(anObjPropRight) To lastIndex
                            ' An entry matches on property id, value and operator (trimmed,
                            ' case-sensitive) and the partprop type. Its power is ORed with the
                            ' row's, so powers 2 and 1 for the same condition leave 3 in the
                            ' array.
                            If Trim(tempDt.CurrentDataRow("pdmobjpropid").ToString) = anObjPropRight(i).PropId And Trim(tempDt.CurrentDataRow("pdmobjpropvalue").ToString) = anObjPropRight(i).PropValue And anObjPropRight(i).PropOperate = Trim(tempDt.CurrentDataRow("pdmobjpropoperate").ToString) And anObjPropRight(i).PropType = "partprop" Then
                                If CInt(tempDt.CurrentDataRow("pdmobjpower")) <> anObjPropRight(i).PropRight Then
                                    anObjPropRight(i).PropRight = CInt(tempDt.CurrentDataRow("pdmobjpower")) Or anObjPropRight(i).PropRight
                                    isHas = True
                                    Exit For
                                Else
                                    isHas = True
                                    Exit For
                                End If
                            End If

                        Next
                        ' An unmatched condition is appended to the array and added to PartPropCol
                        ' with its own power.
                        If isHas = False Then
                            i = UBound(anObjPropRight)
                            ReDim Preserve anObjPropRight(i + 1)
                            anObjPropRight(i + 1).PropId = Trim(tempDt.CurrentDataRow("pdmobjpropid").ToString)
                            anObjPropRight(i + 1).PropValue = Trim(tempDt.CurrentDataRow("pdmobjpropvalue").ToString)
                            anObjPropRight(i + 1).PropOperate = Trim(tempDt.CurrentDataRow("pdmobjpropoperate").ToString)
                            anObjPropRight(i + 1).PropRight = CInt(tempDt.CurrentDataRow("pdmobjpower"))
                            anObjPropRight(i + 1).PropType = "partprop"
                            PartPropCol.Add(anObjPropRight(i + 1))
                        End If
                        tempDt.MoveNext()

                    Loop
                End If
            End If
        Next

        ' Runs last, after all role rights are merged, matching the no-role path above.
        GetFolderPower()

    End Sub

End Class
