' Keeps counter definitions in the FenmeNoCounter table and uses them to number new documents, and
' derives new part ids from the trailing digits of an existing part id. InitCounterType loads
' every counter row into an array; the shared add, edit, lookup and delete methods return an empty
' string on success or a localized error message. NewGetDocCode reads the counter linked to a
' document type and either adds one to the stored maximum or finds the highest existing number
' under the prefix through GetDocMax, zero-padding the result to the width of the maximum.
' UpdateCounterMax then writes the numeric tail of the code back. Part numbering splits off the
' trailing digit run with oldGetPartNumber and probes for the next unused id.
Option Explicit On

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Counter
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class CounterCommFunc

	''' <summary>
	''' Holds one element per counter row after InitCounterType runs, and is Nothing before that.
	''' </summary>
	Private m_colCounterType() As pdmCouterType
	Public ReadOnly Property ColCounterType() As pdmCouterType()
		Get
			ColCounterType = m_colCounterType
		End Get
	End Property

	''' <summary>
	''' Grows the array by one element per row read. It returns True only after rows were loaded. An
	''' empty table leaves one default element and returns False, because the function exits before
	''' setting its result. An exception shows a message and also returns False.
	''' </summary>
	Public Function InitCounterType() As Boolean

		Dim SQL As String
		Dim i As Integer
		Dim typeCounter As pdmCouterType

		Try
			SQL = "select * from FenmeNoCounter"
			Dim reader As New FenmeNo.DEL.Common.Data.BaseDataReader(SQL)
			If (reader.HasRows) Then
				While (reader.Read())
					'-------------------------------------------------
					ReDim Preserve m_colCounterType(i)
					'-------------------------------------------------
					typeCounter.counterId = Trim(reader.Item("CounterID"))
					' Null prefix, maximum and remark become empty strings, while IsContinue is
					' copied without a null check.
					typeCounter.counterPrefix = Trim(IIf(IsDBNull(reader.Item("CounterPrefix")), "", reader.Item("CounterPrefix")))
					typeCounter.counterMax = Trim(IIf(IsDBNull(reader.Item("CounterMax")), "", reader.Item("CounterMax")))
					typeCounter.counterRemark = Trim(IIf(IsDBNull(reader.Item("Remark")), "", reader.Item("Remark")))
					typeCounter.isContinue = reader.Item("IsContinue")
					m_colCounterType(i) = typeCounter
					i = i + 1
				End While
			Else
				ReDim m_colCounterType(0)
				reader.Close()
				Exit Function
			End If
			reader.Close()
			InitCounterType = True
		Catch ex As Exception
			InitCounterType = False
			MsgBox(ResourceComm.GetResourceInfo("M_InitializeCounterTypeErrorReasons") + ex.Message)
		End Try

	End Function

	'保存计数器类型
	Public Shared Function SaveCounterType(ByVal counterId As String, ByVal counterPrefix As String, _
	  ByVal counterMax As String, ByVal counterRemark As String, ByVal isContinue As Integer) As String
		Try
			Dim counterObj As New FenmeNoCounter
			' Refuses the new counter when any row already uses the same id or the same prefix, so
			' both stay unique. Single quotes are doubled so the values stay inside the SQL
			' literals.
			counterObj.DbSelect("where CounterID = '" & Replace(counterId, "'", "''") & "' or CounterPrefix = '" & Replace(counterPrefix, "'", "''") & "' ", BaseDataSet.SelectType.Normal)
			If counterObj.RecordCount > 0 Then
				SaveCounterType = ResourceComm.GetResourceInfo("M_CounterIdOrPrefixExistPleaseReEnter")
			Else
				counterObj.AddNew()
				counterObj.CounterID = counterId
				counterObj.CounterPrefix = counterPrefix
				counterObj.CounterMax = counterMax
				counterObj.Remark = counterRemark
				counterObj.IsContinue = isContinue
				counterObj.Update()
				' An empty string signals success, and callers test the result against "".
				SaveCounterType = ""
			End If
		Catch ex As Exception
			SaveCounterType = ResourceComm.GetResourceInfo("M_SaveCounterTypeErrorReasons") + ex.Message
		End Try
	End Function

	'修改计数器注释
	Public Shared Function UpdateCounterRemark(ByVal counterId As String, ByVal counterRemark As String) As String
		Try
			Dim counterObj As New FenmeNoCounter
			counterObj.DbSelect("where CounterID = '" & Replace(counterId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
			If counterObj.RecordCount > 0 Then
				counterObj.Remark = counterRemark
			End If
			' Update runs even when no row matched, and in that case no field was changed.
			counterObj.Update()
			UpdateCounterRemark = ""
		Catch ex As Exception
			UpdateCounterRemark = ResourceComm.GetResourceInfo("M_UpdateCounterNoteErrorReasons") + ex.Message
		End Try
	End Function

	'按照主键获取计数器信息
	Public Shared Function GetCounterType(ByVal counterId As String) As Collection
		' Returns a collection keyed CounterPrefix, CounterMax, Remark and IsContinue. For an
		' unknown id the collection is empty, so keyed reads on it throw.
		Dim counterObj As New FenmeNoCounter
		counterObj.DbSelect("where CounterID = '" & Replace(counterId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
		Dim colCounter As New Collection
		If counterObj.RecordCount > 0 Then
			colCounter.Add(counterObj.CounterPrefix, "CounterPrefix")
			colCounter.Add(counterObj.CounterMax, "CounterMax")
			colCounter.Add(counterObj.Remark, "Remark")
			colCounter.Add(counterObj.IsContinue, "IsContinue")
		End If
		GetCounterType = colCounter
	End Function

	'删除计数器
	Public Shared Function DeleteCounterType(ByVal counterId As String) As String
		Try

			Dim counterObj As New FenmeNoCounter
			counterObj.DbSelect("where CounterID = '" & Replace(counterId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
			If counterObj.RecordCount > 0 Then
				counterObj.DbDelete("where CounterID = '" & Replace(counterId, "'", "''") & "'")
			End If
			' Clears CounterID on every pdmdoctype row that pointed to this counter. This runs
			' even when no counter row existed.
			Dim sql As String = "update pdmdoctype set CounterID= '' where CounterID='" & Replace(counterId, "'", "''") & "'"
			DEL.Common.AccessDatabase.ExecuteNonQuery(sql)
			DeleteCounterType = ""
		Catch ex As Exception
			DeleteCounterType = ResourceComm.GetResourceInfo("M_DeleteCounterTypeErrorReasons") + ex.Message
		End Try
	End Function

	'//创建文档时，使用新方法取得文档编号
	Public Shared Function NewGetDocCode(ByVal oid As String, Optional ByVal isNew As Boolean = True) As String
		' Returns "" when isNew is False or the document type has no counter.
		If isNew Then
			'首先获取单据类型的编码规则id
			Dim counterId As String = Define.g_DocType.GetCounterID(oid)
			If (counterId <> "") Then
				'然后获取编码规则
				Dim counterMax As String = counterCommFunc.GetCounterType(counterId).Item("CounterMax")
				Dim counterPrefix As String = counterCommFunc.GetCounterType(counterId).Item("CounterPrefix")
				Dim isContinue As Integer = counterCommFunc.GetCounterType(counterId).Item("IsContinue")
				Dim iLoop As Integer
				Dim docMax As Long  '设计变更号的最大值
				Dim intDigit As Integer
				Dim docCode As String
				'if 是否连续编号=1 then编号最大值加1
				If isContinue = 1 Then
					' In continuous mode the stored maximum plus one is used, so CounterMax "0041"
					' gives 42, later padded to "0042". The stored value must fit in an Integer.
					docCode = CInt(counterMax) + 1
				Else
					'if 是否连续编号<>1 then 在设计变更号的范围内重新编号
					'编码规则的前缀+设计变更号最大值
					docMax = GetDocMax(counterPrefix, counterMax)
					' Counts the nonzero digits of the maximum, and a non-digit character makes
					' CType throw.
					Dim countOfNum As Integer = 0
					For iLoop = 1 To counterMax.Length
						intDigit = CType(Mid(counterMax, iLoop, 1), Integer)
						If intDigit <> 0 Then
							countOfNum += 1
						End If
					Next

					'if docmax=0且counterMaxd的值不是0则设计变更号=counterMax
					If docMax = 0 And countOfNum <> 0 Then
						docCode = counterMax
						NewGetDocCode = counterPrefix + docCode
						Exit Function
					Else
						docCode = docMax + 1
					End If
				End If

				'获取编码
				If docCode <> "" Then
					' Left-pads with zeros to the width of counterMax, and a longer code is kept
					' as it is.
					If counterMax.Length > docCode.Length Then
						For iLoop = 1 To counterMax.Length - docCode.Length
							docCode = "0" & docCode
						Next
					End If
					NewGetDocCode = counterPrefix + docCode
				Else
					NewGetDocCode = ""
				End If
			Else
				NewGetDocCode = ""
			End If
		Else
			NewGetDocCode = ""
		End If
	End Function
	'//创建文档时，使用新方法取得文档号的最大值
	Public Shared Function GetDocMax(ByVal counterPrefix As String, ByVal counterMax As String) As String
		Try
			Dim sql As String
			Dim prefixLength As Integer = counterPrefix.Length
			Dim maxLength As Integer = counterMax.Length
			' Only ids exactly as long as prefix plus maximum are counted, so numbers of another
			' width are ignored.
			Dim idLength As Integer = prefixLength + maxLength
			' Brackets escape the LIKE wildcards % and _, and only after that are quotes doubled
			' for the literal.
			counterPrefix = Replace(counterPrefix, "%", "[%]")
			counterPrefix = Replace(counterPrefix, "_", "[_]")
			counterPrefix = Replace(counterPrefix, "'", "''")

			' With prefix "EC" and max "0100", an id "EC0123" has length 6 and numeric tail
			' "0123", so it contributes 123 to the maximum.
			sql = "select max(aa) from ( select val(right(EvvovoObjectId," & maxLength & ")) as aa from pdmDocmaster where EvvovoObjectId like '" & counterPrefix & "%' and isnumeric(right(EvvovoObjectId," & maxLength & "))=true and len(EvvovoObjectId) =  " & idLength & " )"
			Dim reader As New FenmeNo.DEL.Common.Data.BaseDataReader(sql)
			If reader.Read() Then
				If IsDBNull(reader.Item(0)) Then
					' No matching document gives "0", so numbering starts at 1.
					GetDocMax = "0"
				Else
					GetDocMax = reader.Item(0)
				End If
			Else
				GetDocMax = "0"
			End If
			reader.Close()
		Catch ex As Exception
			GetDocMax = ""
			MsgBox(ResourceComm.GetResourceInfoReplace("M_HaveTMaxFlowNumErrorReason") + ex.Message)
		End Try
	End Function

	' 更新计数器最大值
	Public Shared Function UpdateCounterMax(ByVal oid As String, ByVal newEcode As String) As String
		Try
			Dim counterMaxObj As New FenmeNoCounter
			' A document type without a counter counts as success and changes nothing.
			Dim counterId As String = Define.g_DocType.GetCounterID(oid)
			If counterId = "" Then
				UpdateCounterMax = ""
				Exit Function
			End If
			Dim counterPrefix As String = counterCommFunc.GetCounterType(counterId).Item("CounterPrefix")
			' Keeps everything after the prefix length, so "EC0043" with prefix "EC" stores
			' "0043". Whether those leading characters really equal the prefix is not checked.
			Dim counterMax As String = Mid(newEcode, counterPrefix.Length + 1)
			counterMaxObj.DbSelect("where CounterID = '" & Replace(counterId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
			If counterMaxObj.RecordCount > 0 Then
				counterMaxObj.CounterMax = counterMax
			End If
			counterMaxObj.Update()
			UpdateCounterMax = ""
		Catch ex As Exception
			UpdateCounterMax = ResourceComm.GetResourceInfo("M_UpdateCounterTypeErrorReasons") + ex.Message
		End Try
	End Function

	'升级整理时中生成新的码值
	Public Shared Function GeneratePartNewCode(ByVal oldPartId As String) As String
		' An id that ends without digits cannot be incremented, so the user is told to fill it in
		' by hand.
		Dim oldNumber As String = oldGetPartNumber(oldPartId)
		If oldNumber.Length() = 0 Then
			MsgBox(ResourceComm.GetResourceInfo("M_EndNotNumIdCantOutoPFillInManual"), MsgBoxStyle.Information)
			Return ""
		End If
		Dim prefix As String = Left(oldPartId, oldPartId.Length - oldNumber.Length)
		Dim maxNumber As Integer = 1000000000
		Dim newId As String
		' Starts at i = 0, so the old id itself is tried first. It returns the first candidate
		' with no part name, keeping the width: "0099" moves to "0100". "9999" + 1 gives "10000",
		' which is longer, so a message is shown and "" is returned.
		For i As Integer = 0 To maxNumber
			' CDec handles long digit runs that would overflow an Integer.
			newId = CDec(oldNumber) + i
			If oldNumber.Length > newId.Length Then
				For j As Integer = 1 To oldNumber.Length - newId.Length
					newId = "0" & newId
				Next
			ElseIf oldNumber.Length < newId.Length Then
				MsgBox(ResourceComm.GetResourceInfo("M_CodeValueFullPFillInManual"), MsgBoxStyle.Information)
				Return ""
			End If
			newId = prefix + newId
			If BRL.Part.PartCommFunc.GetPartNameForObjectId(newId, 0) = "" Then
				Return newId
			End If
		Next
	End Function

	'升级定版时使用新的复本号生成逻辑
	Public Shared Function NewGetPartCopyCode(ByVal oldPartId As String) As String
		Try
			Dim oldCode As String = oldGetPartNumber(oldPartId)
			Dim prefix As String = Left(oldPartId, oldPartId.Length - oldCode.Length)
			' GetPartMax returns the number after the highest existing id with this prefix and
			' width, unpadded.
			Dim newId As String = GetPartMax(prefix, oldCode)
			If newId <> "" Then
				If oldCode.Length > newId.Length Then
					For j As Integer = 1 To oldCode.Length - newId.Length
						newId = "0" & newId
					Next
				End If
				' Only a result of the original width is accepted. Otherwise the message depends
				' on whether the id had trailing digits at all.
				If newId.Length = oldCode.Length Then
					NewGetPartCopyCode = prefix & newId
					Exit Function
				Else
					If oldCode.Length = 0 Then
						MsgBox(ResourceComm.GetResourceInfo("M_EndNotNumIdCantOutoPFillInManual"), MsgBoxStyle.Information)
					Else
						MsgBox(ResourceComm.GetResourceInfo("M_CodeValueFullPFillInManual"), MsgBoxStyle.Information)
					End If
					NewGetPartCopyCode = ""
					Exit Function
				End If
			Else
				NewGetPartCopyCode = ""
			End If
		Catch ex As Exception
			NewGetPartCopyCode = ""
			MsgBox(ResourceComm.GetResourceInfoReplace("M_GetNewPartCopyCodeErrorReason") + ex.Message, MsgBoxStyle.OkOnly)
		End Try
	End Function

	'在面板上点击的时候，正在使用的旧方法取得零件的复本号
	Private Shared Function oldGetPartNumber(ByVal oldPartId As String) As String
		' Walks the id backwards and collects digits until the first non-digit, then reverses
		' them. "AB12C34" gives "34" and "ABC" gives "". intLocatedNumber counts digits and
		' intStrLocation counts characters checked, so they differ as soon as a non-digit appears.
		Try
			Dim intArrLocation, intArrIndex, intStrLocation, intLocatedNumber As Integer
			Dim arrNumber As New ArrayList
			intLocatedNumber = 0
			intStrLocation = 0
			Dim strTmp As String = ""
			Dim strNumTmp As String = ""
			arrNumber.Add("1")
			arrNumber.Add("2")
			arrNumber.Add("3")
			arrNumber.Add("4")
			arrNumber.Add("5")
			arrNumber.Add("6")
			arrNumber.Add("7")
			arrNumber.Add("8")
			arrNumber.Add("9")
			arrNumber.Add("0")
			oldGetPartNumber = ""
			For intArrLocation = oldPartId.Length - 1 To 0 Step -1
				' Mid is 1-based, hence the + 1 on the 0-based index.
				strTmp = Mid(oldPartId, intArrLocation + 1, 1)
				For intArrIndex = 0 To 9
					If (strTmp.Equals(arrNumber(intArrIndex))) Then
						strNumTmp = strNumTmp + strTmp
						intLocatedNumber = intLocatedNumber + 1
					End If
				Next
				intStrLocation = intStrLocation + 1
				If (intLocatedNumber <> intStrLocation) Then
					Exit For
				End If
			Next
			strTmp = ""
			' Digits were collected last to first, so this loop restores their order.
			For intArrLocation = strNumTmp.Length - 1 To 0 Step -1
				strTmp = Mid(strNumTmp, intArrLocation + 1, 1)
				oldGetPartNumber = oldGetPartNumber & strTmp
			Next
		Catch ex As Exception
			oldGetPartNumber = ""
			MsgBox(ResourceComm.GetResourceInfoReplace("M_GetOldPartWaterCodeErrorReason") + ex.Message, MsgBoxStyle.OkOnly)
		End Try
	End Function

	''' <summary>
	''' An empty prefix is handled by probing part names. Otherwise pmaster ids with the same prefix
	''' and width are sorted descending. Because their digit tails have equal length, that text
	''' order matches numeric order, and the top row plus one is the result. When no row matches,
	''' the result stays unassigned.
	''' </summary>
	Private Shared Function GetPartMax(ByVal partPrefix As String, ByVal oldNumber As String) As String
		Try
			Dim sql As String
			If partPrefix = "" Then
				GetPartMax = GetPartMaxForAllNumber(oldNumber)
				Exit Function
			End If
			Dim prefixLength As Integer = partPrefix.Length()
			Dim numberLength As Integer = oldNumber.Length()
			Dim idLength As Integer = prefixLength + numberLength

			partPrefix = Replace(partPrefix, "%", "[%]")
			partPrefix = Replace(partPrefix, "_", "[_]")
			partPrefix = Replace(partPrefix, "'", "''")
			'新方法取id最大值
			sql = "select top 1 val(right(id," & numberLength & ")) from pmaster where id like '" & partPrefix & "%' and isnumeric(right(id," & numberLength & "))=1 and len(id) = " & idLength & " order by id Desc"
			Dim reader As New FenmeNo.DEL.Common.Data.BaseDataReader(sql)
			While reader.Read()
				GetPartMax = CLng(reader.Item(0)) + 1
			End While
			reader.Close()
		Catch ex As Exception
			GetPartMax = ""
			MsgBox(ResourceComm.GetResourceInfoReplace("M_GetMaxPartWaterCodeErrorReason") + ex.Message, MsgBoxStyle.OkOnly)
		End Try
	End Function

	Private Shared Function GetPartMaxForAllNumber(ByVal oldId As String) As String
		Dim newID As String = ""
		' Tries oldId + 1 through oldId + 10000, padded to the original width, and returns the
		' first with no part name, or "" if all are taken. A longer result is not rejected here;
		' the caller's length check handles that.
		For i As Integer = 1 To 10000
			newID = CDec(oldId) + i
			If oldId.Length > newID.Length Then
				For j As Integer = 1 To oldId.Length - newID.Length
					newID = "0" & newID
				Next
			End If
			If (BRL.Part.PartCommFunc.GetPartName(newID, 0) = "") Then
				Return newID
			End If
		Next
		Return ""
	End Function

End Class
