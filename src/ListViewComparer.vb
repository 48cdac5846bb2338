''' <summary>
''' Orders ListView rows on one column's text. Numbers compare as numbers, so "10" follows "9";
''' any other text compares as text. Descending reverses the order.
''' </summary>
Public Class ListViewComparer
    Implements IComparer

    Private ColumnNumber As Integer
    Private SortOrder As SortOrder

    Public Sub New(ByVal column_number As Integer, ByVal sort_order As SortOrder)
        ColumnNumber = column_number
        SortOrder = sort_order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim string_x As String = DirectCast(x, ListViewItem).SubItems(ColumnNumber).Text
        Dim string_y As String = DirectCast(y, ListViewItem).SubItems(ColumnNumber).Text
        Dim result As Integer
        If IsNumeric(string_x) And IsNumeric(string_y) Then
            result = CDbl(string_x).CompareTo(CDbl(string_y))
        Else
            result = String.Compare(string_x, string_y)
        End If
        If SortOrder = SortOrder.Descending Then Return -result
        Return result
    End Function
End Class
