Namespace DecoActDC
''' <summary>
''' Pairs a name with a size, the size kept as unparsed text.
''' </summary>
Public Class FTPFicherosTamaño
    Public Name As String
    Public Size As String
End Class
End Namespace
