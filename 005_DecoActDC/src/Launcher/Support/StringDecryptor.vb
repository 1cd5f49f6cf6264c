Namespace Launcher.Support
''' <summary>
''' Gives back the program's hidden strings by number. Neither the key nor the encoded table is in
''' the tree: the table stays empty, so every number gives back an empty string.
''' </summary>
Friend NotInheritable Class StringDecryptor
    Private Shared ReadOnly Table As New Dictionary(Of Integer, String)

    Friend Shared Function DecryptString(ByVal id As Integer) As String
        Dim text As String = Nothing
        If Table.TryGetValue(id, text) Then Return text
        Return String.Empty
    End Function
End Class
End Namespace
