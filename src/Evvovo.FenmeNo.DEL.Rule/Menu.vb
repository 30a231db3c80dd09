' Loads menu entries from the pdm_function table and holds them for callers. Menu keeps MenuItem
' objects in a VB Collection and exposes them through Count, the default Item indexer and
' enumeration. GetMainMenuItem fills an array supplied by the caller with one column per distinct
' main menu. GetSubMenuItem instead appends one MenuItem per sub-menu row to the instance itself.
' MenuItem holds one row plus a Checked flag.
Imports Evvovo.FenmeNo.DEL.Common.Data

Public Class Menu
	Implements System.Collections.IEnumerable

	Dim m_parentMenuItemId As String
	Dim m_parentChecked As Boolean

	''' <summary>
	''' Collection indices start at 1, so Item(1) is the first entry added and Item(0) raises an
	''' error.
	''' </summary>
	Dim m_col As New Collection

	Public Property ParentMenuItemId() As String
		Get
			Return m_parentMenuItemId
		End Get
		Set(ByVal value As String)
			Me.m_parentMenuItemId = value
		End Set
	End Property

	Public Property ParentChecked() As Boolean
		Get
			Return m_parentChecked
		End Get
		Set(ByVal value As Boolean)
			Me.m_parentChecked = value
		End Set
	End Property

	Public ReadOnly Property Count() As Integer
		Get
			Return (m_col.Count)
		End Get
	End Property

	Default Public ReadOnly Property Item(ByVal indexKey As Integer) As MenuItem
		Get
			Return CType(m_col(indexKey), MenuItem)
		End Get
	End Property

	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		Return m_col.GetEnumerator
	End Function

	Public Sub Clear()
		Dim i As Integer

		' Removing from the highest index down keeps the lower indices stable; removing in
		' ascending order would shift the items and run past the end.
		For i = Count To 1 Step -1
			m_col.Remove(i)
		Next
	End Sub

	Public Sub Add(ByVal menuItem As MenuItem)
		m_col.Add(menuItem)
	End Sub

	Public Sub Remove(ByVal indexKey As Integer)
		m_col.Remove(indexKey)
	End Sub

	''' <summary>
	''' Each row fills column m_idx, counting from 1, with the id, the name and the string "false",
	''' so row 0 and column 0 stay unused. With no rows the array is not resized and True is still
	''' returned. On a read error it returns False and keeps whatever columns were already filled.
	''' </summary>
	Public Function GetMainMenuItem(ByRef mainMenu(,) As String) As Boolean
		Dim m_DB As BaseDataReader
		Dim m_strSQL As String
		Dim m_idx As Integer

		m_strSQL = "SELECT distinct mainmenuid,mainmenuname,attribute FROM pdm_function where attribute>0 order by attribute"
		m_DB = New BaseDataReader(m_strSQL)
		Try
			While m_DB.Read
				m_idx = m_idx + 1
				' ReDim Preserve may only grow the last dimension, so the running count sits in
				' the second index.
				ReDim Preserve mainMenu(3, m_idx)
				mainMenu(1, m_idx) = m_DB.Item("mainmenuid").ToString
				mainMenu(2, m_idx) = m_DB.Item("mainmenuname").ToString
				mainMenu(3, m_idx) = "false"
			End While
			GetMainMenuItem = True
		Catch ex As Exception
			GetMainMenuItem = False
		End Try
		m_DB.Close()
	End Function


	''' <summary>
	''' Entries are appended without clearing, so a second call duplicates every item unless Clear
	''' runs first. Attrib is never set and stays 0.
	''' </summary>
	Public Function GetSubMenuItem() As Boolean
		Dim m_DB As BaseDataReader
		Dim m_strSQL As String


		' Ordering by mainmenuid keeps each parent's sub-menus next to each other, sorted by
		' attribute.
		m_strSQL = "SELECT * FROM pdm_function where attribute>0 order by mainmenuid ,attribute "
		m_DB = New BaseDataReader(m_strSQL)
		Try
			While m_DB.Read
				Dim subItemList As New MenuItem
				subItemList.MenuParID = m_DB.Item("mainmenuid").ToString
				subItemList.MenuParName = m_DB.Item("mainmenuname").ToString
				subItemList.MenuID = m_DB.Item("submenuid").ToString
				subItemList.MenuName = m_DB.Item("submenuname").ToString
				subItemList.Checked = False
				Me.Add(subItemList)
			End While
			GetSubMenuItem = True
		Catch ex As Exception
			GetSubMenuItem = False
		End Try
		m_DB.Close()
	End Function

	Public Sub New()
	End Sub

End Class

Public Class MenuItem
	Dim m_menuParID As String
	Dim m_menuParName As String
	Dim m_menuID As String
	Dim m_menuName As String
	Dim m_attrib As Integer
	Dim m_checked As Boolean

	Public Property MenuParID() As String
		Get
			Return m_menuParID
		End Get
		Set(ByVal Value As String)
			Me.m_menuParID = Value
		End Set
	End Property

	Public Property MenuParName() As String
		Get
			Return m_menuParName
		End Get
		Set(ByVal Value As String)
			Me.m_menuParName = Value
		End Set
	End Property

	Public Property MenuID() As String
		Get
			Return m_menuID
		End Get
		Set(ByVal Value As String)
			Me.m_menuID = Value
		End Set
	End Property

	Public Property MenuName() As String
		Get
			Return m_menuName
		End Get
		Set(ByVal Value As String)
			Me.m_menuName = Value
		End Set
	End Property


	Public Property Attrib() As Integer
		Get
			Return m_attrib
		End Get
		Set(ByVal Value As Integer)
			Me.m_attrib = Value
		End Set
	End Property

	Public Property Checked() As Boolean
		Get
			Return m_checked
		End Get
		Set(ByVal Value As Boolean)
			Me.m_checked = Value
		End Set
	End Property
End Class
