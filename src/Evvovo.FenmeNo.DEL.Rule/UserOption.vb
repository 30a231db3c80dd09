' Reads and writes per-user option values in the useroption table, keyed by user id, option type
' and option id. Init loads every row for the set user and type into two parallel collections.
' GetValue, GetValueColl and SetValue then read and change those collections in memory until
' Update writes them back. GetSingleValue, InsertValue, SetSingleValue and DeleteByOptId instead
' query or change the table at once and leave the cache as it is. Every string placed in SQL first
' goes through SqlText.
Imports Evvovo.FenmeNo.DEL.Common


Public Class UserOption
	''' <summary>
	''' Parallel to m_colOptId: the value at each 1-based index belongs to the id at the same index,
	''' so every add or remove must touch both collections.
	''' </summary>
	Dim m_colOptValue As New Collection
	Dim m_colOptId As New Collection

	Dim m_optType As String
	Dim m_userId As String


	Public WriteOnly Property UserId() As String
		Set(ByVal Value As String)
			Me.m_userId = Value
		End Set
	End Property

	Public WriteOnly Property OptType() As String
		Set(ByVal Value As String)
			Me.m_optType = Value
		End Set
	End Property

	''' <summary>
	''' Appends to the cache without clearing it, so calling it twice loads every row twice. Unlike
	''' the direct methods, it does not return early when the user or type is empty.
	''' </summary>
	Public Sub Init()
		Dim m_DB As Common.Data.BaseDataReader
		Dim m_strSQL As String

		m_strSQL = "select * from useroption where userid='" + SqlText(m_userId) + "' and opttype='" + SqlText(m_optType) + "'"
		m_DB = New Common.Data.BaseDataReader(m_strSQL)
		While m_DB.Read
			m_colOptId.Add(m_DB.Item("optid").ToString)
			m_colOptValue.Add(m_DB.Item("optvalue").ToString)
		End While
		m_DB.Close()
	End Sub

	''' <summary>
	''' Returns "" without querying while the user or type is empty, and "" when no row matches.
	''' Otherwise it returns the trimmed value of the first row read.
	''' </summary>
	Public Function GetSingleValue(ByVal optId As String) As String
		Dim m_DB As Common.Data.BaseDataReader
		Dim m_strSQL As String


		If m_userId = "" Or m_optType = "" Then
			GetSingleValue = ""
			Exit Function
		End If

		m_strSQL = "select * from useroption where userid='" + SqlText(m_userId) + "' and opttype='" + SqlText(m_optType) + "' and optid = '" + SqlText(optId) + "'"
		m_DB = New Common.Data.BaseDataReader(m_strSQL)
		If m_DB.Read = True Then
			GetSingleValue = Trim(m_DB.Item("optvalue").ToString)
		Else
			GetSingleValue = ""
		End If
		m_DB.Close()
	End Function

	Public Function GetValueColl(ByVal optId As String) As Collection
		Dim rtnCol As New Collection
		Dim i As Integer

		' Collects every value whose id matches, in cache order, because Init can load several
		' rows with the same optid. No match gives an empty collection.
		For i = 1 To m_colOptId.Count
			If m_colOptId(i).ToString = optId Then rtnCol.Add(m_colOptValue(i).ToString)
		Next i

		Return rtnCol
	End Function

	''' <summary>
	''' Writes straight to the table without checking for an existing row and leaves the cache
	''' unchanged. It returns False for an empty user or type or for any database error.
	''' </summary>
	Public Function InsertValue(ByVal optId As String, ByVal optValue As String) As Boolean
		Dim m_strSQL As String

		Try
			If m_userId = "" Or m_optType = "" Then Return False
			m_strSQL = "insert into useroption(userid,opttype,optid,optvalue) values('" + SqlText(m_userId) + "','" + SqlText(m_optType) + "','" + SqlText(optId) + "','" + SqlText(optValue) + "')"
			AccessDatabase.ExecuteNonQuery(m_strSQL)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Updates the row when one exists and inserts it otherwise. It returns False for an empty user
	''' or type or for any database error.
	''' </summary>
	Public Function SetSingleValue(ByVal optId As String, ByVal optValue As String) As Boolean
		Dim m_DB As Common.Data.BaseDataReader
		Dim m_strSQL As String

		Try
			If m_userId = "" Or m_optType = "" Then Return False
			m_strSQL = "select optValue from  useroption where userid='" + SqlText(m_userId) + "' and opttype='" + SqlText(m_optType) + "' and optid = '" + SqlText(optId) + "'"
			m_DB = New Common.Data.BaseDataReader(m_strSQL)
			' The reader is closed in both branches before the write runs on it.
			If m_DB.HasRows Then
				m_DB.Close()
				m_strSQL = "update useroption set optvalue = '" + SqlText(optValue) + "' where userid='" + SqlText(m_userId) + "' and opttype='" + SqlText(m_optType) + "' and optid = '" + SqlText(optId) + "'"
			Else
				m_DB.Close()
				m_strSQL = "insert into useroption(userid,opttype,optid,optvalue) values('" + SqlText(m_userId) + "','" + SqlText(m_optType) + "','" + SqlText(optId) + "','" + SqlText(optValue) + "')"
			End If
			AccessDatabase.ExecuteNonQuery(m_strSQL)
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Function GetValue(ByVal optId As String) As String
		Dim i As Integer
		Dim rtn As String = ""

		' Only the first matching id counts; no match gives "".
		For i = 1 To m_colOptId.Count
			If m_colOptId(i).ToString = optId Then
				rtn = m_colOptValue(i).ToString
				Exit For
			End If
		Next i

		Return rtn
	End Function

	Public Sub SetValue(ByVal optId As String, ByVal optValue As String)
		Dim i As Integer

		' The matched pair is removed and the new pair appended, so the entry moves to the end:
		' ids a,b become b,a after SetValue("a","x"). Only the first match is removed, so later
		' duplicates stay.
		For i = 1 To m_colOptId.Count
			If m_colOptId(i).ToString = optId Then
				m_colOptId.Remove(i)
				m_colOptValue.Remove(i)
				Exit For
			End If
		Next i

		m_colOptValue.Add(optValue)
		m_colOptId.Add(optId)
	End Sub

	''' <summary>
	''' Filters on optid alone, so matching rows of every user and option type are deleted. Errors
	''' are rolled back and swallowed, unlike in Update.
	''' </summary>
	Public Sub DeleteByOptId(ByVal optId As String)
		Dim dbTrans As System.Data.Common.DbTransaction
		Dim m_dbCmd As System.Data.Common.DbCommand
		Dim m_strSQL As String

		Using dbconn As System.Data.Common.DbConnection = AccessDatabase.CreateConnection()
			dbconn.Open()
			dbTrans = dbconn.BeginTransaction()
			Try
				m_strSQL = "delete from useroption where optid='" + SqlText(optId) + "'"
				m_dbCmd = AccessDatabase.GetSqlStringCommand(m_strSQL)
				AccessDatabase.ExecuteNonQuery(m_dbCmd, dbTrans)
				dbTrans.Commit()
			Catch ex As Exception
				dbTrans.Rollback()
			End Try
			dbconn.Close()
		End Using
	End Sub

	''' <summary>
	''' Replaces all stored rows for this user and type with the cache, in one transaction. An
	''' empty cache deletes them all. On error the old rows stay and the error is passed on.
	''' </summary>
	Public Sub Update()
		Dim dbTrans As System.Data.Common.DbTransaction
		Dim m_dbCmd As System.Data.Common.DbCommand
		Dim m_strSQL As String
		Dim i As Integer

		Using dbconn As System.Data.Common.DbConnection = AccessDatabase.CreateConnection()
			dbconn.Open()
			dbTrans = dbconn.BeginTransaction()
			Try
				m_strSQL = "delete from useroption where userid='" + SqlText(m_userId) + "' and opttype='" + SqlText(m_optType) + "'"
				m_dbCmd = AccessDatabase.GetSqlStringCommand(m_strSQL)
				AccessDatabase.ExecuteNonQuery(m_dbCmd, dbTrans)
				' One row is inserted per cache entry, in cache order, so duplicate ids in the
				' cache become duplicate rows.
				For i = 1 To m_colOptId.Count
					m_strSQL = "insert into useroption(userid,opttype,optid,optvalue) values('" + SqlText(m_userId) + "','" + SqlText(m_optType) + "','" + SqlText(m_colOptId(i).ToString) + "','" + SqlText(m_colOptValue(i).ToString) + "')"
					m_dbCmd = AccessDatabase.GetSqlStringCommand(m_strSQL)
					AccessDatabase.ExecuteNonQuery(m_dbCmd, dbTrans)
				Next i
				dbTrans.Commit()
			Catch ex As Exception
				dbTrans.Rollback()
				Throw
			End Try
			dbconn.Close()
		End Using
	End Sub

	''' <summary>
	''' The empty strings make GetSingleValue, InsertValue and SetSingleValue return early until
	''' UserId and OptType are set.
	''' </summary>
	Public Sub New()
		Me.m_userId = ""
		Me.m_optType = ""
	End Sub

	Public Sub New(ByVal userId As String, ByVal optType As String)
		Me.m_userId = userId
		Me.m_optType = optType
	End Sub

	''' <summary>
	''' Doubles each single quote so the value stays inside its SQL string literal: it's becomes
	''' it''s. Nothing is returned unchanged.
	''' </summary>
	Private Shared Function SqlText(ByVal value As String) As String
		If value Is Nothing Then Return value
		Return value.Replace("'", "''")
	End Function

End Class
