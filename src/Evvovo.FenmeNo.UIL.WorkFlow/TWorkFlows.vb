''' <summary>
''' Holds TWorkFlow objects in a Visual Basic Collection keyed by each workflow's Id, so callers can
''' add, look up, remove and enumerate them, and can search every workflow's Steps for a step by id.
''' </summary>
Public Class TWorkFlows
	Implements System.Collections.IEnumerable
       Private m_Collection As New Collection
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		GetEnumerator = m_Collection.GetEnumerator
	End Function

	Default Public ReadOnly Property item(ByVal vntIndexKey As String) As TWorkFlow
		Get
			Try
				' An empty collection, a missing key or any exception during lookup all give
				' Nothing rather than an error.
				If m_Collection.Count = 0 Then
					Return Nothing
				End If
				If m_Collection.Contains(vntIndexKey) Then
					item = m_Collection.Item(vntIndexKey)
				Else
					Return Nothing
				End If
			Catch
				Return Nothing
			End Try
		End Get
	End Property

	Public ReadOnly Property count() As Integer
		Get
			count = m_Collection.Count
		End Get
	End Property
	Public Function Add(ByVal id As String, ByVal name As String, ByVal description As String) As TWorkFlow
		Dim wkf As New TWorkFlow
		With wkf
			.Id = id
			.Name = name
			.Description = description
		End With
		' The id becomes the key, so adding a second workflow with the same id makes
		' Collection.Add throw.
		m_Collection.Add(wkf, id, Nothing, Nothing)
		Return wkf
	End Function
	Public Sub AddItem(ByVal wkf As TWorkFlow)
		m_Collection.Add(wkf, wkf.Id, Nothing, Nothing)
	End Sub
	Public Sub Remove(ByVal vntIndexKey As String)
		m_Collection.Remove(vntIndexKey)
	End Sub

	Public Sub Clear()
		m_Collection = New Collection
	End Sub
	Public Function SearchStep(ByVal id As String) As TStep
		Dim wkf As TWorkFlow
           ' Workflows are scanned in insertion order and the first non-Nothing step wins; if none
           ' matches, the function returns Nothing.
           For Each wkf In m_Collection
               Dim myobj As TStep = wkf.Steps.item(id)
               If Not myobj Is Nothing Then
                   Return myobj
               End If
           Next

	End Function
End Class
