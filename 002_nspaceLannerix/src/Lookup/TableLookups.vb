Imports App.Text

Namespace Lookup
    ' The look-ups read each class's own string table (see its fields).
    Partial Friend Class LookupTables
        ''' <summary>
        ''' Every look-up in this class hands the id unchanged to TableSlot.Read with StringTable,
        ''' so GetString, GetText and cbq make the identical call for any id.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function cbq(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    Partial Friend Class DelimiterTable
        ''' <summary>
        ''' Reads DelimiterStrings instead of StringTable, and each look-up here passes the id
        ''' through unchanged.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(DelimiterStrings, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(DelimiterStrings, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(DelimiterStrings, id)
        End Function
    End Class

    Partial Friend Class Delimiters
        ''' <summary>
        ''' Reads StringDelimiters, a different field from DelimiterTable's DelimiterStrings, so the
        ''' same id is looked up in another table.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringDelimiters, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringDelimiters, id)
        End Function

        ''' <summary>
        ''' Makes the same call as GetString and GetText above.
        ''' </summary>
        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(StringDelimiters, id)
        End Function
    End Class
End Namespace
