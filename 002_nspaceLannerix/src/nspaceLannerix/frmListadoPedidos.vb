Imports App.Text
Imports DataLayer.DL_General

Namespace nspaceLannerix
Public Class frmListadoPedidos
    Private frm As Lannerix.Lannerix         'Formulario que llama a frmListado (frmLannerix)
    ''' <summary>
    ''' Constructor del formulario frmListadoPedidos
    ''' </summary>
    ''' <param name="frm" />
    ''' <remarks></remarks>
    Public Sub New(ByVal frm As Lannerix.Lannerix)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.frm = frm

    End Sub

    ''' <summary>
    ''' Estamos haciendo un override del procesamiento de teclas
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' No value is returned, so the result is False and every key, Escape included, still goes
        ' through normal processing.
        Select Case keyData
            Case Keys.Escape
                Me.Close()
        End Select
    End Function

    ''' <summary>
    ''' Executa un càrrega amb el frmListadoPedidos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmListadoPedidos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        traducir(Me)
    End Sub


    ''' <summary>
    ''' Cuando se producen cambios en los radBuscar se necesita cargar la lista de pedidos en funció de eso
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rbtBuscar_CheckedChanged(sender As Object, e As EventArgs) Handles AllRadio.CheckedChanged, _
        ClosedRadio.CheckedChanged, SentRadio.CheckedChanged
        Try

            ' The handlers are detached while the list reloads so that no CheckedChanged raised
            ' meanwhile re-enters this method. Reattaching them relies on cargarPedidosFabrica
            ' catching its own errors.
            RemoveHandler AllRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged
            RemoveHandler ClosedRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged
            RemoveHandler SentRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged

            If Me.ClosedRadio.Checked Then
                cargarPedidosFabrica("CERRADOS")
            ElseIf Me.SentRadio.Checked Then
                cargarPedidosFabrica("ENVIADOS")
            ElseIf Me.AllRadio.Checked Then
                cargarPedidosFabrica("TODOS")
            End If

            AddHandler AllRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged
            AddHandler ClosedRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged
            AddHandler SentRadio.CheckedChanged, AddressOf rbtBuscar_CheckedChanged

        Catch ex As Exception
            escribirFicheroLog("Función: " & ex.TargetSite.Name & System.Environment.NewLine & "frmListadoPedidos > radBuscar_CheckedChanged << Error:" & System.Environment.NewLine & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Llena listPedidos, en función de "OPCION"
    ''' </summary>
    ''' <param name="opcion">OPCION = TODOS, Recuperamos todos los registros
    ''' OPCION = CERRADOS, Recuperamos los pedidos cuando el presupuesto asociado esté con estado CERRADO
    ''' OPCION = ENVIADOS, Recuperamos los pedidos con el campo enviado checkeado en el formularioPedidos </param>
    ''' <remarks></remarks>
    Public Sub cargarPedidosFabrica(Optional ByVal opcion As String = "TODOS")
        Try
            Dim dsPedidos = New DataSet
            Dim columnaPresupuesto As String = System.String.Empty
            ' Según el valor de opcion establecemos la consulta y la columna del presupuesto
            Select Case opcion
                Case "TODOS"
                    ' The shared adapter is replaced on every reload, whichever filter is chosen.
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter("SELECT * FROM pedidos", SharedState.gg_cnLanneRix)
                    columnaPresupuesto = "Num_Pre"
                Case "ENVIADOS"
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter("SELECT pedidos.* FROM pedidos WHERE enviado=True", SharedState.gg_cnLanneRix)
                    columnaPresupuesto = "Num_Pre"
                Case "CERRADOS"
                    SharedState.gg_ad = New OleDb.OleDbDataAdapter("SELECT pedidos.* FROM pedidos INNER JOIN Presupuesto ON Presupuesto.El__ID = pedidos.IDpres where Presupuesto.Estado = 'CERRADO'", SharedState.gg_cnLanneRix)
                    ' "Num_pre" differs only in case from the other branches; DataRow column
                    ' lookup ignores case, so it reads the same column.
                    columnaPresupuesto = "Num_pre"
            End Select

            SharedState.gg_ad.Fill(dsPedidos, "Pedidos")

            ' Clearing happens only after Fill succeeds, so a failed query leaves the previous
            ' rows on screen.
            Me.OrdersList.Items.Clear()
            For Each elem As DataRow In dsPedidos.Tables("Pedidos").Rows
                ' Columns are filled by position: item text goes under IdColumn, then IDpres,
                ' Nom_pre, ref_ped, res_ped, observ_ped and fec_ped. With Sorting Ascending, rows
                ' are ordered by this text compared as a string.
                Dim lvwI As New ListViewItem(CStr(elem(columnaPresupuesto)))
                'SubItem IDpres
                If elem("IDpres") Is DBNull.Value Then
                    lvwI.SubItems.Add("")
                Else
                    lvwI.SubItems.Add(CStr(elem.Item("IDPres")))
                End If
                'SubItem Nom_pre
                If elem("Nom_pre") Is DBNull.Value Then
                    ' A null name, responsible or date is shown as "Nombre". Other null fields are
                    ' shown as "".
                    lvwI.SubItems.Add("Nombre")
                Else
                    lvwI.SubItems.Add(CStr(elem("Nom_pre")))
                End If
                'SubItem ref_ped
                If elem("ref_ped") Is DBNull.Value Then
                    lvwI.SubItems.Add("")
                Else
                    lvwI.SubItems.Add(CStr(elem.Item("ref_ped")))
                End If
                'SubItem res_ped
                If elem("res_ped") Is DBNull.Value Then
                    lvwI.SubItems.Add("Nombre")
                Else
                    lvwI.SubItems.Add(CStr(elem("res_ped")))
                End If
                'SubItem Descripcion
                If elem("observ_ped") Is DBNull.Value Then
                    lvwI.SubItems.Add("")
                Else
                    lvwI.SubItems.Add(CStr(elem.Item("observ_ped")))
                End If
                'SubItems Fecha de Creacion
                If elem("fec_ped") Is DBNull.Value Then
                    lvwI.SubItems.Add("Nombre")
                Else
                    lvwI.SubItems.Add(CStr(elem("fec_ped")))
                End If
                Me.OrdersList.Items.Add(lvwI)
            Next
        Catch ex As Exception
            escribirFicheroLog("Función: " & ex.TargetSite.Name & System.Environment.NewLine & "Módulo: frmListadoPedidos Función cargarPedidosFabrica << Error:" & System.Environment.NewLine & ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Al hacer doble clic sobre un pedido abrimos su presupuesto.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstPedidosFabrica_DoubleClick(sender As Object, e As EventArgs) Handles OrdersList.DoubleClick
        abrirPresupuesto()
    End Sub


    ''' <summary>
    ''' Abre el presupuesto asociado al pedido seleccionado.
    ''' Si no hay formulario llamante se abre una nueva ventana Lannerix con el presupuesto;
    ''' si lo hay, se carga el presupuesto en él y se cierra esta lista.
    '''  </summary>
    ''' <remarks></remarks>
    Private Sub abrirPresupuesto()
        Dim idPresupuesto As Integer = 0
        Try
            If Me.OrdersList.SelectedItems.Count > 0 Then
                ' SubItems(1) holds IDpres, in the hidden PreIdColumn. This index depends on the
                ' order of the SubItems.Add calls in cargarPedidosFabrica.
                idPresupuesto = CInt(Me.OrdersList.SelectedItems.Item(0).SubItems(1).Text)
            Else
                Exit Sub
            End If

            ' With no calling window, the budget opens in a new modal Lannerix window with its
            ' buttons adjusted.
            If frm Is Nothing Then
                'Inicializamos la variables de clase Lannerix 
                frm = New Lannerix.Lannerix(idPresupuesto)
                Try
                'Escondemos la rutina de descarga de serv. de imágenes
                frm.btnImportarImagenes.Hide()
                'Ajustamos el botón aceptar
                frm.btnAceptar.Width = 230
                frm.btnAceptar.Image = My.Resources.btnCerrar
                frm.btnAceptar.Location = New Point(770, 672)
                'Y simulamos que venimos de frmLannerix para los cambios tipo pasar a proveedor 
                frm.LoadBudget(idPresupuesto, "Lannerix")
                frm.LoadBudget(idPresupuesto, False, Nothing, True, True)
                frm.ShowDialog()
                Finally
                    ' The reference is dropped so that the next double-click builds a fresh window.
                    frm.Dispose()
                    frm = Nothing
                End Try
            Else
                ' With a calling window, the shared budget id is set before the budget is loaded
                ' into that window.
                Lannerix.Lannerix.g_id_presupuesto = idPresupuesto
                frm.LoadBudget(idPresupuesto, "Lannerix")
                frm.LoadBudget(idPresupuesto, False, Nothing, True, True)
                ' The list closes only after the budget has been loaded into the calling window.
                Me.Close()
            End If
        Catch ex As Exception
            escribirFicheroLog("Función: " & ex.TargetSite.Name & _
                               System.Environment.NewLine & _
                               "frmListadoPedidos > abrirPresupuesto << Error:" & _
                               System.Environment.NewLine & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
