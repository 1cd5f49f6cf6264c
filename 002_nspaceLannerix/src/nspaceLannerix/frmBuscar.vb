' Shows a pick list of comerciales, poblaciones, prescriptores or clientes, chosen by the shared
' value gg_busca_por, and hands the picked record back through shared globals. The caller must set
' gg_busca_por and, if it wants a filter, gg_busca_nombre before showing the form. The load
' handler queries the matching table over gg_cnLanneRix and fills lstListado. Double-click or
' Enter writes the chosen name and id back into the globals, and Escape writes -1 instead. The
' caller reads those globals after the form closes.
Imports System.Data
Imports System.Data.OleDb
Imports nspaceLannerix.AppGlobals.AppData
Namespace nspaceLannerix
''' <summary>
''' Works only through module-level globals, so opening two instances at once would let them
''' overwrite each other's gg_busca_por, gg_ad and result fields.
''' </summary>
Public Class frmBuscar

    ''' <summary>
    ''' Each branch runs the same steps for a different table: translate captions, build the query,
    ''' fill a DataSet, then copy each row into the ListView.
    ''' </summary>
    Private Sub frmBuscar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            'Traducir el formulario
            DataLayer.DL_General.traducir(Me)

            ' If gg_busca_por matches none of the four literals, nothing is queried and the list
            ' stays empty, so Enter and double-click do nothing.
            Select Case gg_busca_por
                Case "comercial"
                    Me.Text = DataLayer.DL_General.traducir("Lannerix: Buscar Comerciales")
                    Me.lblTexto.Text = DataLayer.DL_General.traducir("Indique el comercial a buscar:")

                    Dim sSQL As String = "SELECT id_comercial,nombre FROM t_comerciales"
                    ' With an empty gg_busca_nombre the WHERE clause is left out and every row
                    ' comes back ordered by name.
                    If gg_busca_nombre <> "" Then
                        sSQL = sSQL & " WHERE nombre like ?"
                    End If
                    sSQL = sSQL & " ORDER BY nombre"

                    gg_ad = New OleDb.OleDbDataAdapter(sSQL, gg_cnLanneRix)
                    ' OleDb binds parameters by position to the ? placeholder, so the name
                    ' "@nombre" has no effect; the appended % makes it a prefix match, e.g. "Mar"
                    ' becomes "Mar%" and matches "Martinez" but not "Omar".
                    If gg_busca_nombre <> "" Then gg_ad.SelectCommand.Parameters.AddWithValue("@nombre", gg_busca_nombre & "%")
                    Dim ds As New DataSet

                    ' Fill opens and closes gg_cnLanneRix itself if it is closed; a failure here
                    ' jumps to the Catch and leaves the list empty.
                    gg_ad.Fill(ds, "t_comerciales")

                    'Traducir el Listview
                    Me.lstListado.Columns(0).Text = DataLayer.DL_General.traducir("Código")
                    Me.lstListado.Columns(1).Text = DataLayer.DL_General.traducir("Nombre")

                    For Each dr As DataRow In ds.Tables("t_comerciales").Rows
                        Dim lvi As New ListViewItem
                        ' The id goes into Tag so the selection handlers can return it without
                        ' reparsing the displayed text.
                        lvi.Tag = dr("id_comercial")
                        lvi.Text = dr("id_comercial")
                        ' The name becomes SubItems(1), which the selection handlers read back as
                        ' gg_busca_nombre.
                        lvi.SubItems.Add(dr("nombre"))

                        Me.lstListado.Items.Add(lvi)

                    Next
                    Me.lstListado.Focus()
                    'Selecciona el primer elemento si hay alguno
                    If Me.lstListado.Items.Count > 0 Then Me.lstListado.Items(0).Selected = True

                ' Same flow as the comercial branch, against t_poblaciones.
                Case "poblacion"
                    Me.Text = DataLayer.DL_General.traducir("Lannerix: Buscar Poblaciones")
                    Me.lblTexto.Text = DataLayer.DL_General.traducir("Indique la poblacion a buscar:")
                    Dim sSQL As String = "SELECT id_poblacion,nombre FROM t_poblaciones"
                    If gg_busca_nombre <> "" Then
                        sSQL = sSQL & " WHERE nombre like ?"
                    End If
                    sSQL = sSQL & " ORDER BY nombre"

                    gg_ad = New OleDb.OleDbDataAdapter(sSQL, gg_cnLanneRix)
                    If gg_busca_nombre <> "" Then gg_ad.SelectCommand.Parameters.AddWithValue("@nombre", gg_busca_nombre & "%")
                    Dim ds As New DataSet
                    gg_ad.Fill(ds, "t_poblaciones")

                    'Traducir el Listview
                    Me.lstListado.Columns(0).Text = DataLayer.DL_General.traducir("Código")
                    Me.lstListado.Columns(1).Text = DataLayer.DL_General.traducir("Nombre")

                    For Each dr As DataRow In ds.Tables("t_poblaciones").Rows
                        Dim lvi As New ListViewItem
                        lvi.Tag = dr("id_poblacion")
                        lvi.Text = dr("id_poblacion")
                        lvi.SubItems.Add(dr("nombre"))

                        Me.lstListado.Items.Add(lvi)

                    Next
                    Me.lstListado.Focus()
                    'Selecciona el primer elemento si hay alguno
                    If Me.lstListado.Items.Count > 0 Then Me.lstListado.Items(0).Selected = True

                ' Same flow, against t_prescriptores.
                Case "prescriptor"
                    Me.Text = DataLayer.DL_General.traducir("Lannerix: Buscar Prescriptores")
                    Me.lblTexto.Text = DataLayer.DL_General.traducir("Indique el prescriptor a buscar:")


                    Dim sSQL As String = "SELECT id_prescriptor,nombre FROM t_prescriptores"
                    If gg_busca_nombre <> "" Then
                        sSQL = sSQL & " WHERE nombre like ?"
                    End If
                    sSQL = sSQL & " ORDER BY nombre"

                    gg_ad = New OleDb.OleDbDataAdapter(sSQL, gg_cnLanneRix)
                    If gg_busca_nombre <> "" Then gg_ad.SelectCommand.Parameters.AddWithValue("@nombre", gg_busca_nombre & "%")
                    Dim ds As New DataSet
                    gg_ad.Fill(ds, "t_prescriptores")

                    'Traducir el Listview
                    Me.lstListado.Columns(0).Text = DataLayer.DL_General.traducir("Código")
                    Me.lstListado.Columns(1).Text = DataLayer.DL_General.traducir("Nombre")

                    For Each dr As DataRow In ds.Tables("t_prescriptores").Rows
                        Dim lvi As New ListViewItem


                        lvi.Tag = dr("id_prescriptor")
                        lvi.Text = dr("id_prescriptor")
                        lvi.SubItems.Add(dr("nombre"))

                        Me.lstListado.Items.Add(lvi)

                    Next
                    Me.lstListado.Focus()
                    'Selecciona el primer elemento si hay alguno
                    If Me.lstListado.Items.Count > 0 Then Me.lstListado.Items(0).Selected = True

                ' Same flow, against t_clientes.
                Case "cliente"
                    Me.Text = DataLayer.DL_General.traducir("Lannerix: Buscar Clientes")
                    Me.lblTexto.Text = DataLayer.DL_General.traducir("Indique el cliente a buscar:")

                    Dim sSQL As String = "SELECT id_cliente,nombre FROM t_clientes"
                    If gg_busca_nombre <> "" Then
                        sSQL = sSQL & " WHERE nombre like ?"
                    End If
                    sSQL = sSQL & " ORDER BY nombre"

                    gg_ad = New OleDb.OleDbDataAdapter(sSQL, gg_cnLanneRix)
                    If gg_busca_nombre <> "" Then gg_ad.SelectCommand.Parameters.AddWithValue("@nombre", gg_busca_nombre & "%")
                    Dim ds As New DataSet
                    gg_ad.Fill(ds, "t_clientes")

                    'Traducir el Listview
                    Me.lstListado.Columns(0).Text = DataLayer.DL_General.traducir("Código")
                    Me.lstListado.Columns(1).Text = DataLayer.DL_General.traducir("Nombre")

                    For Each dr As DataRow In ds.Tables("t_clientes").Rows
                        Dim lvi As New ListViewItem
                        lvi.Tag = dr("id_cliente")
                        lvi.Text = dr("id_cliente")
                        lvi.SubItems.Add(dr("nombre"))

                        Me.lstListado.Items.Add(lvi)

                    Next
                    Me.lstListado.Focus()
                    'Selecciona el primer elemento si hay alguno
                    If Me.lstListado.Items.Count > 0 Then Me.lstListado.Items(0).Selected = True
            End Select


        Catch ex As Exception
            ' Errors are only logged, so the form still opens, possibly with an empty or partly
            ' filled list.
            DataLayer.DL_General.escribirFicheroLog("frmBuscar - frmBuscar" + ex.TargetSite.Name + " - " + ex.ToString)
        End Try

    End Sub
    Private Sub frmBuscar_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Any error while clearing is swallowed, so closing never raises.
            Me.lstListado.Items.Clear()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Accepts the selected row on double-click; the same logic is repeated in the Enter branch of
    ''' the KeyDown handler.
    ''' </summary>
    Private Sub lstListado_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstListado.DoubleClick

        Try
            If Me.lstListado.SelectedIndices.Count > 0 Then
                'Recordar el seleccionado
                gg_busca_nombre = Me.lstListado.SelectedItems(0).SubItems(1).Text
                ' poblacion and cliente both report through gg_id_cliente, and prescriptor and
                ' comercial both report through gg_id_comercial, so the caller must read the field
                ' that matches the gg_busca_por it set.
                If gg_busca_por = "poblacion" Or gg_busca_por = "cliente" Then
                    gg_id_cliente = Me.lstListado.SelectedItems(0).Tag
                ElseIf gg_busca_por = "prescriptor" Or gg_busca_por = "comercial" Then
                    gg_id_comercial = Me.lstListado.SelectedItems(0).Tag
                End If
                ' Closing triggers frmBuscar_Closed, which clears the list.
                Me.Close()
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("frmBuscar - frmBuscar" + ex.TargetSite.Name + " - " + ex.ToString)
        End Try

    End Sub
    Private Sub lstListado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstListado.KeyDown

        Try
            ' With nothing selected, Enter leaves the globals unchanged and the form stays open.
            If e.KeyCode = Keys.Enter Then

                If Me.lstListado.SelectedIndices.Count > 0 Then
                    'Recordar el seleccionado
                    gg_busca_nombre = Me.lstListado.SelectedItems(0).SubItems(1).Text
                    If gg_busca_por = "poblacion" Or gg_busca_por = "cliente" Then
                        gg_id_cliente = Me.lstListado.SelectedItems(0).Tag
                    ElseIf gg_busca_por = "prescriptor" Or gg_busca_por = "comercial" Then
                        gg_id_comercial = Me.lstListado.SelectedItems(0).Tag
                    End If
                    Me.Close()
                End If

            End If
            ' Escape closes the form without choosing anything; it sets the id to -1 as a "nothing
            ' chosen" marker but leaves gg_busca_nombre at its incoming filter value.
            If e.KeyCode = Keys.Escape Then

                ' For an unknown gg_busca_por neither id is reset, so the caller keeps whatever id
                ' was there before.
                If gg_busca_por = "poblacion" Or gg_busca_por = "cliente" Then
                    gg_id_cliente = -1
                ElseIf gg_busca_por = "prescriptor" Or gg_busca_por = "comercial" Then
                    gg_id_comercial = -1
                End If
                Me.Close()

            End If

        Catch ex As Exception
            ' A failure here is logged and the form stays open.
            DataLayer.DL_General.escribirFicheroLog("frmBuscar - frmBuscar" + ex.TargetSite.Name + " - " + ex.ToString)

        End Try
    End Sub
End Class
End Namespace
