' Stand-in for the DAO and JRO COM libraries (Jet's data access and replication objects). There is
' no COM here, so no engine can be made: the types and members the code names are declared, and
' creating a DAO engine fails as it does where the COM server is not registered. The callers' own
' Try/Catch handles that. (JRO's JetEngine is made from its class id through Activator, which fails
' the same way.)
Imports System.Runtime.InteropServices

Namespace DAO
    Public Class DBEngine
        Private Const REGDB_E_CLASSNOTREG As Integer = &H80040154

        Public Sub New()
            Throw New COMException("Class not registered", REGDB_E_CLASSNOTREG)
        End Sub

        Public Property SystemDB As String
        Public Property DefaultUser As String
        Public Property DefaultPassword As String

        Public Function OpenDatabase(ByVal name As String) As Database
            Throw New COMException("Class not registered", REGDB_E_CLASSNOTREG)
        End Function
    End Class

    Public Interface Database
        ReadOnly Property TableDefs(ByVal item As Object) As TableDef
        Sub Close()
    End Interface

    Public Interface TableDef
        Property Name As String
        ReadOnly Property Fields(ByVal item As Object) As Field
    End Interface

    Public Interface Field
        Property Name As String
    End Interface
End Namespace

Namespace JRO
    Public Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
    End Interface
End Namespace
