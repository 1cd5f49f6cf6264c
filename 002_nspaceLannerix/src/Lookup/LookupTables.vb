' Holds shared, read-only character and string arrays for lookup use.
Namespace Lookup
Partial Friend Class LookupTables

    ''' <summary>
    ''' As a Shared ReadOnly field, it can be assigned only in an initializer or Shared constructor.
    ''' </summary>
    Private Shared ReadOnly CharTable As Char()

    Private Shared ReadOnly StringTable As String()

End Class
End Namespace
