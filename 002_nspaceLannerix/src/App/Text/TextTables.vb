' Declares two shared read-only array fields for the partial class.
Option Strict Off
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.CallType
Namespace App.Text
Partial Friend Class TextTables

#Region "Variables"
    ''' <summary>
    ''' Only a shared constructor or initializer can assign these, though their elements stay
    ''' writable.
    ''' </summary>
    Private Shared ReadOnly charBuffer() As Char
    Private Shared ReadOnly tokens() As String
#End Region

End Class
End Namespace
