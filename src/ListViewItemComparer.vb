''' <summary>
''' Orders list items by the text in one column, ascending or descending.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Dim Col As Integer
    Dim Order As SortOrder

    Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
        Col = column
        Me.Order = order
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Compare = String.Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
        If Order = SortOrder.Descending Then Compare = -Compare
    End Function
End Class
