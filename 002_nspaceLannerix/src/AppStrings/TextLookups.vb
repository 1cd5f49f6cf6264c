Imports App.Text

Namespace nspaceLannerix.AppGlobals
    ''' <summary>
    ''' The program's numbered text tables. A shared field of a generic class stands once for each
    ''' class T, so every table class that inherits this reads its own string table.
    ''' </summary>
    Friend Class TextTable(Of T)
        ''' <summary>
        ''' ReadOnly Shared, so only an initializer or shared constructor of TextTable(Of T) can
        ''' fill it; while it is Nothing every lookup returns an empty string.
        ''' </summary>
        Private Shared ReadOnly StringTable As String()

        ''' <summary>
        ''' All five functions read the same slot with the same empty-string fallbacks; they differ
        ''' only in name.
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

        Friend Shared Function Lookup(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function

        Friend Shared Function cbq(ByVal id As Integer) As String
            Return TableSlot.Read(StringTable, id)
        End Function
    End Class

    ''' <summary>
    ''' Each class passes itself as T, which gives it its own closed type and therefore its own
    ''' StringTable; two classes passing the same T would share one table.
    ''' </summary>
    Friend Class ErrorTexts : Inherits TextTable(Of ErrorTexts) : End Class
    Friend Class MessageTexts : Inherits TextTable(Of MessageTexts) : End Class
    Friend Class CaptionTexts : Inherits TextTable(Of CaptionTexts) : End Class
    Friend Class TitleTexts : Inherits TextTable(Of TitleTexts) : End Class
    Friend Class PromptTexts : Inherits TextTable(Of PromptTexts) : End Class
    Friend Class LabelTexts : Inherits TextTable(Of LabelTexts) : End Class
    Friend Class QueryTexts : Inherits TextTable(Of QueryTexts) : End Class
End Namespace

Namespace nspaceLannerix.AppStrings
    ''' <summary>
    ''' Inside nspaceLannerix.AppStrings, AppGlobals.TextTable binds to
    ''' nspaceLannerix.AppGlobals.TextTable through the enclosing nspaceLannerix namespace.
    ''' </summary>
    Friend Class MiscTexts : Inherits AppGlobals.TextTable(Of MiscTexts) : End Class
    Friend Class SqlTexts : Inherits AppGlobals.TextTable(Of SqlTexts) : End Class
    Friend Class ConfigTexts : Inherits AppGlobals.TextTable(Of ConfigTexts) : End Class
End Namespace
