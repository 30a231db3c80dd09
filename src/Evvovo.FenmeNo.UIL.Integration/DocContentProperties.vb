' Keeps an ordered list of ObjProperties groups for one document in a single VB Collection, whose
' positions start at 1; Add, item, Delete, Clear and NewEnum all work on that one collection.
Imports VB = Microsoft.VisualBasic
Public Class DocContentProperties
    Private m_colContentProperties As New Collection
    Private i As String

    Public Sub New()
        If m_colContentProperties Is Nothing Then m_colContentProperties = New Collection
    End Sub

    Public Function Add(ByVal newContentProperties As ObjProperties) As ObjProperties
        i += 1
        m_colContentProperties.Add(newContentProperties, i)
        Add = newContentProperties
        newContentProperties = Nothing
    End Function

    Public Function count() As Long
        count = m_colContentProperties.Count()
    End Function

    Public Sub Delete(ByVal index As Object)
        m_colContentProperties.Remove(index)
    End Sub

    Public Sub Clear()
        Dim i As Integer
        ' Removing position 1 once per item empties the collection, because each removal shifts
        ' the rest down; the loop bound is read once, before any removal.
        For i = 1 To m_colContentProperties.Count
            m_colContentProperties.Remove(1)
        Next i
    End Sub

    Public Function item(ByVal index As VB.VariantType) As ObjProperties
        item = New ObjProperties
        item = m_colContentProperties.Item(index)
    End Function

    Public Function NewEnum() As Object
        NewEnum = m_colContentProperties.GetEnumerator()
    End Function

End Class
