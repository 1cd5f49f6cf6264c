Namespace App.Text
Partial Friend NotInheritable Class Lexicon

End Class
End Namespace
