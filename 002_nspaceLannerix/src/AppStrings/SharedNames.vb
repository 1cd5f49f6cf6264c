' The same tables reached under the names the DataLayer files use.
Namespace AppGlobals
    ''' <summary>
    ''' Each wrapper here is NotInheritable and adds no members, so only the shared members of its
    ''' base are reachable; calling AppGlobals.ErrorTexts.GetString runs the method of TextTable(Of
    ''' nspaceLannerix.AppGlobals.ErrorTexts) and reads that same table.
    ''' </summary>
    Friend NotInheritable Class ErrorTexts
        Inherits Global.nspaceLannerix.AppGlobals.ErrorTexts
    End Class

    Friend NotInheritable Class MessageTexts
        Inherits Global.nspaceLannerix.AppGlobals.MessageTexts
    End Class

    Friend NotInheritable Class CaptionTexts
        Inherits Global.nspaceLannerix.AppGlobals.CaptionTexts
    End Class

    Friend NotInheritable Class TitleTexts
        Inherits Global.nspaceLannerix.AppGlobals.TitleTexts
    End Class

    Friend NotInheritable Class PromptTexts
        Inherits Global.nspaceLannerix.AppGlobals.PromptTexts
    End Class

    Friend NotInheritable Class LabelTexts
        Inherits Global.nspaceLannerix.AppGlobals.LabelTexts
    End Class

    Friend NotInheritable Class QueryTexts
        Inherits Global.nspaceLannerix.AppGlobals.QueryTexts
    End Class

    ''' <summary>
    ''' App.Text.Lexicon's CachedStrings field is Private, so this wrapper cannot touch the field
    ''' directly but reaches it through the inherited GetString, GetText and Ⴍ.
    ''' </summary>
    Friend NotInheritable Class Lexicon
        Inherits Global.App.Text.Lexicon
    End Class

    Friend NotInheritable Class LookupTables
        Inherits Global.App.Text.LookupTables
    End Class

    Friend NotInheritable Class LookupTables2
        Inherits Global.App.Text.LookupTables2
    End Class

    Friend NotInheritable Class LookupTables3
        Inherits Global.App.Text.LookupTables3
    End Class

    Friend NotInheritable Class Tables
        Inherits Global.App.Text.Tables
    End Class

    Friend NotInheritable Class TextTables
        Inherits Global.App.Text.TextTables
    End Class

    Friend NotInheritable Class SymbolTable
        Inherits Global.App.Text.SymbolTable
    End Class
End Namespace

Namespace AppStrings
    ''' <summary>
    ''' The AppStrings wrappers follow the same pattern: reads go to TextTable(Of the matching
    ''' nspaceLannerix.AppStrings class), not to a separate table for the wrapper.
    ''' </summary>
    Friend NotInheritable Class MiscTexts
        Inherits Global.nspaceLannerix.AppStrings.MiscTexts
    End Class

    Friend NotInheritable Class SqlTexts
        Inherits Global.nspaceLannerix.AppStrings.SqlTexts
    End Class

    Friend NotInheritable Class ConfigTexts
        Inherits Global.nspaceLannerix.AppStrings.ConfigTexts
    End Class
End Namespace

Namespace ResourceStrings
    ''' <summary>
    ''' These three pass through to classes in the Lookup namespace; only the shared members
    ''' inherited from those classes are reachable under these names.
    ''' </summary>
    Friend NotInheritable Class LookupTables
        Inherits Global.Lookup.LookupTables
    End Class

    Friend NotInheritable Class DelimiterTable
        Inherits Global.Lookup.DelimiterTable
    End Class

    Friend NotInheritable Class Delimiters
        Inherits Global.Lookup.Delimiters
    End Class
End Namespace
