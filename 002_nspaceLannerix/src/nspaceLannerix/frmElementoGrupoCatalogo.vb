Imports App.Text

Namespace nspaceLannerix

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmElementoGrupoCatalogo
    Inherits System.Windows.Forms.Form

    Public g_id_Presupuesto As Integer
    ''' <summary>
    ''' Of these public fields, cargarElementoGrupo reads only g_codigo_fabricante,
    ''' g_codigo_catalogo, g_ref and g_tipo, so those four must be set before the form's Load event
    ''' fires; g_tipo is also rewritten there when it holds one of the two mapped text types.
    ''' </summary>
    Public g_fabricante_catalogo As String, g_codigo_fabricante As String, g_codigo_catalogo As String, g_ref As String, g_tipo As String, g_res As String, g_alto As String, g_largo As String, g_fondo As String, g_origalto As String, g_origlargo As String, g_origfondo As String, g_sim_x As String, g_sim_z As String
    Public g_style As Object, g_opcion As String, g_control As Object, g_cortes As String, g_posiciones As String
    Public g_bloquear_añadir As Boolean, g_id_grupo As Integer, g_id_Elemento As Integer

    Public g_catalogoDLS As String = "" 'Nombre del fichero dls sin la ruta

    ''' <summary>
    ''' Set during the load from whether the TIPOS table has a precio column; it starts False and
    ''' keeps its last value when the load exits before that check.
    ''' </summary>
    Private _hasExtraColumns As Boolean = False 'para recordar si el fichero catalogo es de precio fabricante
    Private _isLoaded As Boolean = False
    ''' <summary>
    ''' Starts True and is replaced by getEsDecodata during the load, then passed to
    ''' getLibreriaExterna.
    ''' </summary>
    Private _isDecodata As Boolean = True
    Private _externalLibrary As String
    Private _generalLibrary As String

    ''' <summary>
    ''' A new DataSet is built on each load, holding TIPOS and DICCIONARIO, plus GRUPOS only when
    ''' the catalog has that table.
    ''' </summary>
    Private CatalogData As DataSet
    ''' <summary>
    ''' Replaced for each query during the load, so only the adapter of the last query run stays in
    ''' this field.
    ''' </summary>
    Private _catalogAdapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Filled from the largest id in Diccionario, or "DECODATA" when that table is empty.
    ''' </summary>
    Public g_nombre_catalogo As String = ""

    Private _isDirty As Boolean = False
    Private _isSaving As Boolean = False
    Private _optionPositions As ArrayList
    Private _pendingOptions As ArrayList

    ''' <summary>
    ''' CatalogFilter and PanelKind are copied from g_ref and g_tipo just before crearPanelInfo
    ''' runs.
    ''' </summary>
    Private CatalogFilter As String = ""
    Private PanelKind As Integer

    Private _isReadOnly As Boolean = False
    Private _isMouseDown As Boolean = False
    Private _hasDragOrigin As Boolean = False
    Private _dragOriginX As Integer = 0
    Private _dragOriginY As Integer = 0
    Private _isBusy As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form invalida a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form dispose even if disposing the component container
        ' throws.
        Try
            If disposing AndAlso _components IsNot Nothing Then
                _components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private _components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmElementoGrupoCatalogo))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.PanelTodosAcabados = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.PanelAcabados = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BtnCerrarPanelAcabados = New System.Windows.Forms.Button()
        Me.ElementImages = New System.Windows.Forms.ImageList(Me._components)
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTodosAcabados.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Location = New System.Drawing.Point(-80, -10)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1085, 46)
        Me.Panel1.TabIndex = 57
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = My.Resources.Resources.padlock18
        Me.PictureBox2.Location = New System.Drawing.Point(914, 16)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(5, 3, 5, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(110, 24)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.AutoScrollMinSize = New System.Drawing.Size(100, 100)
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(4, 40)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(10, 20, 0, 0)
        Me.FlowLayoutPanel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(941, 299)
        Me.FlowLayoutPanel1.TabIndex = 58
        '
        'PanelTodosAcabados
        '
        Me.PanelTodosAcabados.BackColor = System.Drawing.Color.Silver
        Me.PanelTodosAcabados.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTodosAcabados.Controls.Add(Me.Panel10)
        Me.PanelTodosAcabados.Controls.Add(Me.Panel9)
        Me.PanelTodosAcabados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelTodosAcabados.Location = New System.Drawing.Point(231, 37)
        Me.PanelTodosAcabados.Name = "PanelTodosAcabados"
        Me.PanelTodosAcabados.Size = New System.Drawing.Size(500, 288)
        Me.PanelTodosAcabados.TabIndex = 5063
        Me.PanelTodosAcabados.Visible = False
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.AutoScroll = True
        Me.Panel10.BackColor = System.Drawing.Color.LightGray
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.PanelAcabados)
        Me.Panel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel10.Location = New System.Drawing.Point(5, 32)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Padding = New System.Windows.Forms.Padding(80, 20, 50, 50)
        Me.Panel10.Size = New System.Drawing.Size(489, 249)
        Me.Panel10.TabIndex = 505
        '
        'PanelAcabados
        '
        Me.PanelAcabados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelAcabados.AutoScroll = True
        Me.PanelAcabados.Location = New System.Drawing.Point(4, 3)
        Me.PanelAcabados.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelAcabados.Name = "panelAcabados"
        Me.PanelAcabados.Size = New System.Drawing.Size(479, 240)
        Me.PanelAcabados.TabIndex = 4
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BackColor = System.Drawing.Color.White
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.Label11)
        Me.Panel9.Controls.Add(Me.BtnCerrarPanelAcabados)
        Me.Panel9.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.Panel9.Location = New System.Drawing.Point(-12, -12)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(526, 40)
        Me.Panel9.TabIndex = 504
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(13, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 5055
        Me.Label11.Text = "Acabados"
        '
        'BtnCerrarPanelAcabados
        '
        Me.BtnCerrarPanelAcabados.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCerrarPanelAcabados.BackColor = System.Drawing.Color.Transparent
        Me.BtnCerrarPanelAcabados.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCerrarPanelAcabados.Image = My.Resources.Resources.ico_eliminar
        Me.BtnCerrarPanelAcabados.Location = New System.Drawing.Point(490, 13)
        Me.BtnCerrarPanelAcabados.Margin = New System.Windows.Forms.Padding(2)
        Me.BtnCerrarPanelAcabados.Name = "btnCerrarPanelAcabados"
        Me.BtnCerrarPanelAcabados.Size = New System.Drawing.Size(17, 17)
        Me.BtnCerrarPanelAcabados.TabIndex = 5054
        Me.BtnCerrarPanelAcabados.UseVisualStyleBackColor = False
        '
        'ElementImages
        '
        Me.ElementImages.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ElementImages.TransparentColor = System.Drawing.Color.Transparent
        Me.ElementImages.Images.SetKeyName(0, "ico_a.png")
        '
        'frmElementoGrupoCatalogo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(949, 343)
        Me.Controls.Add(Me.PanelTodosAcabados)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MinimumSize = New System.Drawing.Size(965, 381)
        Me.Name = "frmElementoGrupoCatalogo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Elementos"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTodosAcabados.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Starts hidden and is added to the form before FlowLayoutPanel1, so it is drawn above that
    ''' list when it is made visible.
    ''' </summary>
    Friend WithEvents PanelTodosAcabados As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents PanelAcabados As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BtnCerrarPanelAcabados As System.Windows.Forms.Button
    ''' <summary>
    ''' Filled from the form's resource stream; one key is set, at index 0.
    ''' </summary>
    Friend WithEvents ElementImages As System.Windows.Forms.ImageList


    ''' <summary>
    ''' Runs once, when the form is first shown, so a fresh load after that needs a direct call to
    ''' cargarElementoGrupo.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Data is loaded before the width is adjusted.
        cargarElementoGrupo()

        ' Runs even when the load exits early or fails, because cargarElementoGrupo catches its
        ' own exceptions and never rethrows.
        ajustarAncho()

    End Sub


    ''' <summary>
    ''' carga datos de la ficha de elemento
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cargarElementoGrupo()


        Dim vc_nombre_fichero As String = ""
        Dim avc_trozos_ficheroSinExt() As String
        Dim vd_directorio As IO.DirectoryInfo
        Dim vfi_catalogos() As IO.FileInfo
        Dim vc_fabricante_catalogo As String = ""
        Dim vc_catalogo As String = ""
        Dim vc_nombreCatalogo As Object


        ' Every step below sits inside one Try, so a failure in any query or lookup stops the rest
        ' of the load, including crearPanelInfo.
        Try

            '' Obligatoriamente tiene que existir el directorio donde estan los catalogos
            vd_directorio = New IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
            ' A missing catalog folder ends the load without a message.
            If Not vd_directorio.Exists Then
                '' SI NO EXISTE ES PORQUE HA BORRADO LAS CARPETAS O HA EJECUTADO SIN QUE EXISTAN. CONTROLADO AL PASARLE LA CONEXION
                Exit Sub
            End If

            ' Both codes must be set before loading. If either is Nothing, Trim throws, and the
            ' exception is only written to the log.
            If Me.g_codigo_fabricante.Trim.Length = 0 Then Exit Sub
            If Me.g_codigo_catalogo.Trim.Length = 0 Then Exit Sub
            ' The trimmed codes form the file name prefix; with manufacturer " 12 " and catalog
            ' "7", the search looks for "12_7*.mdb".
            vc_fabricante_catalogo = Me.g_codigo_fabricante.Trim
            vc_catalogo = Me.g_codigo_catalogo.Trim


            ' The pattern is manufacturer, underscore, catalog code, then any text, so codes "12"
            ' and "7" match both "12_7.mdb" and "12_70.mdb"; only "12_7" and names starting
            ' "12_7_" are kept.
            vfi_catalogos = vd_directorio.GetFiles(vc_fabricante_catalogo & "_" & vc_catalogo & "*.mdb")
            vfi_catalogos = DataLayer.DL_General.FicherosDelCatalogo(vfi_catalogos, vc_fabricante_catalogo & "_" & vc_catalogo)

            '' Si no hubiera catalogo, debemos avisarle. 
            If vfi_catalogos.Length = 0 Then
                DataLayer.DL_General.Msg("No se ha encontrado el catálogo en la ruta de los catálogos" & vbCrLf &
                                        System.IO.Path.Combine(vd_directorio.FullName, vc_fabricante_catalogo & "*" & vc_catalogo & "*.mdb") & ".", "Información",
                                        DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral,
                                        "", 0, True)
                Exit Sub
            End If

            '' No deberia haber mas de 1 catalogo con el mismo nombre codificado
            If vfi_catalogos.Length > 1 Then
                ' Two or more matching files end the load without a message, and g_catalogoDLS
                ' keeps whatever value it had before.
                Exit Sub
            End If
            ' Takes the file name up to its extension, so "12_7.mdb" becomes "12_7".
            vc_nombre_fichero = vfi_catalogos(0).Name.Substring(0, vfi_catalogos(0).Name.IndexOf(vfi_catalogos(0).Extension))
            avc_trozos_ficheroSinExt = vc_nombre_fichero.Split("_")

            ' Keeps the file name with its extension but without the folder. It is the key for the
            ' connection and library lookups below.
            g_catalogoDLS = vfi_catalogos(0).Name


            'Rescata la conexion
            If DataLayer.DL_General.Conexion(g_catalogoDLS, False) Is Nothing Then
                ' When no connection is returned the load stops silently, so the dataset and the
                ' library fields keep their earlier values.
                Exit Sub
            End If

            '------CARGA LAS TABLAS DEL CATALOGO PARA CARGAR EL DATASET CON LAS DESCRIPCIONES DE LOS TIPOS
            CatalogData = New DataSet
            _catalogAdapter = New OleDb.OleDbDataAdapter("select NumTipElem,Descripcion,Nombre,precio,id from tipos order by id", gg_cnCatalogo)
            _catalogAdapter.Fill(CatalogData, "TIPOS")
            _catalogAdapter = New OleDb.OleDbDataAdapter("select * from Diccionario order by id", gg_cnCatalogo)
            _catalogAdapter.Fill(CatalogData, "DICCIONARIO")

            'Si existe la tabla grupos, la carga
            If DataLayer.DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "grupos") Then
                _catalogAdapter = New OleDb.OleDbDataAdapter("select * from  grupos", gg_cnCatalogo)
                _catalogAdapter.Fill(CatalogData, "GRUPOS")
            End If
            _hasExtraColumns = DataLayer.DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "precio", "TIPOS") 'True si es catalogo de Precio fabricante
            DataLayer.DL_General.guardarFilasStyle()

            'Coge el nombre del catalogo
            CurrentCommand = gg_cnCatalogo.CreateCommand
            ' The catalog name is the largest Diccionario id; for a largest id of 42,
            ' g_nombre_catalogo becomes "42" after the implicit conversion to String.
            CurrentCommand.CommandText = "Select max(id) as max from Diccionario"

            'Coge el nombre del catalogo
            vc_nombreCatalogo = CurrentCommand.ExecuteScalar
            ' max(id) over an empty Diccionario returns DBNull, and such a catalog is named
            ' "DECODATA".
            If vc_nombreCatalogo Is DBNull.Value Then
                g_nombre_catalogo = "DECODATA"
            ElseIf vc_nombreCatalogo Is Nothing Then
                ' ExecuteScalar returns Nothing only when the query yields no rows, which an
                ' aggregate over a single table does not normally produce.
                g_nombre_catalogo = "(Indefinido)"
            Else
                g_nombre_catalogo = vc_nombreCatalogo
            End If

            ' Both library lookups take the file name with its extension, for example "12_7.mdb",
            ' rather than the name split at the underscore.
            _generalLibrary = DataLayer.DL_General.getLibreriaGeneral(g_catalogoDLS)

            ' This must run before the next line, which takes the flag as an argument.
            _isDecodata = DataLayer.DL_General.getEsDecodata(g_catalogoDLS)

            _externalLibrary = DataLayer.DL_General.getLibreriaExterna(g_catalogoDLS, _isDecodata)

            ' Only these two text types are mapped. Any other value must already be numeric, or
            ' CInt below throws and the panel is not built.
            Select Case g_tipo
                ' For "ARMARIO", g_tipo becomes "5" and PanelKind becomes 5; the new value is kept
                ' in the public field, so a later call sees "5" and skips the mapping.
                Case "MUEBLE BAÑO" : g_tipo = "2"
                Case "ARMARIO" : g_tipo = "5"
            End Select

            ' The reference passes unchanged into the filter that crearPanelInfo uses; a Nothing
            ' reference stays Nothing here.
            CatalogFilter = g_ref
            PanelKind = CInt(g_tipo)


            ' Runs last because it depends on CatalogFilter, PanelKind and the loaded dataset.
            crearPanelInfo()


        Catch ex As Exception
            ' Errors are logged and the user is told that the load failed.
            DataLayer.DL_General.escribirFicheroLog("Form: elementoGrupoCatalogo - Rutina: " & ex.TargetSite.Name & vbCrLf & ex.ToString)
            DataLayer.DL_General.Msg("No se ha podido cargar el catálogo." & vbCrLf & ex.Message, "Información",
                                    DataLayer.DL_General.botones.OKOnly, DataLayer.DL_General.iconos.Alerta, DataLayer.DL_General.tipoMsg.msgGeneral,
                                    "", 0, True)
        End Try


    End Sub


End Class
End Namespace
