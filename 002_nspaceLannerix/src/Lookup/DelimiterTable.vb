' Holds shared, read-only delimiter sets as both characters and strings.
Namespace Lookup
	Partial Friend Class DelimiterTable
		Private Shared ReadOnly DelimiterChars As Char()
		Private Shared ReadOnly DelimiterStrings As String()
	End Class
End Namespace
