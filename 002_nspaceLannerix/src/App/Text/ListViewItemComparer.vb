' Orders ListView rows by comparing the text of one subitem column as culture-sensitive strings,
' so it can serve as a ListView item sorter.
Namespace App.Text
    Friend NotInheritable Class ListViewItemComparer
        Implements IComparer
        Private column As Integer
        Private ascending As Boolean
        ''' <summary>
        ''' Defaults to subitem 0, which holds the item's own text, in ascending order.
        ''' </summary>
        Public Sub New()
            column = 0
            ascending = True
        End Sub
        Public Sub New(ByVal column As Integer, ByVal ascending As Boolean)
            Me.column = column
            Me.ascending = ascending
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            If ascending Then
                Return String.Compare(CType(x, ListViewItem).SubItems(Me.column).Text, CType(y, ListViewItem).SubItems(Me.column).Text)
            Else
                ' Descending order swaps the arguments instead of negating the result. Text
                ' compares as strings, so "10" sorts before "9".
                Return String.Compare(CType(y, ListViewItem).SubItems(Me.column).Text, CType(x, ListViewItem).SubItems(Me.column).Text)
            End If
        End Function
    End Class
End Namespace
