' Works out a user's rights on an object from three sources: property-condition rules held in
' PartPropCol, a per-object access row in a configured table, and class-level rights held in
' ObjRightCol. GetObjPropRight reads the partrevision and pmaster row for an id and version, then
' ANDs together the rights of every rule that matches it, reporting through hasCondition whether
' any rule matched. GetObjAccessRight reads the current UserId's access value for one object and
' sets the shared m_isSafe flag from that row's pdmtime. GetObjClassRight looks up a class right
' without regard to case. Each query has two forms: on the "sql" database type values are compared
' as given, and on any other type both sides are upper-cased.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.DEL.Common

Partial Public Class RightGet
	

	' The collections for global variables getting
	'******************************************************************
	'函数名：GetObjPropRight(private)
	'描述：获取对象的属性权限
	'输入参数：objId--对象的id(String),version--对象的版本号(String)
	'返回：对象所具有的属性权限(int)
	'算法描述：如果有限制条件，遍历所有的限制条件，如果判断条件满足，则进行
	'与运算，得到对象的属性权限
	'******************************************************************
	Private Function GetObjPropRight(ByVal objType As String, ByVal objId As String, ByVal version As String, ByRef hasCondition As Boolean) As Integer
		
		Dim strSql As String
		Dim dReader As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
           Dim PropCounter As Integer
           Dim CounterCondition As Integer
           ' Zero is the result when PartPropCol is empty, when no row is found, or when no rule
           ' matches. CounterCondition starts at zero by VB default and counts matches across
           ' every row and rule.
           GetObjPropRight = 0
		If (PartPropCol.Count = 0) Then
			GetObjPropRight = 0
		Else
			' Single quotes are doubled inside the id. The version goes through CInt, so "02"
			' becomes 2, and a non-numeric version throws before any query is run.
			If AccessDatabase.DatabaseType = "sql" Then
                   strSql = "select partrevision.*,pmaster.name from partrevision,pmaster where partrevision.id='" & Replace(Trim(objId), "'", "''") & "' and partrevision.id=pmaster.id and partrevision.version=" & CStr(CInt(version))
               Else
                   strSql = "select partrevision.*,pmaster.name from partrevision,pmaster where upper(partrevision.id)='" & Replace(UCase(Trim(objId)), "'", "''") & "' and partrevision.id=pmaster.id and partrevision.version=" & CStr(CInt(version))
			End If
               dReader = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)
			If dReader.HasRows() = True Then
				Do While dReader.Read 
                       ' Only rules whose trimmed, lower-cased PropType is "partprop" are tested,
                       ' and PropId names the column of the row to read. Because AND does not
                       ' depend on order, the final result is the AND of the rights of all
                       ' matching rules. An operator that is not listed below is skipped.
                       For PropCounter = 1 To Me.PartPropCol.Count
                           If LCase(Trim(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropType)) = "partprop" Then
                               If Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = "=" Then
                                   ' "=" and "<>" compare trimmed, lower-cased text, so " ABC"
                                   ' equals "abc".
                                   If LCase(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString)) = LCase(Trim(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue)) Then
                                       CounterCondition = CounterCondition + 1
                                       ' A count of one means this is the first match. The first
                                       ' matching rule sets the result, and later matches are
                                       ' ANDed with it. For example, rights 7 and then 5 give 7
                                       ' And 5 = 5.
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               ElseIf Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = "<" Then
                                   ' "<" and ">" compare numeric values as numbers and other
                                   ' values as text.
                                   If ComparePartPropValue(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString), Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue))) < 0 Then
                                       CounterCondition = CounterCondition + 1
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               ElseIf Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = "like" Then
                                   ' VB's Like operator treats PropValue as a pattern, so *, ?, #
                                   ' and [..] are wildcards. For example, "ab*" matches "abc".
                                   If LCase(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString)) Like LCase(Trim(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue)) Then
                                       CounterCondition = CounterCondition + 1
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               ElseIf Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = ">" Then
                                   If ComparePartPropValue(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString), Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue))) > 0 Then
                                       CounterCondition = CounterCondition + 1
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               ElseIf Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = "<>" Then
                                   If LCase(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString)) <> LCase(Trim(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue)) Then
                                       CounterCondition = CounterCondition + 1
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               ElseIf Trim((CType(PartPropCol.Item(PropCounter), ObjpropRights).PropOperate)) = "not like" Then
                                   ' This test is a plain substring check, not a pattern test. It
                                   ' matches when InStr finds no occurrence of PropValue, which
                                   ' makes InStr return 0. For example, value "abc" with PropValue
                                   ' "bc" does not match, while PropValue "b*" matches, because
                                   ' the literal text "b*" is absent.
                                   If InStr(1, LCase(Trim(dReader.Item(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropId).ToString)), LCase(Trim(CType(PartPropCol.Item(PropCounter), ObjpropRights).PropValue))) <= 0 Then
                                       CounterCondition = CounterCondition + 1
                                       If CounterCondition = 1 Then
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight
                                       Else
                                           GetObjPropRight = CType(PartPropCol.Item(PropCounter), ObjpropRights).PropRight And GetObjPropRight
                                       End If
                                   End If
                               End If
                           End If
                       Next PropCounter
                   Loop
			Else
				GetObjPropRight = 0
			End If
			' hasCondition is true only if at least one rule matched on some row. When PartPropCol
			' is empty, this point is never reached, so the caller's hasCondition is left
			' unchanged.
			dReader.Close()
			If CounterCondition = 0 Then
				hasCondition = False
			Else
				hasCondition = True
			End If
		End If
	End Function
	
	
	'******************************************************************
	'函数名：GetObjAccessRight(private)
	'描述：获取对象的包括属性权限、更改权限、删除权限、归档权限等的访问权限、
       'strClsId--对象的类别号(String),objId--对象的id(String)
       '返回：获取对象的权限(Integer)
       '算法描述：访问数据库表获取
	'******************************************************************
	Private Function GetObjAccessRight(ByVal strClsId As String, ByVal objId As String) As Integer
		Dim dReader As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
		Dim strSql As String
		' The WHERE clause is built first. Every condition is an exact match on class, object and
		' actor, and the actor is always this instance's UserId.
		strSql = " where "
           If AccessDatabase.DatabaseType = "sql" Then
               strSql = strSql + "manageable='" + Replace(strClsId, "'", "''") + "' and "
               strSql = strSql + "manageableobj='" + Replace(objId, "'", "''") + "' and "
               strSql = strSql + "actorobj='" + Replace(Me.UserId, "'", "''") + "'"
           Else
               strSql = strSql + "upper(manageable)='" + Replace(UCase(strClsId), "'", "''") + "' and "
               strSql = strSql + "upper(manageableobj)='" + Replace(UCase(objId), "'", "''") + "' and "
               strSql = strSql + "upper(actorobj)='" + Replace(UCase(Me.UserId), "'", "''") + "'"

           End If

           ' m_clsDb and m_clsTable are joined with no separator between them, so any qualifier
           ' dot must already be part of their values.
           strSql = "SELECT *  FROM " + Me.m_clsDb + Me.m_clsTable + strSql
           dReader = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSql)

           ' Only the first matching row is used. When no row exists, the function returns its
           ' default value of 0 and m_isSafe becomes False.
           If (dReader.Read) Then
               ' The rights column is named "access" on the "sql" database type and "pdmaccess" on
               ' any other type.
               If AccessDatabase.DatabaseType = "sql" Then
                   GetObjAccessRight = dReader.Item("access")
               Else
                   GetObjAccessRight = dReader.Item("pdmaccess")

               End If

               ' m_isSafe stays True when pdmtime is null, or when the current time from
               ' DelCommFunc.DatNow is no more than one day after pdmtime. For example, a pdmtime
               ' of 10:00 on day 1 with a current time of 11:00 on day 2 gives False, while 09:00
               ' on day 2 gives True.
               If IsDBNull(dReader.Item("pdmtime")) Then
                   m_isSafe = True
               ElseIf CDate(DelCommFunc.DatNow()) > DateAdd(Microsoft.VisualBasic.DateInterval.Day, 1, CDate(dReader.Item("pdmtime"))) Then
                   m_isSafe = False
               Else
                   m_isSafe = True
               End If
           Else
               m_isSafe = False

           End If
		dReader.Close()

	End Function
	
	'******************************************************************
	'函数名：GetObjClassRight(Public)
	'描述：获取对象的类权限
	'输入参数：objClass--对象的类型(String)
	'返回：权限值(int)
	'******************************************************************
	Public Function GetObjClassRight(ByVal objClass As String) As Integer
           Dim Rightcounter As Integer

           ' PartPropCol and ObjRightCol are read with indexes starting at 1. The loop stops at
           ' the first entry whose ObjClassId equals objClass, ignoring case, and returns that
           ' entry's ObjRight. When there is no match, or the collection is empty, the result is
           ' 0.
           For Rightcounter = 1 To ObjRightCol.Count
               If LCase(CType(ObjRightCol.Item(Rightcounter), RightsObj).ObjClassId) = LCase(objClass) Then
                   GetObjClassRight = CType(ObjRightCol.Item(Rightcounter), RightsObj).ObjRight
                   Exit For
               Else
                   GetObjClassRight = 0
               End If
           Next Rightcounter
       End Function
End Class
