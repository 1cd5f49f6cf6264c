' Declares two shared read-only arrays, one of characters, one of strings.
Namespace App.Text
    Partial Friend Class Tables
        ''' <summary>
        ''' ReadOnly fixes only the array reference; its elements remain writable.
        ''' </summary>
        Private Shared ReadOnly charTable As Char()
        Private Shared ReadOnly stringTable As String()
    End Class
End Namespace
