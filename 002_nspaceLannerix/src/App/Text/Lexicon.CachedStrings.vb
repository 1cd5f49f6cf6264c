' Declares shared Lexicon storage: a character array and a fixed-size string array.
Namespace App.Text
Partial Friend Class Lexicon
	Private Shared ReadOnly Delimiters() As Char = {ChrW(10624), ChrW(10925), ChrW(4044), ChrW(12738), ChrW(10275), ChrW(73), ChrW(11215), ChrW(5018)}
	''' <summary>
	''' Upper bound 1288 gives 1289 slots, indexed 0 through 1288.
	''' </summary>
	Private Shared ReadOnly CachedStrings(1288) As String
End Class
End Namespace
