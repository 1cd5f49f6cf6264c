Namespace App.Text
Partial Friend Class Lexicon

End Class
End Namespace
