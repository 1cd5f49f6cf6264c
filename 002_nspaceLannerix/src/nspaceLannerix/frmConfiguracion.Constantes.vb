Namespace nspaceLannerix
''' <summary>
''' The log texts, preference values, file names and connection pieces frmConfiguracion uses and no
''' file declares. The compaction's connection strings are those of DL_General's own compaction.
''' </summary>
Partial Public Class frmConfiguracion
    Private Const gc_Frm As String = "frmConfiguracion"
    Private Const gc_nombreFicheroLog As String = gc_Frm & "."
    Private Const gc_separadorLogs As String = ": "
    Private Const gc_activado As String = "True"
    Private Const gc_desactivado As String = "False"
    Private Const gc_copyright As String = " ©"
    ' The language database's table; its key column is no language.
    Private Const gc_nombreTablaIdiomas As String = "IDIOMAS"
    Private Const gc_CatsCode As String = "ID"
    ' The data file whose absence lets the compaction go on (the database's lock file), the backup's names.
    Private Const gc_ficheroDatosLannerix As String = "LANNERIX.ldb"
    Private Const gc_ExtDatosLannerix As String = ".dls"
    Private Const gc_formatoNumerosOperativa As String = "dd_MM_yyyy_HHmmss"
    Private Const gc_formatoNumerosOperativa_1 As String = "yyyy_MM_dd"
    Private Const gc_NombreTemplateMdb As String = "LannerixTmp.mdb"
    Private Const gc_NombreBBDD As String = "LANNERIX.dls"
    Private Const gc_jetProviderCLSID As String = "{d2d139de-b29c-11d0-a49f-00aa003e172e}"
    Private Const gc_queryProvider_1 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="
    Private Const gc_queryProvider_3 As String = gc_queryProvider_1
    Private Const gc_queryProvider_2 As String = ";Jet OLEDB:Database Password="
    Private Const gc_queryProvider_5 As String = gc_queryProvider_2
    Private Const gc_queryProvider_4 As String = ";"
End Class
End Namespace
