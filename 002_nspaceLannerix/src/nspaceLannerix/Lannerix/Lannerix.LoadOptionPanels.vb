' Fills the finishes panel with one selectable tile for each finish of the option shown by the
' clicked entity panel, reading images and labels from a catalogue Access database. The catalogue
' file is found from the current element's or group's manufacturer and catalogue codes. The shared
' catalogue connection is opened, and the option's finishes are queried in position order. Each
' tile is wired to OnFinishPanelClick and ClearFinishPanels, and the panel's Tag is set to the
' originating entity panel. Any exception is written to the log file instead of being raised.
Imports System.Data.OleDb
Imports System.IO
Imports DataLayer
Imports nspaceLannerix.AppGlobals.AppData

Namespace nspaceLannerix.Lannerix
Partial Public Class Lannerix
    Inherits System.Windows.Forms.Form

#Region "Funciones privadas"

    Private Sub LoadOptionPanels(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim m_da As OleDbDataAdapter
        ' If neither an element nor a group is set, ref keeps this query text and is used as it
        ' stands to build the file pattern below.
        Dim ref As String = "SELECT Acabado, Opcion_Acabado FROM UNION_Opcion_Orden_Acabados WHERE (codigo_fabricante = '#1#' AND codigo_catalogo = '#2#') OR (codigo_fabricante_acabado = '#1#' AND codigo_catalogo_acabado = '#2#')"
        Dim mostrarCodFab As Boolean = False
        Dim ds As DataSet
        Dim m_ide_opcion As Integer
        Dim imagenBitmap As Bitmap
        Dim lms As MemoryStream
        Dim m_pae As panelAcabadoEntidad
        Dim array As Byte()
        Dim m_posicion_Acabado As Integer = 0

        Try

            ' An element takes precedence over a group when both are set.
            If gg_ldElementos IsNot Nothing Then
                ref = gg_ldElementos.codigo_fabricante & "-" & gg_ldElementos.codigo_catalogo
            ElseIf gg_ldGrupos IsNot Nothing Then
                ref = gg_ldGrupos.codigo_fabricante & "-" & gg_ldGrupos.codigo_catalogo
            End If

            Dim txtMaxCat As String
            Dim d As New DirectoryInfo(gg_rutaCatalogosLanneRix)
            ' Codes "ABC" and "123" give the pattern "abc-123_acab*.mdb".
            Dim Files As FileInfo() = d.GetFiles(ref.Trim.ToLower & "_Acab*.mdb")
            Dim nombreCatalogo As String() = Nothing

            txtMaxCat = "decollist_51003" 'Valor predeterminado

            'Si no hay catalogos disponibles en el directorio, salimos.
            If Files.Length = 0 Then
                Exit Sub
            End If

            ' Each match whose name splits into exactly three underscore parts overwrites
            ' txtMaxCat, so the last such file in GetFiles order wins; the extension stays in the
            ' third part.
            For Each file As FileInfo In Files
                nombreCatalogo = file.Name.Split("_"c)
                If nombreCatalogo.Length = 3 Then
                    txtMaxCat = nombreCatalogo(0).Trim + "_" + nombreCatalogo(1).Trim + "_" + nombreCatalogo(2).Trim
                End If
            Next

            ' When no file had three parts, gg_cnCatalogo keeps whatever connection it already
            ' held.
            If txtMaxCat <> "decollist_51003" Then
                gg_cnCatalogo = DL_General.Conexion(txtMaxCat, False)
            End If

            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()

            ' Whether this column exists decides which fields feed each tile's label further down.
            If DL_UtilBBDD.comprobarColumnasBBDD(gg_cnCatalogo, "UNION_Opcion_Orden_Acabados", "codigo_fabricante_acabado") Then
                mostrarCodFab = True
            Else
                mostrarCodFab = False
            End If

            '-------------------------------------------------------------------------------
            For i As Integer = Me.FinishesPanel.Controls.Count - 1 To 0 Step -1
                ' The bitmap is not disposed: a chosen finish's bitmap is also shown by its entity panel.
                Me.FinishesPanel.Controls(i).Dispose()
            Next
            ' Disposing a child removes it from the collection, which is why the loop above runs
            ' backwards.
            Me.FinishesPanel.Controls.Clear()
            Me.FinishesPanel.Refresh()


            ' Centres the panel horizontally at a third of the form height; a 900-wide form and a
            ' 300-wide panel give x = 450 - 150 = 300.
            Me.AllFinishesPanel.Location = New Point((Me.Size.Width / 2) - (Me.AllFinishesPanel.Size.Width / 2), Me.Size.Height / 3)
            Me.AllFinishesPanel.Visible = True

            'Variable para saber en que accesorio estamos
            m_pae = CType(CType(sender, Control).Parent, panelAcabadoEntidad)

            'Pasamos la información a nuestras variables a manejar.
            m_ide_opcion = m_pae.m_ide_acabado
            ds = New DataSet()
            m_da = New OleDbDataAdapter("SELECT * FROM Union_Opciones_Acabados WHERE ide_opcion_acabado =" & m_ide_opcion & " ORDER BY posicion_acabado ASC ", gg_cnCatalogo)
            m_da.Fill(ds, "Acabados")

            For Each Fila As DataRow In ds.Tables("Acabados").Rows

                Dim m_tempAccesory As New PanelAcabado
                ' The name pairs the entity panel's index with the tile's order, e.g. "3@0",
                ' "3@1".
                m_tempAccesory.Name = m_pae.m_indice & "@" & m_posicion_Acabado

                array = CType(Fila("imagen_comprimida"), Byte())
                ' When decompression yields Nothing, the uncompressed imagen_acabada bytes are
                ' used instead.
                array = DL_General.descomprimir(array)
                If array Is Nothing Then
                    array = CType(Fila("imagen_acabada"), Byte())
                End If

                lms = New MemoryStream(array)
                ' The stream stays open because a Bitmap built from a stream needs it for the
                ' image's lifetime.
                imagenBitmap = New Bitmap(lms)
                m_tempAccesory.m_ide_opcion = CInt(Fila("ide_acabado"))
                ' m_posicion is the zero-based tile order here, while m_posicion_opcion keeps the
                ' stored posicion_acabado.
                m_tempAccesory.m_posicion = m_posicion_Acabado
                m_tempAccesory.m_posicion_opcion = CInt(Fila("posicion_acabado"))
                m_tempAccesory.PictureBox1.Image = imagenBitmap

                'Comprobamos si aparece codFab o ide del fabricante.
                If mostrarCodFab Then
                    ' Finishes with a manufacturer code show their alternative catalogue code; the
                    ' others show their own code.
                    If Fila("codigo_fabricante_acabado").ToString.Trim.Length > 0 Then
                        m_tempAccesory.lblTextoAcabado.Text = Fila("codigo_sap_alt_cat_acabado").ToString
                    Else
                        m_tempAccesory.lblTextoAcabado.Text = Fila("codigo_sap").ToString
                    End If
                Else
                    m_tempAccesory.lblTextoAcabado.Text = Fila("ref_sap_alternativa").ToString
                End If

                'Creamos nuestros addhandler para enlazar los Panel Acabado.
                AddHandler m_tempAccesory.Click, AddressOf OnFinishPanelClick
                ' Handlers go on the tile and both children so a click anywhere on it is caught.
                AddHandler m_tempAccesory.PictureBox1.Click, AddressOf OnFinishPanelClick
                AddHandler m_tempAccesory.lblTextoAcabado.Click, AddressOf OnFinishPanelClick

                AddHandler m_tempAccesory.DoubleClick, AddressOf ClearFinishPanels
                AddHandler m_tempAccesory.PictureBox1.DoubleClick, AddressOf ClearFinishPanels
                AddHandler m_tempAccesory.lblTextoAcabado.DoubleClick, AddressOf ClearFinishPanels

                'Comprobamos que listado de la BD sale con la opcion ya seleccionada.
                If m_tempAccesory.m_ide_opcion = m_pae.m_ide_opcion Then

                    ' Highlights the finish the entity panel currently has selected.
                    m_tempAccesory.BackColor = Color.DarkGray
                    m_tempAccesory.BorderStyle = BorderStyle.FixedSingle
                    m_tempAccesory.Refresh()

                End If

                Me.FinishesPanel.Controls.Add(m_tempAccesory)
                m_posicion_Acabado += 1

            Next

            ' Keeps the entity panel that opened this list on the finishes panel.
            Me.FinishesPanel.Tag = m_pae

        Catch ex As Exception
            ' After an error the panel may be left partly filled.
            DL_General.escribirFicheroLog("Error en la funcion: " & ex.TargetSite.Name & vbNewLine & ex.ToString)
        End Try

    End Sub
#End Region

End Class

End Namespace
