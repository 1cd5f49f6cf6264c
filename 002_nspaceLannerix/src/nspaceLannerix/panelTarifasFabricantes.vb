' While column 3 of dgFabricantes is edited in a text box, Enter is noted on KeyDown and the
' matching KeyPress is swallowed, with the flag cleared after each press.
Namespace nspaceLannerix
Public Class panelTarifasFabricantes
    ''' <summary>
    ''' Shared by ComprobarForma and SoloForma; it lives for one KeyDown/KeyPress pair.
    ''' </summary>
    Dim enterPulsado As Boolean = False
    Private Sub dgFabricantes_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgFabricantes.EditingControlShowing

        Dim Editor As TextBox = TryCast(e.Control, TextBox)
        If Editor IsNot Nothing Then
            ' The editor may be reused across cells, so handlers are detached first to avoid
            ' duplicates and to leave other columns untouched.
            RemoveHandler Editor.KeyDown, AddressOf ComprobarForma
            RemoveHandler Editor.KeyPress, AddressOf SoloForma
        End If

        If dgFabricantes.CurrentCell.ColumnIndex = 3 And e.Control IsNot Nothing Then

            Dim txtEdicion As TextBox = CType(e.Control, TextBox)
            AddHandler txtEdicion.KeyDown, AddressOf ComprobarForma
            AddHandler txtEdicion.KeyPress, AddressOf SoloForma
        End If

    End Sub


    Private Sub ComprobarForma(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Enter Then enterPulsado = True

    End Sub


    Private Sub SoloForma(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Only a press following Enter is marked handled.
        e.Handled = enterPulsado
        enterPulsado = False

    End Sub

    ' The names frmGestionCatalogos gives this panel's grid and title.
    Friend Function ManufacturerGrid() As DataGridView
        Return dgFabricantes
    End Function
    Friend ReadOnly Property CaptionLabel() As Label
        Get
            Return Label1
        End Get
    End Property
End Class
End Namespace
