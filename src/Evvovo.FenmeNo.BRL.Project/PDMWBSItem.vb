' Reads and writes one row of the WBSItem table, identified by the pair of WBSId and WBSItemId.
' Callers set the properties, then call DbAddNew or DbDelete. GetWBSItem loads Description, Job
' and Title for a pair already set, and IsItemExist checks that the pair is present.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class PDMWBSItem
	Implements DEL.InterFace.IDbObject
	Private m_wbsitemID As String
	Private m_description As String
	Private m_job As String
	Private m_title As String
	Private m_wbsID As String


	Public Property WBSItemId() As String
		Get
			Return m_wbsitemID
		End Get
		Set(ByVal Value As String)
			m_wbsitemID = Value
		End Set
	End Property

	Public Property Description() As String
		Get
			Return m_description
		End Get
		Set(ByVal Value As String)
			m_description = Value
		End Set
	End Property
	Public Property Job() As String
		Get
			Return m_job
		End Get
		Set(ByVal Value As String)
			m_job = Value
		End Set
	End Property

	Public Property Title() As String
		Get
			Return m_title
		End Get
		Set(ByVal Value As String)
			m_title = Value
		End Set
	End Property

	Public Property WBSId() As String
		Get
			Return m_wbsID
		End Get
		Set(ByVal Value As String)
			m_wbsID = Value
		End Set
	End Property

	Public Sub DbAddNew() Implements DEL.InterFace.IDbObject.DbAddNew
		' Title, item id and dictionary id must each be under 64 characters. A 63-character title
		' is inserted, while a 64-character one is refused with a message and nothing is written.
		' Description and Job are not checked.
		If Len(m_title) >= 64 Or Len(m_wbsitemID) >= 64 Or Len(m_wbsID) >= 64 Then
			MsgBox(Resource.ResourceComm.GetResourceInfo("M_NoticeTitleMayBeTooLongPReenter"), MsgBoxStyle.Information)
			Exit Sub
		End If
		Dim sql As String = "INSERT INTO WBSItem (WBSItemID,pdm_description,Job,Title,WBSID)" _
		& " VALUES ('" & Replace(m_wbsitemID, "'", "''") & "','" & Replace(m_description, "'", "''") _
		& "','" & Replace(m_job, "'", "''") & "','" & Replace(m_title, "'", "''") & "','" & Replace(m_wbsID, "'", "''") & "')"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub

	Public Sub DbDelete() Implements DEL.InterFace.IDbObject.DbDelete
		Dim sql As String = "DELETE FROM WBSItem WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "' and  WBSitemID = '" & Replace(m_wbsitemID, "'", "''") & "'"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub Delete()
		' Removes every item of the dictionary, whatever its WBSItemId.
		Dim sql As String = "DELETE FROM WBSItem WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "'"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub DelWBSItem()
		Dim sql As String = "DELETE FROM WBSItem WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "' "
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub DbSelect(ByVal id As String) Implements DEL.InterFace.IDbObject.DbSelect
	End Sub

	''' <summary>
	''' Returns True whenever the query runs, even with no matching row; in that case the three text
	''' fields become empty. False means an exception occurred. DBNull columns also become empty
	''' strings.
	''' </summary>
	Public Function GetWBSItem() As Boolean
		Try

			Dim sql As String = "SELECT * FROM WBSItem WHERE WBSItemID = '" & Replace(m_wbsitemID, "'", "''") & "'AND WBSID = '" & Replace(m_wbsID, "'", "''") & "'"
			Dim dr As BaseDataReader = New BaseDataReader(sql)
			If Not dr.Read Then
				Description = ""
				Job = ""
				Title = ""
			Else
				Description = IIf(IsDBNull(dr("pdm_description")), "", dr("pdm_description")).ToString
				Job = IIf(IsDBNull(dr("Job")), "", dr("Job")).ToString
				Title = IIf(IsDBNull(dr("title")), "", dr("title")).ToString
			End If
			dr.Close()
			Return True
		Catch ex As Exception
			Return False
		End Try


	End Function

	''' <summary>
	''' Checks the same key pair as GetWBSItem without loading any fields. An exception gives False.
	''' </summary>
	Public Function IsItemExist() As Boolean
		Try

			Dim sql As String = "SELECT * FROM WBSItem WHERE WBSItemID = '" & Replace(m_wbsitemID, "'", "''") & "'AND WBSID = '" & Replace(m_wbsID, "'", "''") & "'"
			Dim dr As BaseDataReader = New BaseDataReader(sql)
			If dr.HasRows Then
				dr.Close()
				Return True
			End If
			dr.Close()

			Return False
		Catch ex As Exception
			Return False
		End Try
	End Function
	Public Sub DbUpdate() Implements DEL.InterFace.IDbObject.DbUpdate

	End Sub
End Class
