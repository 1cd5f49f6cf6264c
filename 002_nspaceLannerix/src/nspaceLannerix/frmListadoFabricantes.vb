' Lists the manufacturers from the master table and opens the budgets listing for the one picked.
' On load it checks the shared connection, translates the form's texts, then fills the list
' through a shared data adapter and selects the first row. Double-clicking closes any open budgets
' listing before opening a new one filtered by the selected manufacturer's text. Load errors are
' written to the log; errors elsewhere are ignored.
Imports System
Imports System.Data
Imports System.Linq
Imports System.Windows.Forms
Imports DataLayer.DL_General

Namespace nspaceLannerix
Public Class frmListadoFabricantes

    Public Sub New()
        InitializeComponent()
        System.Windows.Forms.Application.EnableVisualStyles()
    End Sub

    Private Sub frmListadoFabricantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If the connection check fails, the form stays untranslated and the list stays empty.
        If conexionLanneRix() = False Then
            Exit Sub
        End If

        traducir(Me)

        HelpToolTip.SetToolTip(CloseButton, traducir("Cerrar"))
        Call cargar_lista_fabricantes()
    End Sub

    Private Sub cargar_lista_fabricantes()
        Try
            Dim ds As New DataSet
            Dim dr As DataRow
            ' The adapter is kept in a shared global, so each load replaces it.
            AppGlobals.AppData.gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM 010_TABLA_MAESTRA_FABRICANTES ORDER BY Fabricante ASC", AppGlobals.AppData.gg_cnLanneRix)
            AppGlobals.AppData.gg_ad.Fill(ds, "tabla")

            ManufacturerList.Items.Clear()

            For Each dr In ds.Tables("tabla").Rows
                Dim item As New ListViewItem(CStr(dr("Fabricante")))
                ManufacturerList.Items.Add(item)
            Next dr

            If ManufacturerList.Items.Count > 0 Then
                ' An empty table leaves nothing selected.
                ManufacturerList.Items.Item(0).Selected = True
            End If

        Catch ex As Exception
            escribirFicheroLog("SE HA PRODUCIDO UN ERROR EN: " & ex.TargetSite.Name & vbCrLf & vbCrLf & ex.ToString)
        End Try
    End Sub

    Private Sub lstFabricantes_DoubleClick(sender As Object, e As EventArgs) Handles ManufacturerList.DoubleClick
        Try
            Call seleccionar_fabricante()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub seleccionar_fabricante()
        Try
            Try
                ' ToList copies the open forms, so closing one does not change the collection
                ' being looped over.
                For Each formulario As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                    If Trim(formulario.Name) = Trim("frmListadoPresupuestos") Then
                        formulario.Close()
                    End If
                Next
            Catch ex As Exception

            End Try

            'Buscamos listado de presupuestos con este fabricante
            Dim frmListado As New frmListadoPresupuestos(ManufacturerList.SelectedItems.Item(0).Text)
            ' If nothing is selected, SelectedItems.Item(0) on the line above throws, and the
            ' outer Catch silently skips opening the listing.
            frmListado.Show()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
