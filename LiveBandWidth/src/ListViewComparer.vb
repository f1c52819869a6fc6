Public Class ListViewComparer
    Implements IComparer

    ' Specifies the column to be sorted
    Private m_ColumnNumber As Integer
    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private m_SortOrder As SortOrder

    ' Class constructor.  Constructs a ListViewComparer that sorts 
    ' on the indicated column in the indicated order.
    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        ' The column is zero-based. Column 0 is the item's own text.
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim item_x As ListViewItem = CType(x, ListViewItem)
        Dim item_y As ListViewItem = CType(y, ListViewItem)

        ' Get the sub-item values.
        Dim string_x As String
        ' An item with fewer subitems than the column sorts as an empty string, so it comes first
        ' when ascending.
        If item_x.SubItems.Count <= m_ColumnNumber Then
            string_x = ""
        Else
            string_x = item_x.SubItems(m_ColumnNumber).Text
        End If

        Dim string_y As String
        If item_y.SubItems.Count <= m_ColumnNumber Then
            string_y = ""
        Else
            string_y = item_y.SubItems(m_ColumnNumber).Text
        End If

        ' Compare them.
        If m_SortOrder = SortOrder.Ascending Then
            ' Text is compared as strings, so "10" sorts before "9". Descending order swaps the
            ' arguments.
            Return String.Compare(string_x, string_y)
        Else
            Return String.Compare(string_y, string_x)
        End If

    End Function
End Class
