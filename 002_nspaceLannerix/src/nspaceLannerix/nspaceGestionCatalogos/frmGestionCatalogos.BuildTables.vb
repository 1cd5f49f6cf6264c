' Part of the catalog management form. It clears the TABLA_PRECALCULOS table when closing if
' gg_tarifa differs from _pageIndex, and it always releases the "GESTION_CATALOGOS" lock. It also
' shows, hides and drags the info panel, and fills four in-memory two-column tables of translated
' labels and fixed text values. The three Panel7 mouse handlers share drag state and depend on the
' order down, move, up.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports excel = Microsoft.Office.Interop.Excel           ' add a reference to Microsoft Excel 14.0 Object Library from the 'Projects->Add Reference' menu
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports RichTextBoxLinks

Namespace nspaceLannerix.nspaceGestionCatalogos
Partial Public Class frmGestionCatalogos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When gg_tarifa no longer equals _pageIndex, every row of TABLA_PRECALCULOS is deleted; when
    ''' they match, the table is left as it is. The connection is opened only if it is closed, so an
    ''' already open shared connection is reused.
    ''' </summary>
    Private Sub frmGestionCatalogos_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If gg_tarifa <> _pageIndex Then
                If gg_cnLanneRix.State = ConnectionState.Closed Then
                    gg_cnLanneRix.Open()
                End If
                Dim cmd As OleDbCommand = gg_cnLanneRix.CreateCommand()
                cmd.CommandText = "DELETE from " + TABLA_PRECALCULOS
                cmd.ExecuteNonQuery()

            End If

        Catch ex As Exception
            ' Failures are logged with the name of the throwing method and the full exception
            ' text, and are not rethrown, so the form still closes.
            escribirFicheroLog("ERROR -> " + ex.TargetSite.Name + " | " + ex.ToString)
        Finally
            ' In Finally, so an exception while clearing the cache does not stop this unlock.
            desbloquearRegistro("GESTION_CATALOGOS")
        End Try

    End Sub

    ''' <summary>
    ''' Each btnInfo click toggles the info panel; the While True loop with Exit While runs its body
    ''' exactly once.
    ''' </summary>
    Private Sub ShowCenteredPanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfo.Click

        While True


            If Not GetPanelInfo.Visible Then
                GetPanelInfo.BringToFront()
                ' Centres the panel horizontally, 100 pixels from the top: with form width 1000
                ' and panel width 400, X is 500 - 200 = 300. CInt rounds halves to even, so 300.5
                ' becomes 300.
                GetPanelInfo.Location = New Point(CInt(Me.Width / 2 - GetPanelInfo.Width / 2), 100)
                GetPanelInfo.Visible = True
            ElseIf GetPanelInfo.Visible Then
                GetPanelInfo.Visible = False
            End If

            Exit While

        End While

    End Sub


    ''' <summary>
    ''' Has no Handles clause; it only hides the info panel by passing its arguments on to
    ''' HidePanel.
    ''' </summary>
    Private Sub HandleRefresh(sender As System.Object, e As System.EventArgs)

        HidePanel(sender, e)


    End Sub


    ''' <summary>
    ''' Name, DataPropertyName and HeaderText all get the same string, so the column binds to the
    ''' field of that name and can be found by that name among the grid's columns.
    ''' </summary>
    Private Function CreateComboColumn(ByVal dataPropertyName As String) As DataGridViewComboBoxColumn

        Dim comboColumn As New DataGridViewComboBoxColumn()
        comboColumn.DataPropertyName = dataPropertyName
        comboColumn.Name = dataPropertyName
        comboColumn.HeaderText = dataPropertyName
        comboColumn.DropDownWidth() = 50
        comboColumn.Width = 50
        comboColumn.FlatStyle = FlatStyle.Flat
        Return comboColumn
    End Function

    ''' <summary>
    ''' Fills two tables with TIPO and SITUACIÓN columns: ManufacturerTable gets two rows and
    ''' TypeLookupTable gets four, the last two built by prefixing the translated labels. If any
    ''' step throws, the method returns with nothing logged and keeps the rows added so far.
    ''' </summary>
    Private Sub BuildDescriptionTables()

        Dim row, row2 As DataRow

        Dim tablaArmariosText As String = "ARMARIOS"
        Dim tablaImagenesText As String = "IMÁGENES"


        Try

            tablaArmariosText = traducir(tablaArmariosText)
            tablaImagenesText = traducir(tablaImagenesText)

            ' Both tables are created anew on each call, so a second call replaces their rows
            ' instead of adding duplicates.
            ManufacturerTable = New DataTable("TIPOS_IMAGEN")
            ManufacturerTable.Columns.Add(New DataColumn("TIPO"))
            ManufacturerTable.Columns.Add(New DataColumn("SITUACIÓN"))

            TypeLookupTable = New DataTable("IMÁGENES")
            TypeLookupTable.Columns.Add(New DataColumn("TIPO"))
            TypeLookupTable.Columns.Add(New DataColumn("SITUACIÓN"))

            '-----------------------------------------------------------------
            'NOMBRES DE CAMPOS
            '-----------------------------------------------------------------


            row = ManufacturerTable.NewRow
            row("TIPO") = tablaArmariosText
            row("SITUACIÓN") = "ACABADO"
            ManufacturerTable.Rows.Add(row)

            row2 = TypeLookupTable.NewRow
            row2("TIPO") = tablaArmariosText
            row2("SITUACIÓN") = "ARMARIO >>>  "
            TypeLookupTable.Rows.Add(row2)


            row = ManufacturerTable.NewRow
            row("TIPO") = tablaImagenesText
            row("SITUACIÓN") = "TIRADOR"
            ManufacturerTable.Rows.Add(row)

            row2 = TypeLookupTable.NewRow
            row2("TIPO") = tablaImagenesText
            row2("SITUACIÓN") = "FUNCTION_OPCION_IMAGEN"
            TypeLookupTable.Rows.Add(row2)

            row2 = TypeLookupTable.NewRow
            row2("TIPO") = "Tirador " + tablaArmariosText
            row2("SITUACIÓN") = "PLATINO"
            TypeLookupTable.Rows.Add(row2)

            row2 = TypeLookupTable.NewRow
            row2("TIPO") = "Tirador cajonera: " + tablaImagenesText
            row2("SITUACIÓN") = "COBRE"
            TypeLookupTable.Rows.Add(row2)


        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Follows the same pattern with TABLA and NOMBRE columns: CategoryTable gets two rows and
    ''' CategoryLookupTable gets four. The NOMBRE values are stored as plain text and are not
    ''' evaluated here. Exceptions are swallowed and not logged.
    ''' </summary>
    Private Sub BuildCodeTables()

        Dim row, row2 As DataRow

        Dim tablaPreciosText As String = "PRECIOS_TABLA"
        Dim tablaMedidasText As String = "MEDIDAS_TABLA"

        Try

            tablaPreciosText = traducir(tablaPreciosText)
            tablaMedidasText = traducir(tablaMedidasText)


            CategoryTable = New DataTable("NOMBRES")
            CategoryTable.Columns.Add(New DataColumn("TABLA"))
            CategoryTable.Columns.Add(New DataColumn("NOMBRE"))

            CategoryLookupTable = New DataTable("TABLA")
            CategoryLookupTable.Columns.Add(New DataColumn("TABLA"))
            CategoryLookupTable.Columns.Add(New DataColumn("NOMBRE"))

            '-----------------------------------------------------------------
            'NOMBRES DE CAMPOS
            '-----------------------------------------------------------------


            row = CategoryTable.NewRow
            row("TABLA") = tablaPreciosText
            row("NOMBRE") = "P.V.P. / TOTAL PÁGINA"
            CategoryTable.Rows.Add(row)


            row2 = CategoryLookupTable.NewRow
            row2("TABLA") = tablaPreciosText
            row2("NOMBRE") = "IMP_PVPGEN * DEC_CAMBIO"
            CategoryLookupTable.Rows.Add(row2)

            row = CategoryTable.NewRow
            row("TABLA") = tablaMedidasText
            row("NOMBRE") = "MEDIDA"
            CategoryTable.Rows.Add(row)

            row2 = CategoryLookupTable.NewRow
            row2("TABLA") = tablaMedidasText
            row2("NOMBRE") = "( XX x XX x XX )"
            CategoryLookupTable.Rows.Add(row2)

            row2 = CategoryLookupTable.NewRow
            row2("TABLA") = "INCREMENTO: " + tablaPreciosText
            row2("NOMBRE") = "PORCENTAJE_INCREMENTO"
            CategoryLookupTable.Rows.Add(row2)

            row2 = CategoryLookupTable.NewRow
            row2("TABLA") = "MEDIDA: " + tablaMedidasText
            row2("NOMBRE") = "IMP_PVPGEN - DESCUENTO1 - DESCUENTO2 - DESCUENTO3"
            CategoryLookupTable.Rows.Add(row2)

        Catch ex As Exception

        End Try

    End Sub


    Private Sub HidePanel(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCerrarPanel.Click
        GetPanelInfo.Visible = False
    End Sub


    ''' <summary>
    ''' Down sets _isMouseDown, the first move records the start point, and up clears both flags so
    ''' the next drag records a fresh start.
    ''' </summary>
    Private _isMouseDown As Boolean
    Private _isDragging As Boolean
    Private _dragStartX As Integer
    Private _dragStartY As Integer

    Private Sub HandlePanelMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel7.MouseDown

        _isMouseDown = True

    End Sub

    Private Sub HandlePanelMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel7.MouseUp

        _isMouseDown = False
        _isDragging = False

    End Sub


    Private Sub HandlePanelMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel7.MouseMove


        If _isMouseDown = True Then
            If Not _isDragging Then
                _isDragging = True
                _dragStartX = e.X
                _dragStartY = e.Y
            End If
            ' Moves the panel by how far the pointer has travelled from the recorded start, in
            ' Panel7 coordinates: a start of (10,5) and a pointer at (25,8) shift it 15 right and
            ' 3 down.
            GetPanelInfo.Location = New Point((e.X + GetPanelInfo.Location.X) - _dragStartX, (e.Y + GetPanelInfo.Location.Y) - _dragStartY)
        End If


    End Sub

End Class
End Namespace
