Imports nspaceLannerix.AppGlobals.AppData

Namespace nspaceLannerix
Partial Public Class frmOpcionesImpresion
    Inherits Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads _documentId, the first selected list item
    ''' and the form's options. It reassigns the shared gg_ad adapter before every query, and it
    ''' opens gg_cnLanneRix only when that connection is found closed.
    ''' </summary>
    Private Sub ShowAccountDeliveryReport()
        Dim miComando As OleDb.OleDbCommand
        Dim esPromocion As Boolean
        Dim vIndice As Integer
        ' Stays False unless IncludePromotionsCheck is ticked and the count query returns more
        ' than zero. It decides which pair of translated texts goes into the last two header
        ' parameters.
        Dim hayMenuPadre As Boolean = False
        esPromocion = False

        Dim vPromocion As String

        Try

            ' With nothing selected there is no report to build, so the progress bar is hidden and
            ' an informational message is shown before leaving.
            If Me.DeliveriesList.SelectedItems.Count = 0 Then
                Me.PrintProgressBar.Visible = False
                DataLayer.DL_General.Msg(My.Resources.msg_NoHayListados, My.Resources.msg_IR, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, My.Resources.tit_frmImprimir, , True)
                Exit Sub
            End If

            ' The report object is created early so that ApplyReportFonts and SetDataSource can
            ' work on it later. It is disposed only after the viewer dialog closes.
            Dim r_listado = New listadoEntregaCuenta

            PrintWorker.ReportProgress(10)

            Dim ds = New DataSet

            gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_LineasEntregaCuentasCadaMenus_primera & _documentId, gg_cnLanneRix)
            gg_ad.Fill(ds, My.Resources.consultas_carta)

            ' A document with no lines here gives no report, and the method leaves without any
            ' message.
            If ds.Tables("LineasEntregaCuentasCadaMenus").Rows.Count = 0 Then
                Exit Sub
            End If

            'Compruebo si es un menu o una promocion (CMED, ADD)
            Dim ltvPersonalizacion As ItemTag
            ' The Tag must be an ItemTag, or CType throws. Its Id filters the next query, and its
            ' promocion flag chooses between the promotion and dish queries.
            ltvPersonalizacion = CType(Me.DeliveriesList.SelectedItems(0).Tag, ItemTag)
            vIndice = ltvPersonalizacion.Id
            ltvPersonalizacion = CType(Me.DeliveriesList.SelectedItems(0).Tag, ItemTag)
            esPromocion = ltvPersonalizacion.promocion

            Dim ds_bebidas_menu_Platos = New DataSet

            ' Both branches filter on vIndice and add their rows to the same ds. Each branch uses
            ' a different query and stores its rows under a different table name.
            If esPromocion Then

                gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_LineasEntregaCuentasCadaPromociones_primera & _documentId & My.Resources.sql_where_Articulo_In & vIndice, gg_cnLanneRix)
                gg_ad.Fill(ds, My.Resources.carpeta_Padre)

            Else

                gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_LineasEntregaCuentasCadaPlatos_primera & _documentId & My.Resources.sql_where_Comida_In & vIndice, gg_cnLanneRix)
                gg_ad.Fill(ds, My.Resources.sql_Postre)

            End If

            gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_LineasEntregaCuentasTodos_primera & _documentId & My.Resources.sql_Where_Todos, gg_cnLanneRix)
            gg_ad.Fill(ds, My.Resources.sql_TodosMenuPromociones)

            Dim dsCategorias = New DataSet()

            gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_categorias_select_resumido_primera & _documentId & My.Resources.sql_where_categorias, gg_cnLanneRix)
            gg_ad.Fill(dsCategorias, My.Resources.carpeta_Articulo)

            For Each drCategorias As DataRow In dsCategorias.Tables(My.Resources.carpeta_Articulo).Rows
                Dim aux_row = ds.Tables("Todos").NewRow
                aux_row("lpresentacion") = drCategorias("lcategoria")
                aux_row("lentrada") = drCategorias("lentrada")
                aux_row("Pintada") = drCategorias("Pintada")
                aux_row("idPlato") = drCategorias("idPlato")
                aux_row("OrdensAux") = drCategorias("OrdensAux")
                aux_row("idCategoria") = drCategorias("idCategoria")
                ' InsertAt(0) places each heading first, but this position does not decide the
                ' final order; the OrdensAux sort below does.
                ds.Tables(My.Resources.sql_TodosMenuPromociones).Rows.InsertAt(aux_row, 0)
                ' AcceptChanges marks the inserted rows as Unchanged, so the DataSet holds no
                ' pending additions once the table is copied.
                ds.AcceptChanges()
            Next

            ' The view sorts ascending by OrdensAux, and ToTable copies the rows in that order
            ' into a new table with the same name. For example, OrdensAux values 3, 1, 2 come out
            ' as 1, 2, 3. The new table then replaces the unsorted one.
            Dim dataView1 = New DataView(ds.Tables("Todos"))
            dataView1.Sort = "OrdensAux"

            ds.Tables.Remove("Todos")
            ds.Tables.Add(dataView1.ToTable)

            gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_datosEmpresa_primera & ds.Tables("Todos").Rows(0)("idEmpresa"), gg_cnLanneRix)
            gg_ad.Fill(ds, My.Resources.sql_datos)

            ' The configuration query does not depend on the document. Its first row supplies the
            ' names and the price-visibility flag used below.
            gg_ad = New OleDb.OleDbDataAdapter(My.Resources.sql_config_select, gg_cnLanneRix)
            gg_ad.Fill(ds, My.Resources.tabla_Config)

            'Pongo la imagen en el DataSet
            If ds.Tables("Empresa").Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables("Empresa").Rows(0)("imagen")) Then
                Dim bytesLogo() As Byte = CType(ds.Tables("Empresa").Rows(0)("imagen"), Byte())

                If Not bytesLogo Is Nothing Then
                    Dim imagen As Image
                    ' Copying the decoded image into a new Bitmap inside the Using block lets the
                    ' image outlive the MemoryStream. An image made by Image.FromStream needs its
                    ' stream kept open.
                    Using ms As New System.IO.MemoryStream(bytesLogo)
                        imagen = New Bitmap(System.Drawing.Image.FromStream(ms))
                    End Using

                    ' Scales the logo to fit a 250 by 135 box using the form's horizontal DPI. The
                    ' result is then saved as BMP bytes and written back into the row, so the
                    ' report reads the resized image.
                    imagen = DataLayer.DL_General.redimensionarImagenContenedor(imagen, 250, 135, Me.CreateGraphics().DpiX)

                    Dim logo As New Bitmap(imagen, imagen.Size)
                    Dim logoStream As New System.IO.MemoryStream()
                    logo.Save(logoStream, System.Drawing.Imaging.ImageFormat.Bmp)
                    bytesLogo = logoStream.ToArray()

                    ds.Tables("Empresa").Rows(0)("imagen") = bytesLogo
                End If

            End If

            If IncludePromotionsCheck.Checked Then
                ' The connection is opened only if it is closed. A scalar result greater than zero
                ' sets hayMenuPadre.
                If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
                miComando = gg_cnLanneRix.CreateCommand
                miComando.CommandText = My.Resources.sql_LineasCambio_primera & _documentId & My.Resources.sql_lldentrada

                If miComando.ExecuteScalar > 0 Then
                    hayMenuPadre = True
                Else
                    hayMenuPadre = False
                End If
            End If

            ' The viewer form receives the document id. Its title comes from a resource string.
            Dim frm_imprimir As New frmImprimir(_documentId)

            frm_imprimir.Text = My.Resources.sql_LineasEntregaCuentasTodos_primera

            'DATOS PARA EL INFORME
            Dim d_paramFields As New CrystalDecisions.Shared.ParameterFields

            ' Each ParameterField is paired with a ParameterDiscreteValue. The code sets the
            ' field's name, assigns the value, adds the value to CurrentValues and adds the field
            ' to d_paramFields; the viewer receives the whole collection at the end.
            Dim miParamField As New CrystalDecisions.Shared.ParameterField
            Dim dVal As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField1 As New CrystalDecisions.Shared.ParameterField
            Dim dVal1 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField2 As New CrystalDecisions.Shared.ParameterField
            Dim dVal2 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField3 As New CrystalDecisions.Shared.ParameterField
            Dim dVal3 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField112 As New CrystalDecisions.Shared.ParameterField
            Dim dVal112 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField6 As New CrystalDecisions.Shared.ParameterField
            Dim dVal4 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField7 As New CrystalDecisions.Shared.ParameterField
            Dim dVal5 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField8 As New CrystalDecisions.Shared.ParameterField
            Dim dVal8 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField9 As New CrystalDecisions.Shared.ParameterField
            Dim dVal9 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField12 As New CrystalDecisions.Shared.ParameterField
            Dim dVal12 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField20 As New CrystalDecisions.Shared.ParameterField
            Dim dVal20 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField21 As New CrystalDecisions.Shared.ParameterField
            Dim dVal21 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField10 As New CrystalDecisions.Shared.ParameterField
            Dim dVal10 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField13 As New CrystalDecisions.Shared.ParameterField
            Dim dVal13 As New CrystalDecisions.Shared.ParameterDiscreteValue
            Dim miParamField14 As New CrystalDecisions.Shared.ParameterField
            Dim dVal14 As New CrystalDecisions.Shared.ParameterDiscreteValue

            miParamField.ParameterFieldName = My.Resources.Carpeta_lbamodificadores
            miParamField1.ParameterFieldName = My.Resources.sql_LineasEntregaCuentasTodos_primera

            ' Resource defaults are used for any text that the queried tables below do not supply.
            Dim listado As String = My.Resources.carpeta_Categoria
            vPromocion = My.Resources.sql_Promociones
            Dim nombreEmpresa As String = My.Resources.carpeta_Articulo
            Dim nombrePrograma As String = My.Resources.carpeta_Articulo
            Dim nombreAlternativo As String = My.Resources.carpeta_Categoria
            Dim tituloMenu As String = My.Resources.tit_frmImprimir
            Dim orden As String = My.Resources.carpeta_Categoria
            Dim iva As String = My.Resources.tit_Iva
            Dim precio_total As String = My.Resources.Control_txtPrecio
            Dim precio_oferta As String = My.Resources.titulo_Importe
            Dim menu As String = My.Resources.carpeta_Categoria

            ' Without a Config row, the three names keep their defaults and a message is shown,
            ' but the report is still built.
            If ds.Tables("Config").Rows.Count > 0 Then
                nombreEmpresa = ds.Tables("Config").Rows(0)("NombreEmpresa")
                nombrePrograma = ds.Tables("Config").Rows(0)("SloganPrograma")
                nombreAlternativo = ds.Tables("Config").Rows(0)("NombreAlternativo")
            Else
                DataLayer.DL_General.Msg(My.Resources.sql_config_where_Visible, My.Resources.msg_NoHayDatos, DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Informacion, DataLayer.DL_General.tipoMsg.msgGeneral, My.Resources.carpeta_Categoria, , True)
            End If

            If ds.Tables("Datos").Rows.Count > 0 Then
                ' The header title joins the trimmed Restaurante and Titulo values with a resource
                ' separator.
                tituloMenu = CStr(ds.Tables("Datos").Rows(0)("Restaurante")).Trim & My.Resources.sql_PuntoComa & CStr(ds.Tables("Datos").Rows(0)("Titulo")).Trim
            End If

            If ds.Tables("Todos").Rows.Count > 0 Then
                ' Prices are rounded to gg_decimales_importes decimals and passed through
                ' soloEnteros before becoming parameter text.
                iva = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(ds.Tables("Datos").Rows(0)("Precio"), gg_decimales_importes))
                precio_total = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(ds.Tables("Datos").Rows(0)("PrecioTotal"), gg_decimales_importes))
            End If

            If ds.Tables("Empresa").Rows.Count > 0 Then
                ' Takes the rounded company price and the currency text from the first Empresa
                ' row.
                orden = DataLayer.DL_General.soloEnteros(DataLayer.DL_General.redondeo(ds.Tables("Empresa").Rows(0)("precio"), gg_decimales_importes))
                precio_oferta = ds.Tables("Empresa").Rows(0)("moneda")
            End If

            ' Concatenates the names, the title and orden between resource fragments. The result
            ' is run through traducir and becomes the first parameter's value.
            Dim texto As String = My.Resources.carpeta_Categoria & nombreEmpresa & My.Resources.sql_PuntoComa & nombrePrograma & My.Resources.tit_precio & nombreAlternativo & My.Resources.sql_where_Precio & tituloMenu.Trim & My.Resources.sql_PuntoComa & orden & My.Resources.sql_Select
            listado = DataLayer.DL_General.traducir(texto)

            ' ShowDeliveryNotesSummaryCheck chooses the second parameter's text. When checked, it
            ' uses the preciomenopromocion value from Datos with the currency; otherwise it uses
            ' the "Total Linea a Entregar" value from Empresa.
            If ShowDeliveryNotesSummaryCheck.Checked Then
                vPromocion = DataLayer.DL_General.traducir(My.Resources.carpeta_Categoria & ds.Tables("datos").Rows(0)("preciomenopromocion") & My.Resources.tbl_Total & precio_oferta & My.Resources.carpeta_Id)
            Else
                vPromocion = DataLayer.DL_General.traducir(My.Resources.tbl_Total & ds.Tables("Empresa").Rows(0)("Total Linea a Entregar") & My.Resources.carpeta_Id)
            End If

            dVal.Value = listado
            miParamField.CurrentValues.Add(dVal)
            d_paramFields.Add(miParamField)
            dVal1.Value = vPromocion
            miParamField1.CurrentValues.Add(dVal1)
            d_paramFields.Add(miParamField1)

            ' Prices are hidden only when there is no Config row or PrecioMenuPlatoEntrega is
            ' DBNull. Any other stored value, including False or zero, leaves mostrarPrecios True.
            Dim mostrarPrecios = True
            If ds.Tables("Config").Rows.Count = 0 Then
                mostrarPrecios = False
            ElseIf ds.Tables("Config").Rows(0)("PrecioMenuPlatoEntrega") Is DBNull.Value Then
                mostrarPrecios = False
            ElseIf ds.Tables("Config").Rows(0)("PrecioMenuPlatoEntrega") Is Nothing Then
                mostrarPrecios = False
            End If

            miParamField2.ParameterFieldName = My.Resources.carpeta_id

            Dim valor2 As String = mostrarPrecios
            dVal2.Value = valor2

            miParamField2.CurrentValues.Add(dVal2)
            d_paramFields.Add(miParamField2)

            'Para la descripcion/medidas del producto en el listados de detalle menu
            Dim mostrarMedidas As Boolean = True
            ' Only the Checked state shows measures; Unchecked and Indeterminate both give False.
            If SeventhCheckBox.CheckState = CheckState.Checked Then
                mostrarMedidas = True
            Else
                mostrarMedidas = False
            End If

            miParamField3.ParameterFieldName = My.Resources.carpeta_id

            Dim valor3 As String = mostrarMedidas
            dVal3.Value = valor3

            miParamField3.CurrentValues.Add(dVal3)
            d_paramFields.Add(miParamField3)

            Dim mostrarPLU As Boolean = True
            ' Follows the same rule as the measures flag, using EighthCheckBox.
            If EighthCheckBox.CheckState = CheckState.Checked Then
                mostrarPLU = True
            Else
                mostrarPLU = False
            End If

            miParamField112.ParameterFieldName = My.Resources.carpeta_id

            Dim valor112 As String = mostrarPLU
            dVal112.Value = valor112

            miParamField112.CurrentValues.Add(dVal112)
            d_paramFields.Add(miParamField112)

            miParamField6.ParameterFieldName = My.Resources.carpeta_id

            ' orden, the rounded company price, is also sent as its own parameter, next to
            ' precio_total.
            Dim valor4 As String = orden
            dVal4.Value = valor4

            miParamField6.CurrentValues.Add(dVal4)
            d_paramFields.Add(miParamField6)

            miParamField7.ParameterFieldName = My.Resources.carpeta_id

            Dim valor5 As String = precio_total
            dVal5.Value = valor5

            miParamField7.CurrentValues.Add(dVal5)
            d_paramFields.Add(miParamField7)

            miParamField8.ParameterFieldName = My.Resources.sql_DatosListado_selectDistinct
            ' The global gg_soloEnteros is passed to the report as text.
            Dim valor8 As String = gg_soloEnteros

            dVal8.Value = valor8

            miParamField8.CurrentValues.Add(dVal8)
            d_paramFields.Add(miParamField8)

            miParamField9.ParameterFieldName = My.Resources.tabla_Config
            Dim valor9 As String = iva

            dVal9.Value = valor9

            miParamField9.CurrentValues.Add(dVal9)
            d_paramFields.Add(miParamField9)

            miParamField12.ParameterFieldName = My.Resources.tabla_ArticulosModificados

            ' The proposal number is sent trimmed, and it may be empty.
            dVal12.Value = ProposalNumberTextBox.Text.Trim

            miParamField12.CurrentValues.Add(dVal12)
            d_paramFields.Add(miParamField12)

            miParamField20.ParameterFieldName = My.Resources.Carpeta_lbamodificadores

            miParamField21.ParameterFieldName = My.Resources.sql_Select

            ' Both header fields are always added; hayMenuPadre only chooses which pair of
            ' translated texts they carry.
            If hayMenuPadre Then
                dVal20.Value = DataLayer.DL_General.traducir(My.Resources.sql_esaddicional_where_In)
                miParamField20.CurrentValues.Add(dVal20)
                d_paramFields.Add(miParamField20)

                dVal21.Value = DataLayer.DL_General.traducir(My.Resources.tabla_LineasEntrega)
                miParamField21.CurrentValues.Add(dVal21)
                d_paramFields.Add(miParamField21)
            Else
                dVal20.Value = DataLayer.DL_General.traducir(My.Resources.carpeta_vSubTitulo)
                miParamField20.CurrentValues.Add(dVal20)
                d_paramFields.Add(miParamField20)

                dVal21.Value = DataLayer.DL_General.traducir(My.Resources.sql_esaddicional_where_NoIn)
                miParamField21.CurrentValues.Add(dVal21)
                d_paramFields.Add(miParamField21)
            End If

            miParamField10.ParameterFieldName = My.Resources.sql_LineasEntrega

            Dim valor10 = False

            ' A resource prefix is joined to the selected totals symbol. If nothing is selected,
            ' SelectedItem is Nothing and the value is just the prefix.
            dVal10.Value = My.Resources.sql_langttext & TotalsSymbolComboBox.SelectedItem
            miParamField10.CurrentValues.Add(dVal10)
            d_paramFields.Add(miParamField10)

            miParamField13.ParameterFieldName = My.Resources.sql_ArticulosModificadosPosicionar
            ' The global decimal and thousands separators are passed in so the report can format
            ' amounts the same way as the rest of the program.
            Dim valor13 As String = gg_separador_decimal

            dVal13.Value = valor13

            miParamField13.CurrentValues.Add(dVal13)
            d_paramFields.Add(miParamField13)

            miParamField14.ParameterFieldName = My.Resources.sql_langtnombre
            Dim valor14 As String = gg_separador_miles

            dVal14.Value = valor14

            miParamField14.CurrentValues.Add(dVal14)
            d_paramFields.Add(miParamField14)


            ' Fonts are applied before the data is bound. The progress steps 70, 80 and 100 follow
            ' the setup stages.
            ApplyReportFonts(r_listado)
            PrintWorker.ReportProgress(70)

            ' The whole DataSet is bound, so the report sees every table loaded above under the
            ' names set here.
            r_listado.SetDataSource(ds)

            PrintWorker.ReportProgress(80)
            ' Parameters are set on the viewer control rather than on the report object, before
            ' the report source is assigned.
            frm_imprimir.ReportViewer.ParameterFieldInfo = d_paramFields
            frm_imprimir.ReportViewer.ReportSource = r_listado
            frm_imprimir.ReportViewer.EnableToolTips = False
            PrintWorker.ReportProgress(100)

            '*************** LIBERO MEMORIA DE INFORME Y DE DATASET **************
            DataLayer.DL_General.liberaMemoria()
            ' The progress bar is hidden before the modal viewer opens.
            Me.PrintProgressBar.Visible = False

            ' Report texts are translated on the viewer form before it is displayed.
            TranslateReportTexts(frm_imprimir, My.Resources.tit_listadoEntregaCuenta)

            frm_imprimir.g_tipo_Listado = My.Resources.carpeta_Categoria
            ' The viewer keeps a reference to the report object while the dialog is open.
            frm_imprimir.g_listadoEntregaCuenta = r_listado

            ' ShowDialog blocks until the user closes the viewer. The form is then disposed before
            ' the report it displays.
            frm_imprimir.ShowDialog()
            frm_imprimir.Dispose()
            r_listado.Dispose()

            '*************** LIBERO MEMORIA DE INFORME Y DE DATASET **************
            DataLayer.DL_General.liberaMemoria()

        Catch ex As Exception
            ' Errors are never shown to the user. The log entry joins the name of the failing
            ' method from TargetSite with the full exception text.
            DataLayer.DL_General.escribirFicheroLog(My.Resources.log_frmOpcionesImpresion & ex.TargetSite.Name & My.Resources.msg_Punto2Enters & ex.ToString)
        End Try
    End Sub

End Class
End Namespace
