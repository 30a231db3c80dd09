''' <summary>
''' ListView of the screens: sorted by text when Sorted is set, and filled at once from
''' FillListViewItem by FillData.
''' </summary>
Public Class CustomListView
    Inherits ListView

    Private m_sorted As Boolean
    Private m_items As ListViewItem()

    ''' <summary>
    ''' True puts the rows there are in ascending order of their text; rows added later keep their place (the
    ''' folder rights report reads its rows back by index).
    ''' </summary>
    Public Property Sorted() As Boolean
        Get
            Return m_sorted
        End Get
        Set(ByVal value As Boolean)
            m_sorted = value
            If value Then
                Dim rows(Me.Items.Count - 1) As ListViewItem
                Me.Items.CopyTo(rows, 0)
                Array.Sort(rows, New ColumnComparer(0, SortOrder.Ascending))
                Me.Items.Clear()
                Me.Items.AddRange(rows)
            End If
        End Set
    End Property

    Public Property VirtualFillListSize() As Integer

    Public Property VirtualFillMode() As Boolean

    Public Property FillListViewItem() As ListViewItem()
        Get
            Return m_items
        End Get
        Set(ByVal value As ListViewItem())
            m_items = value
        End Set
    End Property

    ''' <summary>
    ''' Adds the rows of FillListViewItem to the list; an empty entry (a page without rows hands over one) adds none.
    ''' </summary>
    Public Sub FillData()
        If m_items IsNot Nothing Then Me.Items.AddRange(Array.FindAll(m_items, Function(item) item IsNot Nothing))
    End Sub

    ''' <summary>
    ''' Sorts the rows by the text of the given column.
    ''' </summary>
    Public Sub SetOrder(ByVal order As SortOrder, ByVal column As Integer)
        Me.Sorting = order
        Me.ListViewItemSorter = New ColumnComparer(column, order)
        Me.Sort()
    End Sub

    Private Class ColumnComparer
        Implements IComparer

        Private ReadOnly m_column As Integer
        Private ReadOnly m_order As SortOrder

        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            m_column = column
            m_order = order
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = String.Compare(CellText(x), CellText(y))
            If m_order = SortOrder.Descending Then result = -result
            Return result
        End Function

        Private Function CellText(ByVal item As Object) As String
            Dim subItems As ListViewItem.ListViewSubItemCollection = CType(item, ListViewItem).SubItems
            If m_column < subItems.Count Then Return subItems(m_column).Text
            Return ""
        End Function
    End Class

End Class
