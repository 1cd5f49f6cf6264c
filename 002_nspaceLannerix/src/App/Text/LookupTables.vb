' Declares two shared read-only arrays, one of characters, one of strings.
Namespace App.Text
Partial Friend Class LookupTables
    Private Shared ReadOnly CharTable As Char()
    Private Shared ReadOnly StringTable As String()
End Class
End Namespace
