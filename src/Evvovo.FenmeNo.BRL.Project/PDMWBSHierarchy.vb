' Maintains the WBSHierarchy table, in which each row links a parent item to a child item inside
' one WBS dictionary. WBSId is write-only and filters every query, so it must be set before any
' delete, lookup or existence check. SuperItemID and SubItemID name the single edge to insert or
' delete. GetWBSItem joins with WBSItem to list a parent's children with their titles.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class PDMWBSHierarchy
	Implements DEL.InterFace.IDbObject
	Private m_superItemID As String
	Private m_subItemID As String
	Private m_wbsID As String
	Private m_title As String
	Public Property SuperItemID() As String
		Get
			Return m_superItemID
		End Get
		Set(ByVal Value As String)
			m_superItemID = Value
		End Set
	End Property

	Public Property SubItemID() As String
		Get
			Return m_subItemID
		End Get
		Set(ByVal Value As String)
			m_subItemID = Value
		End Set
	End Property

	Public WriteOnly Property WBSId() As String
		Set(ByVal Value As String)
			m_wbsID = Value
		End Set
	End Property

	Public Property Title() As String
		Get
			Return m_title
		End Get
		Set(ByVal value As String)
			m_title = value
		End Set
	End Property
	Public Sub DbAddNew() Implements DEL.InterFace.IDbObject.DbAddNew
		Dim sql As String = "INSERT INTO WBSHierarchy (SuperItemid,SubItemID,WBSID)" _
		& "VALUES ('" & Replace(m_superItemID, "'", "''") & "','" & Replace(m_subItemID, "'", "''") & "','" & Replace(m_wbsID, "'", "''") & "')"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub

	Public Sub DbDelete() Implements DEL.InterFace.IDbObject.DbDelete
		' Removes only the edge that matches all three of dictionary, parent and child.
		Dim sql As String = "DELETE FROM WBSHierarchy WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "' and  superitemid='" & Replace(m_superItemID, "'", "''") & "' and  subitemid='" & Replace(m_subItemID, "'", "''") & "'"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	''' <summary>
	''' Removes every edge where itemid is the parent or the child, detaching the item from both its
	''' parent and its children.
	''' </summary>
	Public Sub DbDelete(ByVal itemid As String)
		Dim sql As String = "DELETE FROM WBSHierarchy WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "' and  (subitemid='" & Replace(itemid, "'", "''") & "' or superitemid='" & Replace(itemid, "'", "''") & "')"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub Delete()
		' Removes every edge of the dictionary and does not touch its WBSItem rows.
		Dim sql As String = "DELETE FROM WBSHierarchy WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "'"
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub DelWBSStruct()
		Dim sql As String = "DELETE FROM WBSHierarchy WHERE WBSID = '" & Replace(m_wbsID, "'", "''") & "' "
		AccessDatabase.ExecuteNonQuery(sql)
	End Sub
	Public Sub DbSelect(ByVal id As String) Implements DEL.InterFace.IDbObject.DbSelect
	End Sub

	Public Sub DbUpdate() Implements DEL.InterFace.IDbObject.DbUpdate
	End Sub
	''' <summary>
	''' Returns [wbsitemid, title] lists for the distinct children of SuperItemID, with both tables
	''' filtered to the same dictionary. No children, or any exception, gives Nothing.
	''' </summary>
	Public Function GetWBSItem() As System.Collections.ArrayList
		Dim allList, oneItem As System.Collections.ArrayList
		Dim sql As String
		Try

			sql = "select distinct b.wbsitemid,b.title from wbshierarchy a,wbsitem b where a.subitemid=b.wbsitemid and b.wbsid='" & Replace(m_wbsID, "'", "''") & "' and a.wbsid='" & Replace(m_wbsID, "'", "''") & "' and a.superitemid='" & Replace(m_superItemID, "'", "''") & "'"
			Dim dr As BaseDataReader = New BaseDataReader(sql)
			If Not dr.HasRows Then
				dr.Close()
				Return Nothing
			End If
			allList = New System.Collections.ArrayList
			While dr.Read
				oneItem = New System.Collections.ArrayList
				oneItem.Add(dr("wbsitemid").ToString.Trim)
				oneItem.Add(dr("title").ToString.Trim)
				allList.Add(oneItem)
			End While
			dr.Close()

			Return allList
		Catch ex As Exception
			Return Nothing
		End Try

	End Function
	''' <summary>
	''' True when the item appears as the parent or child of any edge in the dictionary. An
	''' exception gives False, the same as not found.
	''' </summary>
	Public Function IsItemExist(ByVal wbsitemid As String) As Boolean
		Try
			Dim sql As String = "SELECT * FROM wbshierarchy WHERE (superItemID = '" & Replace(wbsitemid, "'", "''") & "' or subitemid= '" & Replace(wbsitemid, "'", "''") & "') AND WBSID = '" & Replace(m_wbsID, "'", "''") & "'"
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
End Class
