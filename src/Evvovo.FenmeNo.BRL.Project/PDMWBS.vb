' Stores one WBS dictionary header row in the WBS table through SQL built from strings, and turns
' a dictionary into a project's task list. The private fields are filled by the properties or by
' DbSelect and then read by DbAddNew, DbDelete and DbUpdate, so the instance must be populated
' before those calls. WBStransformTASK combines this instance's RootID with WBSitem and
' WBSHierarchy rows, writing PDMTask rows and PDMTaskBreakdown pairs keyed as "<project id>/<item
' id>".
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class PDMWBS
	Implements DEL.InterFace.IDbObject
	Private m_wbsID As String
	Private m_CompanyName As String
	Private m_rootId As String
	Private m_level As Integer
	Private m_wbsCreator As String

	Public Property WBSId() As String
		Get
			Return m_wbsID
		End Get
		Set(ByVal Value As String)
			m_wbsID = Value
		End Set
	End Property

	Public Property CompanyName() As String
		Get
			Return m_CompanyName
		End Get
		Set(ByVal Value As String)
			m_CompanyName = Value
		End Set
	End Property

	Public Property RootID() As String
		Get
			Return m_rootId
		End Get
		Set(ByVal Value As String)
			m_rootId = Value
		End Set
	End Property

	Public Property Level() As Integer
		Get
			Return m_level
		End Get
		Set(ByVal Value As Integer)
			m_level = Value
		End Set
	End Property

	Public Property Creator() As String
		Get
			Return m_wbsCreator
		End Get
		Set(ByVal Value As String)
			m_wbsCreator = Value
		End Set
	End Property

	Public Sub DbAddNew() Implements DEL.InterFace.IDbObject.DbAddNew
		Try
			' Each text value has its single quotes doubled so it stays inside its SQL literal,
			' and the level is written as quoted text. A failed insert shows a localized message
			' instead of raising.
			Dim sql As String = "INSERT INTO WBS(ID,RootItemID,CompanyName,WBSLevel,WBSCreator) " _
			& "VALUES ('" & Replace(m_wbsID, "'", "''") & "','" & Replace(m_rootId, "'", "''") _
			& "','" & Replace(m_CompanyName, "'", "''") & "','" & m_level & "','" & Replace(m_wbsCreator, "'", "''") & "')"
			AccessDatabase.ExecuteNonQuery(sql)
		Catch
			MsgBox(Resource.ResourceComm.GetResourceInfo("M_IncreaseWBSDictionaryFailed"), MsgBoxStyle.Information)
		End Try

	End Sub

	Public Sub DbDelete() Implements DEL.InterFace.IDbObject.DbDelete
		Dim sql As String = "DELETE FROM WBS WHERE ID = '" & Replace(m_wbsID, "'", "''") & "'"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub

	Public Sub DbSelect(ByVal id As String) Implements DEL.InterFace.IDbObject.DbSelect
		Dim sql As String = "SELECT * FROM WBS WHERE ID = '" & Replace(id, "'", "''") & "'"
		Dim dr As BaseDataReader = New BaseDataReader(sql)
		' With no match only RootID, Level and Creator are reset, while CompanyName and WBSId keep
		' their previous values.
		If Not dr.Read Then
			Me.RootID = ""
			Me.Level = 0
			Me.Creator = ""
		Else
			Me.CompanyName = dr("CompanyName").ToString
			Me.RootID = dr("RootitemID").ToString
			Me.WBSId = dr("id").ToString
			Me.Level = CShort(dr("wbsLevel"))
			Me.Creator = dr("wbscreator").ToString
		End If
		dr.Close()
	End Sub

	''' <summary>
	''' Fills arr with trimmed WBS ids in id order, or sets it to Nothing when the table is empty.
	''' An exception is discarded and leaves arr as it stood at that point.
	''' </summary>
	Public Sub GetWBSId(ByRef arr As System.Collections.ArrayList)
		Try
			Dim sql As String = "SELECT * FROM WBS order by id"
			Dim dr As BaseDataReader = New BaseDataReader(sql)
			If Not dr.HasRows Then
				dr.Close()
				arr = Nothing
				Exit Sub
			End If
			arr = New System.Collections.ArrayList
			While dr.Read
				arr.Add(dr("id").ToString.Trim)
			End While
			dr.Close()
		Catch ex As Exception
		End Try
	End Sub

	Public Sub DbUpdate() Implements DEL.InterFace.IDbObject.DbUpdate
		' The existence check runs first, so a missing id gives a message rather than an update.
		' Only RootItemID is changed.
		Dim sql As String = "SELECT * FROM WBS WHERE ID = '" & Replace(m_wbsID, "'", "''") & "'"
		Dim dr As BaseDataReader = New BaseDataReader(sql)
		If Not dr.HasRows Then
			MsgBox(Resource.ResourceComm.GetResourceInfo("M_TheWBSDictionaryNotExist"), MsgBoxStyle.Information)
		Else
			sql = "UPDATE WBS SET rootitemID='" & Replace(m_rootId, "'", "''") & "' WHERE ID = '" & Replace(m_wbsID, "'", "''") & "'"
			AccessDatabase.ExecuteNonQuery(sql)
		End If
		dr.Close()
	End Sub

	''' <summary>
	''' Collects the distinct WBSID values used in WBSHierarchy. The counter is raised before each
	''' write, so entries start at index 1 and index 0 stays Nothing: three ids give a four-slot
	''' array. With no rows the result is a single empty slot, and True is returned either way.
	''' </summary>
	Public Function GetWBSId(ByRef wbsIds() As String) As Boolean
		Dim i As Integer
		Dim sql As String = "SELECT distinct WBSID FROM WBSHIERARCHY"
		Dim dr As BaseDataReader = New BaseDataReader(sql)
		If dr.HasRows Then
			While dr.Read
				i += 1
				ReDim Preserve wbsIds(i)
				wbsIds(i) = Trim(dr("wbsid").ToString)
			End While
		Else
			ReDim wbsIds(0)
		End If
		dr.Close()
		Return True
	End Function

	''' <summary>
	''' Returns the ids of projects whose wbsDict equals wbsID, in reader order, or Nothing when
	''' none match. On failure the reader is closed and the exception is rethrown.
	''' </summary>
	Public Function GetWBSPrj(ByVal wbsID As String) As String()

		Dim projectIds() As String, i As Integer, sql As String
		Dim dr As BaseDataReader

		Try

			sql = "SELECT * FROM projects WHERE wbsDict='" & Replace(wbsID, "'", "''") & "'"
			dr = New BaseDataReader(sql)

			If Not dr.HasRows Then
				dr.Close()
				GetWBSPrj = Nothing
				Exit Function
			End If

			While dr.Read
				ReDim Preserve projectIds(i)
				projectIds(i) = dr("id").ToString
				i = i + 1
			End While
			dr.Close()

			GetWBSPrj = projectIds

		Catch ex As Exception
			If dr IsNot Nothing AndAlso Not dr.IsClosed Then
				dr.Close()
			End If
			Throw
		End Try

	End Function


	'将WBS信息转换为任务列表

	Public Sub WBStransformTASK(ByVal prjId As String, Optional ByVal vstrTaskDescription As Object = Nothing, Optional ByRef b_Trans As Boolean = False)

		' Builds a project's tasks from its WBS dictionary. The RootID property must be set before
		' the call, since it becomes part of the task root. b_Trans ends True only when every step
		' finishes; an error shows its message and falls through to lblExit, which sets it False.
		Dim m_prj As PDMProject	'工程内过程
		Dim m_pdmTask As PDMTask	'工程任务
		Dim m_pdmTaskBreakdown As PDMTaskBreakdown	'任务分解
		Dim m_istate As DEL.InterFace.IStateable
		Dim m_dr As BaseDataReader
		Dim strSQL As String
		Dim rootName As String, allList As System.Collections.ArrayList, oneItem As System.Collections.ArrayList

		m_prj = New PDMProject
		m_pdmTask = New PDMTask
		m_pdmTaskBreakdown = New PDMTaskBreakdown

		On Error GoTo lblErr

		m_prj.DbSelect("WHERE id='" & Replace(prjId, "'", "''") & "'", BaseDataSet.SelectType.Normal)
		' The "1=2" filter loads no rows, only the table layout, so AddNew can append new task and
		' breakdown rows.
		m_pdmTask.DbSelect(" where 1=2", BaseDataSet.SelectType.Normal)
		m_pdmTaskBreakdown.DbSelect(" where 1=2", BaseDataSet.SelectType.Normal) '加载历史任务结构
		' m_istate refers to the same PDMTask object, so setting State through it affects the task
		' being added.
		m_istate = m_pdmTask

		'1.判断工程WBS存在。

		If m_prj.WBSDict.ToString = "" Then	'	determine if WBS element exists

			MsgBox(Resource.ResourceComm.GetResourceInfo("M_ProjectNotSelectWBSSoNotAutoAssignTaskByWBS"), MsgBoxStyle.Information)

			'设置工程的RootTask为<工程标识>/<工程标识>，即工程内过程的Root。
			'以工程名，生成工程内过程的Root
			rootName = m_prj.TaskRoot
			' For example, project id "P1" with TaskRoot "Main" becomes "P1/Main", which is also
			' the id of the single root task added below. rootName keeps "Main" for the task name.
			m_prj.TaskRoot = m_prj.Id & "/" & m_prj.TaskRoot
			m_prj.Update()

			With m_pdmTask
				''实际的Project结构为：“项目卡片--->Project2--->ACE_PrjCAID”。画面中仅显示了“项目卡片--->Project2”的两层结构。也就是根节点下面假如没有叶子节点时，根据现有的逻辑，会将根节点看作叶子节点，出现循环的结构。
				''由于画画面时，Project2--ACE_PrjCAID非Project2的root。所以进入DBAddNew的话，就会制作一个Project2--ACE_PrjCAID的叶子节点。因为实际上不需要去制作叶子节点。

				''所以需要生成一个项目的Root节点。和生成正常项目树的时候一样。rootid/rootid------>这样才能满足根节点下面没有叶子节点，根节点能保存进去。
				.AddNew()
				.Id = m_prj.TaskRoot
				.Name = rootName & " (" & Resource.ResourceComm.GetResourceInfo("M_RootTask") & ")"
				.WBSItem = Resource.ResourceComm.GetResourceInfo("C_null")
				.PreEndTime = Format(m_prj.PreEndTime, "yyyy/MM/dd HH:mm:ss")
				.PreStartTime = DelCommFunc.DatNow()

				' Len of Nothing is 0, so an omitted description falls back to the "C_null"
				' resource. The project remark is copied only when a description is given.
				If Len(vstrTaskDescription) = 0 Then
					.Description = Resource.ResourceComm.GetResourceInfo("C_null")
				Else
					.Description = vstrTaskDescription
					.Remark = m_prj.Remark

				End If

				.Project = m_prj.Id

				.Actor = m_prj.Manager
				m_istate.State = "就绪"
				.CreateTime = Format(CDate(DelCommFunc.DatNow()), "MM-dd-yyyy")
				.Creator = GlobalDefine.Define.g_PdmSystem.CurUser
				.Status = TaskState.NotBegin
				.Update()
			End With

		Else


			' With a dictionary, the root becomes "<project id>/<RootID>", for example "P1/R".
			m_prj.TaskRoot = m_prj.Id & "/" & RootID
			m_prj.Update()

			strSQL = "select * from WBSitem where lower(wbsid)= '" & Replace(LCase(m_prj.WBSDict), "'", "''") & "'"	'	查出所选WBS词典的所有任务。
			m_dr = New BaseDataReader(strSQL)

			If Not m_dr.HasRows Then
				MsgBox(Resource.ResourceComm.GetResourceInfo("M_TheWBSDictionaryWorkItemNullPEditThenUsed"), MsgBoxStyle.Information)
				m_dr.Close()
				GoTo lblExit
			End If

			'Get WBS Item
			allList = New System.Collections.ArrayList
			' Rows are buffered as lists of [wbsid, wbsitemid, title, description], and the reader
			' is closed before any task is written.
			While m_dr.Read
				'WBSID, WBSItemID, Title, Description
				oneItem = New System.Collections.ArrayList
				oneItem.Add(m_dr("wbsid").ToString.Trim)
				oneItem.Add(m_dr("wbsitemid").ToString.Trim)
				oneItem.Add(m_dr("title").ToString.Trim)
				oneItem.Add(m_dr("pdm_description").ToString.Trim)
				allList.Add(oneItem)

			End While
			m_dr.Close()

			'2.依计划增加到任务列表

			For Each oneItem In allList

				With m_pdmTask
					.AddNew()
					' Item "A" of dictionary "W1" in project "P1" gives task id "P1/A" and WBSItem
					' "W1/A". The breakdown pairs below use the same "P1/<item>" form, so they
					' link to these tasks.
					.Id = m_prj.Id & "/" & oneItem(1).ToString.Trim
					.Name = oneItem(2).ToString.Trim

					.WBSItem = oneItem(0).ToString.Trim & "/" & oneItem(1).ToString.Trim

					.Description = IIf(IsDBNull(oneItem(3)), Resource.ResourceComm.GetResourceInfo("C_null"), oneItem(3).ToString.Trim).ToString

					.Project = m_prj.Id
					' An empty project manager is replaced by the "M_Undetermined" resource.
					.Actor = IIf(m_prj.Manager = "", Resource.ResourceComm.GetResourceInfo("M_Undetermined"), m_prj.Manager).ToString

					.State = "就绪"
					.PreEndTime = m_prj.PreEndTime
					.PreStartTime = m_prj.PreStartTime
					.CreateTime = Format(CDate(DelCommFunc.DatNow()), "MM-dd-yyyy")
					.Creator = GlobalDefine.Define.g_PdmSystem.CurUser
					.Status = TaskState.NotBegin
				End With
			Next
			' One Update after the loop saves every added task, before the hierarchy is read.
			m_pdmTask.Update()
			'3.依计划增加到任务分解树

			strSQL = "SELECT * FROM WBSHierarchy WHERE lower(WBSID)='" & Replace(LCase(m_prj.WBSDict), "'", "''") & "'"
			m_dr = New BaseDataReader(strSQL)

			If Not m_dr.HasRows Then
				MsgBox(Resource.ResourceComm.GetResourceInfo("M_WBSDictionaryErrorPQuit"), MsgBoxStyle.Information)
				m_dr.Close()
				GoTo lblExit
			End If

			'Get WBS Hierarchy
			allList = New System.Collections.ArrayList
			While m_dr.Read
				'SuperItemID, SubItemID
				oneItem = New System.Collections.ArrayList
				oneItem.Add(m_dr("superitemid").ToString.Trim)
				oneItem.Add(m_dr("subitemid").ToString.Trim)
				allList.Add(oneItem)
			End While
			m_dr.Close()
			For Each oneItem In allList

				With m_pdmTaskBreakdown
					.AddNew()
					' Each SuperItemID/SubItemID pair becomes a parent and child task pair under
					' the project prefix, for example "P1/A" over "P1/B", saved row by row.
					.Task = m_prj.Id & "/" & oneItem(0).ToString.Trim
					.TaskChild = m_prj.Id & "/" & oneItem(1).ToString.Trim
					.Update()
				End With
			Next
		End If

		b_Trans = True


		' Leaves before the labels, so a successful run skips the error message and keeps b_Trans
		' True.
		Exit Sub

lblErr:
		' Execution continues into lblExit, so an error also resets b_Trans.
		MsgBox(Err.Description)

lblExit:
		b_Trans = False
		m_prj = Nothing
		m_pdmTaskBreakdown = Nothing
		m_pdmTask = Nothing
		m_pdmTaskBreakdown = Nothing
		m_istate = Nothing

	End Sub

End Class
