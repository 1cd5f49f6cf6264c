Namespace App.Text
    ' The look-ups read each class's own string table (see its fields).
    Partial Friend Class Lexicon
        ''' <summary>
        ''' Reads through TableSlot.Read, so an empty string comes back when the id is below 0, when
        ''' it is past the last slot of CachedStrings (1289 slots, ids 0 to 1288), or when the slot
        ''' is still Nothing.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(CachedStrings, id)
        End Function

        ''' <summary>
        ''' Reads the same table and gives the same result as GetString.
        ''' </summary>
        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(CachedStrings, id)
        End Function

        ''' <summary>
        ''' A third name for the same read; all three return identical text for a given id.
        ''' </summary>
        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(CachedStrings, id)
        End Function
    End Class

    Partial Friend Class LookupTables
        ''' <summary>
        ''' Does the same reads as Lexicon, against this class's StringTable.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    Partial Friend Class LookupTables2
        ''' <summary>
        ''' This field is ReadOnly Shared, so only a shared initializer or shared constructor can
        ''' assign it; while it is Nothing every read returns an empty string.
        ''' </summary>
        Private Shared ReadOnly StringTable As String()

        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    Partial Friend Class LookupTables3
        ''' <summary>
        ''' This class reads _stringCache rather than a field named StringTable; the three functions
        ''' still return the same slot.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(_stringCache, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(_stringCache, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(_stringCache, id)
        End Function
    End Class

    Partial Friend Class SymbolTable
        ''' <summary>
        ''' Like LookupTables2, this is a ReadOnly Shared table that stays Nothing, with every read
        ''' empty, until a shared constructor or initializer sets it.
        ''' </summary>
        Private Shared ReadOnly StringTable As String()

        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    Partial Friend Class Tables
        ''' <summary>
        ''' VB names are case-insensitive, so stringTable is the same identifier as StringTable.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(stringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(stringTable, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(stringTable, id)
        End Function
    End Class

    Partial Friend Class TextTables
        ''' <summary>
        ''' Reads the field named tokens; GetString, GetText and Ⴍ behave identically.
        ''' </summary>
        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(tokens, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(tokens, id)
        End Function

        Friend Shared Function Ⴍ(ByVal id As Integer) As String
            Return TableSlot.Read(tokens, id)
        End Function
    End Class
End Namespace
