' Builds the grid of finish options for one finish entity when an entity panel is clicked. The
' catalog's database file is found from the global element or group selection, and the shared
' catalog connection is pointed at it. That entity's rows are read from tb_acabado_entidad, and
' each row becomes a PanelAcabado with an image and a label. Click and double-click on each panel
' go to ApplyFinishSelection and HidePanel. FinishesPanel.Tag keeps the entity panel that
' triggered the load, so later handlers know which entity the choice belongs to.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbDataReader
Imports System.IO
Imports System.Object

Imports crystaldecisions.shared
Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data.Common

Imports DataLayer.DL_General
Imports DataLayer.FuncionesGlobales
Imports DataLayer.DL_UtilBBDD
Imports DataLayer.DL_Libreria
Imports DataLayer.DL_facturasReparto

Imports System.Security.Cryptography
Imports ICSharpCode.SharpZipLib.GZip

Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports DataLayer

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
#Region "Declaración de funciones."


#Region "Carga datos."

    Private Sub LoadPanels(sender As Object, e As System.EventArgs)
        Dim indice As Integer = 0
        Dim nombre_catalogo As String = ""
        Dim boConsultaConCodificacionTextos As Boolean = False

        Try
            If gg_ldElementos IsNot Nothing Then
                ' The catalog name is manufacturer code plus catalog code, taken from the element
                ' selection first and from the group selection otherwise. If both are Nothing it
                ' stays empty, and the file pattern below then matches every .mdb file.
                nombre_catalogo = gg_ldElementos.codigo_fabricante & "_" & gg_ldElementos.codigo_catalogo
            Else
                If gg_ldGrupos IsNot Nothing Then
                    nombre_catalogo = gg_ldGrupos.codigo_fabricante & "_" & gg_ldGrupos.codigo_catalogo
                End If
            End If

            Dim diInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            Dim tipo As System.IO.FileInfo() = diInfo.GetFiles(nombre_catalogo.Trim.ToLower & "*.mdb")
            ' FicherosDelCatalogo narrows the matches only when a catalog name exists.
            If nombre_catalogo.Trim.Length > 0 Then tipo = FicherosDelCatalogo(tipo, nombre_catalogo.Trim)
            Dim ficheroSeparado As String() = Nothing
            Dim rutaCatalogoSeparado As String = "mvp"

            ' comprobar que exiten ficheros de tipo base de datos en la ruta de carga de los catálogos. 
            If tipo.Length = 0 Then : Exit Sub : End If

            ' Only names with exactly three underscore-separated parts are used, and the last such
            ' file wins. For example "fab_cat_1.mdb" splits into "fab", "cat" and "1.mdb" and is
            ' rebuilt as "fab_cat_1.mdb", extension included.
            For Each fi As FileInfo In tipo
                ficheroSeparado = fi.Name.Split("_"c)
                If ficheroSeparado.Length = 3 Then
                    rutaCatalogoSeparado = ficheroSeparado(0).Trim & "_" & ficheroSeparado(1).Trim & "_" & ficheroSeparado(2).Trim
                End If
            Next

            ' When no file qualified, the sentinel "mvp" remains and the existing gg_cnCatalogo is
            ' reused unchanged.
            If rutaCatalogoSeparado <> "mvp" Then
                gg_cnCatalogo = Conexion(rutaCatalogoSeparado, False)
            End If

            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

            ' Catalogs whose tb_acabado_entidad has the valor_texto_codificado column get their
            ' labels from valor_texto_codificado or valor_texto; other catalogs use valor_literal.
            Dim boComprobar_columnas As Boolean = comprobarColumnasBBDD(gg_cnCatalogo, "tb_acabado_entidad", "valor_texto_codificado")

            If boComprobar_columnas Then boConsultaConCodificacionTextos = True Else boConsultaConCodificacionTextos = False
            ' The old panels are copied out before Clear, so they can be disposed without changing
            ' the collection during the loop. An empty collection gives a zero-length array.
            Dim panelesViejos(Me.FinishesPanel.Controls.Count - 1) As Control
            Me.FinishesPanel.Controls.CopyTo(panelesViejos, 0)
            Me.FinishesPanel.Controls.Clear()
            ' The bitmaps are not disposed: a chosen finish's bitmap is also shown by its entity panel.
            For Each panelViejo As Control In panelesViejos
                panelViejo.Dispose()
            Next
            Me.FinishesPanel.Refresh()
            ' The popup is centred horizontally at one third of the form height. For example, an
            ' 800x600 form and a 300-wide panel give the point (250, 200).
            Me.AllFinishesPanel.Location = New System.Drawing.Point((Me.Size.Width / 2) - (Me.AllFinishesPanel.Size.Width / 2), Me.Size.Height / 3)
            Me.AllFinishesPanel.Visible = True
            'variables locales
            Dim panelAnterior As panelAcabadoEntidad = CType(CType(sender, Control).Parent, panelAcabadoEntidad)
            Dim idAcabado As Integer = panelAnterior.m_ide_acabado

            Dim da As New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM tb_acabado_entidad " & _
                                                             "WHERE ide_acabado = " & idAcabado & _
                                                             " ORDER BY ide_opcion ASC", gg_cnCatalogo)

            Dim ds As New System.Data.DataSet
            da.Fill(ds, "tb_acabado_entidad")


            For Each row As DataRow In ds.Tables("tb_acabado_entidad").Rows()
                'Creamos un Panel con cada Color
                Dim panelFabricante As PanelAcabado
                panelFabricante = New PanelAcabado()
                ' The name joins the entity panel's index with the row position, for example 2 and
                ' 5 give "25".
                panelFabricante.Name = panelAnterior.m_indice & "" & indice

                Dim img As Byte() = CType(row("img_acabado_comprimida"), Byte())

                ' Descomprimimos la imagen.
                img = descomprimir(img)

                ' When descomprimir returns Nothing, the uncompressed img_acabado column is used
                ' instead.
                If img Is Nothing Then
                    img = CType(row("img_acabado"), Byte())
                End If

                '// creas stream de memoria y lo asignas al binario de la linea
                Dim Ms As New MemoryStream(img)
                '// asignas el binario a una variable Bitmap
                Dim mPicture As Bitmap = New Bitmap(Ms)

                ' indice gives the display order, because rows come sorted by ide_opcion. posicion
                ' is the catalog's own option position.
                panelFabricante.m_ide_opcion = row("ide_opcion")
                panelFabricante.m_posicion = indice
                panelFabricante.m_posicion_opcion = row("posicion")

                panelFabricante.PictureBox1.Image = mPicture

                If boConsultaConCodificacionTextos Then
                    If row("valor_texto_codificado").ToString().Trim.Length > 0 Then
                        panelFabricante.lblTextoAcabado.Text = row("valor_texto_codificado").ToString()
                    Else
                        panelFabricante.lblTextoAcabado.Text = row("valor_texto").ToString()
                    End If
                Else
                    panelFabricante.lblTextoAcabado.Text = row("valor_literal").ToString()
                End If

                ' The panel and both of its children are wired, so a click anywhere on the tile
                ' selects and a double-click hides.
                AddHandler panelFabricante.Click, AddressOf ApplyFinishSelection
                AddHandler panelFabricante.PictureBox1.Click, AddressOf ApplyFinishSelection
                AddHandler panelFabricante.lblTextoAcabado.Click, AddressOf ApplyFinishSelection

                AddHandler panelFabricante.DoubleClick, AddressOf HidePanel
                AddHandler panelFabricante.PictureBox1.DoubleClick, AddressOf HidePanel
                AddHandler panelFabricante.lblTextoAcabado.DoubleClick, AddressOf HidePanel

                ' The option that the entity currently holds is highlighted with a grey background
                ' and a border.
                If panelFabricante.m_ide_opcion = panelAnterior.m_ide_opcion Then
                    panelFabricante.BackColor = Color.DarkGray
                    panelFabricante.BorderStyle = BorderStyle.FixedSingle
                    panelFabricante.Refresh()
                End If

                Me.FinishesPanel.Controls.Add(panelFabricante)

                indice = indice + 1
            Next


            FinishesPanel.Tag = panelAnterior
        Catch ex As Exception
            ' Any failure, including a missing column or bad image data, is only logged, and the
            ' panels built before the failure stay visible.
            escribirFicheroLog("cargarListadoAcabadosEntidad" & ex.TargetSite.Name & "-" & ex.ToString)
        End Try
    End Sub

#End Region

#End Region

End Class
End Namespace
