''' <summary>
''' The device list's ListViewItemSorter: compares the texts in SortColumn without regard to
''' case, reversed for Descending; with Order None every pair is equal.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Public SortColumn As Integer
    Public Order As SortOrder = SortOrder.None

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If Order = SortOrder.None Then Return 0
        Dim result As Integer = String.Compare(ColumnText(x), ColumnText(y), StringComparison.OrdinalIgnoreCase)
        Return If(Order = SortOrder.Descending, -result, result)
    End Function

    Private Function ColumnText(ByVal item As ListViewItem) As String
        If SortColumn < item.SubItems.Count Then Return item.SubItems(SortColumn).Text
        Return ""
    End Function
End Class
