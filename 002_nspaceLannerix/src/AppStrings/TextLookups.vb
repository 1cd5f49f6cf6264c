Imports App.Text

' The program's numbered text tables. Each look-up reads its class's own string table.
Namespace nspaceLannerix.AppGlobals
    Friend Class ErrorTexts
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

    Friend Class MessageTexts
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

    Friend Class CaptionTexts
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

    Friend Class TitleTexts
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

    Friend Class PromptTexts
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

    Friend Class LabelTexts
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

    Friend Class QueryTexts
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
End Namespace

Namespace nspaceLannerix.AppStrings
    Friend Class MiscTexts
        Private Shared ReadOnly StringTable As String()

        Friend Shared Function GetString(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function GetText(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function Lookup(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function cbq(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    Friend Class SqlTexts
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

    Friend Class ConfigTexts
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
End Namespace
