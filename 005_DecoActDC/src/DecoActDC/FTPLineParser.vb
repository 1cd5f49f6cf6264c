Imports System.Text.RegularExpressions
Namespace DecoActDC
Public Class FTPLineParser
    ''' <summary>
    ''' Matches a Unix-style listing line: a ten-character mode, three numeric fields, size,
    ''' three-letter month, two-digit day, hh:mm and a name without spaces; groups 1, 5 and 10 hold
    ''' the mode, size and name.
    ''' </summary>
    Private LINE_PARSER As New Regex("^([\S]{10})\s+([0-9]{1,3})\s+([0-9]{1})\s+([0-9]{4})" & _
                                      "\s+([0-9]{1,})\s+([a-zA-Z]{3})\s+([0-9]{2})\s+([0-9]{2}):([0-9]{2})" & _
                                      "\s+([0-9a-zA-Z\._-]*)$")

    Public Function Parse(ByVal line As String) As FTPLineResult
        Dim match As Match

        match = LINE_PARSER.Match(line)

        If match.Success Then
            Return GetResults(match.Groups, ListStyle.Unix)
        Else
            ' A line that shows a year instead of hh:mm, or whose name has spaces, ends up here.
            Throw New System.Exception("Couldn't parse an entry from ")
        End If
    End Function

    Private Function GetResults(ByVal match As GroupCollection, ByVal style As ListStyle) As FTPLineResult
        Dim dir As String
        ' Parse always passes Unix, so a directory is a mode starting with d or D.
        dir = CStr(IIf(style = ListStyle.Unix, "d", "Folder"))

        Dim result As New FTPLineResult()

        result.IsDirectory = match.Item("1").Value.StartsWith(dir, StringComparison.InvariantCultureIgnoreCase)
        result.Name = match.Item("10").Value
        ' Directories keep Size at 0.
        If Not result.IsDirectory Then result.Size = Long.Parse(match.Item("5").Value)

        Return result
    End Function
End Class
Public Class FTPLineResult
    Public Name As String
    Public IsDirectory As Boolean
    Public Size As Long
End Class
End Namespace
