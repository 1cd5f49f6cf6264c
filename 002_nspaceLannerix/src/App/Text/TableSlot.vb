Namespace App.Text
    ''' <summary>
    ''' Reads one slot of a class's string table. A table never filled, an id outside it or an
    ''' empty slot all give an empty string.
    ''' </summary>
    Friend NotInheritable Class TableSlot
        Friend Shared Function Read(ByVal table() As String, ByVal id As Integer) As String
            If table Is Nothing OrElse id < 0 OrElse id >= table.Length Then Return String.Empty
            Return If(table(id), String.Empty)
        End Function
    End Class
End Namespace
