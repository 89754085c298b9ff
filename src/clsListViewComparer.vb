Imports System.Collections
Imports System.Windows.Forms

Public Class clsListViewComparer
    Implements IComparer

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        m_ColumnNumber = column_number
        m_SortOrder = sort_order
    End Sub

    ' Compare the items in the appropriate column
    ' for objects x and y.
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' A cast failure throws if the ListView holds items that are not ListViewItem.
        Dim item_x As ListViewItem = x
        Dim item_y As ListViewItem = y

        ' Get the sub-item values.
        Dim string_x As String
        ' Column 0 is the item's own text. A row without the column sorts as an empty string.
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
            ' Both values must be numeric to sort by value. For example, "9" sorts before "10"
            ' numerically, although it sorts after it as text. A mixed pair falls back to a
            ' culture-sensitive string compare.
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                Return CDbl(string_x).CompareTo(CDbl(string_y))
            Else
                Return String.Compare(string_x, string_y)
            End If
        Else
            If IsNumeric(string_x) And IsNumeric(string_y) Then
                ' Descending order swaps the arguments instead of negating the result.
                Return CDbl(string_y).CompareTo(CDbl(string_x))
            Else
                Return String.Compare(string_y, string_x)
            End If
        End If
    End Function

    ' The column number to use for comparisons.
    Private m_ColumnNumber As Integer

    ' The sort order we are using.
    Private m_SortOrder As SortOrder
End Class
