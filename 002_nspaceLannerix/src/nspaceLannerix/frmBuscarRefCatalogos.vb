' Filters catalogue references from the database as the user types, and moves the owning catalogue
' window's tree to the chosen result. Each change to the filter box clears the result list and
' runs a LIKE query on the shared catalogue connection. Only rows whose key is present in the
' owner's g_hash_entidades table are listed. g_origen decides whether the owner is cast to
' frmCatalogos or frmCatalogosSimple, so it must match the real owner before a search runs.
' Double-clicking a result, or pressing Enter on it, finds the tree node whose key equals the
' item's Name and selects that node in the owner.
Imports System.Math
Imports System.Data.OleDb

Namespace nspaceLannerix
Public Class frmBuscarRefCatalogos
    ''' <summary>
    ''' Only the exact value "frmCatalogos" picks the frmCatalogos branch, and any other value is
    ''' handled as frmCatalogosSimple.
    ''' </summary>
    Public g_origen As String = "frmCatalogos"

    ''' <summary>
    ''' Escape closes the form. Every branch returns False, so each key, including F5 and Delete,
    ''' still goes through normal key processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        Select Case keyData
            Case Keys.Escape
                Me.Close()
                Return False
            Case Keys.F5
                Return False
            Case Keys.Delete
                Return False

        End Select

        Return False
    End Function
    '#####################################################
    ' [Subrutina]: Ejecuta <certas acciones> al generarse el evento <> sobre
    ' la ventana
    ' Hereda: (nada)
    Private Sub frmBuscarRefCatalogos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This is a shared setting, so it turns off the cross-thread check for every control in
        ' the process, not just this form.
        Control.CheckForIllegalCrossThreadCalls = False

        DataLayer.DL_General.traducir(Me)

        ' The tooltip text is also passed through the translation routine before it is shown.
        HintToolTip.SetToolTip(FilterTextBox, DataLayer.DL_General.traducir("Filtro"))
        FilterTextBox.Focus()
    End Sub
    '#####################################################
    ' [Subrutina]: Ejecuta <certas acciones> al generarse el evento <> sobre
    ' la ventana
    ' Hereda: (nada)
    Private Sub FilterTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FilterTextBox.TextChanged
        If Not FilterTextBox.Text Is Nothing Then
            ' The list is cleared before each query so results from earlier keystrokes don't pile
            ' up, and every keystroke runs a full database query.
            ResultList.Items.Clear()
            Buscar_palabra()
        End If
    End Sub
    '#####################################################
    ' [Subrutina]: Busca las referencias que coinciden con el filtro
    ' Hereda: (nada)
    Private Sub Buscar_palabra()
        Dim dtDataSet As DataSet
        Dim odpAdaptador As OleDb.OleDbDataAdapter


        ' The first option builds a prefix match and the other a contains match. For example, a
        ' filter of " AB " becomes "AB%" or "%AB%" after trimming.
        If RadioButtonOne.Checked = True Then
            Dim cmd As OleDb.OleDbCommand
            cmd = gg_cnCatalogo.CreateCommand
            cmd.Parameters.Add(New OleDb.OleDbParameter("@refer", OleDb.OleDbType.VarChar)).Value = Me.FilterTextBox.Text.Trim & "%"
            cmd.CommandText = "SELECT * FROM Referencias WHERE Referencias.Referencia LIKE @refer"
            odpAdaptador = New OleDb.OleDbDataAdapter(cmd)

        Else
            Dim cmd As OleDb.OleDbCommand
            cmd = gg_cnCatalogo.CreateCommand
            cmd.Parameters.Add(New OleDb.OleDbParameter("@refer", OleDb.OleDbType.VarChar)).Value = "%" & Me.FilterTextBox.Text.Trim & "%"
            cmd.CommandText = "SELECT * FROM Referencias WHERE Referencias.Referencia LIKE @refer"
            odpAdaptador = New OleDb.OleDbDataAdapter(cmd)
        End If

        dtDataSet = New DataSet

        ' The connection is opened only when needed. Because it was opened explicitly, Fill leaves
        ' it open afterwards.
        If gg_cnCatalogo.State <> ConnectionState.Open Then
            gg_cnCatalogo.Open()
        End If
        odpAdaptador.Fill(dtDataSet, "Referencias")


        Dim lv As ListViewItem
        If g_origen = "frmCatalogos" Then

            ' A row is kept only if its key of column 1, column 2 and fecha_caducidad, joined with
            ' commas (for example "X,Y,Z"), exists in the owner's table.
            For Each Dr As DataRow In dtDataSet.Tables("Referencias").Rows
                'Pasaremos el cursor "caja" de fila, por cada fila...
                'y con cada uno de estos podemos tener acceso a las columnas por su nombre de campo.
                If CType(Me.Owner, frmCatalogos).g_hash_entidades.ContainsKey(CStr(Dr.Item(1)) & "," & CStr(Dr.Item(2)) & "," & CStr(Dr.Item("fecha_caducidad"))) Then

                    lv = New ListViewItem
                    ' The stored type number is 1-based, so a value of 1 selects the first image.
                    lv.ImageIndex = CInt(Dr.Item(4)) - 1
                    lv.Text = CStr(Dr.Item(1)) & " " & CStr(Dr.Item(2))
                    ' The Name holds column 1 and Id_Referencia joined by "+". The selection
                    ' handlers use it as the tree node key.
                    lv.Name = CStr(Dr.Item(1)) & "+" & CStr(Dr.Item("Id_Referencia"))
                    ResultList.Items.Add(lv)
                End If
            Next Dr
        Else
            For Each Dr As DataRow In dtDataSet.Tables("Referencias").Rows
                'Pasaremos el cursor "caja" de fila, por cada fila...
                'y con cada uno de estos podemos tener acceso a las columnas por su nombre de campo.
                If CType(Me.Owner, frmCatalogosSimple).g_hash_entidades.ContainsKey(CStr(Dr.Item(1)) & "," & CStr(Dr.Item(2)) & "," & CStr(Dr.Item("fecha_caducidad"))) Then

                    lv = New ListViewItem
                    lv.ImageIndex = CInt(Dr.Item(4)) - 1
                    ' In this branch the text is joined with "+" and the Name uses "," with the
                    ' Nombre column, which differs from the frmCatalogos branch.
                    lv.Text = CStr(Dr.Item(1)) & "+" & CStr(Dr.Item(2))
                    lv.Name = CStr(Dr.Item(1)) & "," & CStr(Dr.Item("Nombre"))
                    ResultList.Items.Add(lv)
                End If
            Next Dr
        End If
    End Sub
    '#####################################################
    ' [Subrutina]: Ejecuta <certas acciones> al generarse el evento <> sobre
    ' la ventana
    ' Hereda: (nada)
    Private Sub ResultList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultList.DoubleClick
        Try
            Dim elemento As TreeNode

            If g_origen = "frmCatalogos" Then
                ' Find searches every tree level and takes the first match. With no selection or
                ' no matching node, the indexing throws, and the Catch below logs it.
                elemento = CType(Me.Owner, frmCatalogos).CategoryTree.Nodes.Find(ResultList.SelectedItems(0).Name, True)(0)
                CType(Me.Owner, frmCatalogos).CategoryTree.SelectedNode = elemento
            Else
                elemento = CType(Me.Owner, frmCatalogosSimple).CategoryTree.Nodes.Find(ResultList.SelectedItems(0).Name, True)(0)
                CType(Me.Owner, frmCatalogosSimple).CategoryTree.SelectedNode = elemento
            End If
        Catch ex As Exception
            ' The log line includes the name of the method that threw the exception, followed by
            ' the full exception text.
            DataLayer.DL_General.escribirFicheroLog("Producido" & " " & ex.TargetSite.Name & " " & "en la ventana" & " " & ex.ToString)
        End Try
    End Sub
    '#####################################################
    ' [Subrutina]: Ejecuta <certas acciones> al generarse el evento <> sobre
    ' la ventana
    ' Hereda: (nada)
    Private Sub ResultList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ResultList.KeyPress
        Try
            If ResultList.Items.Count > 0 Then
                ' Chr(13) is the Enter key, and it performs the same node selection as a
                ' double-click.
                If e.KeyChar = Chr(13) Then
                    Dim elemento As TreeNode
                    If g_origen = "frmCatalogos" Then
                        elemento = CType(Me.Owner, frmCatalogos).CategoryTree.Nodes.Find(ResultList.SelectedItems(0).Name, True)(0)
                        CType(Me.Owner, frmCatalogos).CategoryTree.SelectedNode = elemento
                    Else
                        elemento = CType(Me.Owner, frmCatalogosSimple).CategoryTree.Nodes.Find(ResultList.SelectedItems(0).Name, True)(0)
                        CType(Me.Owner, frmCatalogosSimple).CategoryTree.SelectedNode = elemento
                    End If

                End If

            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Producido" & " " & ex.TargetSite.Name & " " & "en la ventana" & " " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
