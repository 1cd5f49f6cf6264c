' Declares two shared read-only arrays, one of characters and one of strings, for LookupTables3.
Namespace App.Text
    Partial Friend Class LookupTables3
        ''' <summary>
        ''' Shared ReadOnly, so it can be assigned only in a Shared constructor.
        ''' </summary>
        Private Shared ReadOnly _charTable() As Char

        Private Shared ReadOnly _stringCache() As String

    End Class
End Namespace
