' Holds shared delimiter sets, as characters and as strings.
Namespace Lookup
Partial Friend Class Delimiters

    ''' <summary>
    ''' ReadOnly fixes the array reference only; its elements stay writable.
    ''' </summary>
    Private Shared ReadOnly CharDelimiters() As Char

    Private Shared ReadOnly StringDelimiters() As String


End Class

End Namespace
