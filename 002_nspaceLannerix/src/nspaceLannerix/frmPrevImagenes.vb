' Shows the images stored for the current budget (Lannerix.Lannerix.g_id_presupuesto) as thumbnail
' panels in FlowLayoutPanel1, and keeps table t_ficheros in step with what the user does. On Load,
' crearPanelInfo reads the budget's rows and builds one panelPrevImagenes per row through the
' DataRow overload of nuevoPanel. Clicking a thumbnail copies its image into panelImagenGrande,
' and clicking that large view hides it. Adding a file re-encodes it as JPEG, stores it with a
' listing text taken from a sibling file, then builds its panel from the row read back. Each query
' runs on SharedState.gg_cnLanneRix, which the select-all and add handlers open first if it is
' closed.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports App.Text

Namespace nspaceLannerix
''' <summary>
''' Dialog listing the images of budget Lannerix.Lannerix.g_id_presupuesto as panelPrevImagenes
''' thumbnails. All database work uses SharedState.gg_cnLanneRix.
''' </summary>
Public Class frmPrevImagenes
    Public g_listado As String
    Dim _image As Size
    Dim current_Point As Point
    Dim _drawing As Boolean = True
    Public Sub New()
        ' Llamada necesaria para el Diseñador de Windows Forms
        InitializeComponent()
        ' Wiring Load here means the thumbnail list is rebuilt from the database each time the
        ' form loads.
        AddHandler Load, AddressOf frmPrevImagenes_Load
    End Sub
    Private Sub frmPrevImagenes_Load(ByVal sender As Object, ByVal e As EventArgs)
        crearPanelInfo()
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Escape closes the dialog from any focused child control, because ProcessCmdKey sees keys
        ' before the focused control handles them.
        Select Case keyData
            Case Keys.Escape
                Me.Close()
        End Select
    End Function
    Public Sub crearPanelInfo()
        Dim sql As String = ""
        Dim strNombre As String = "id"
        Dim strApellidos As String = ""
        Dim resultado As Boolean = False
        Dim contadorFilas As Integer = 0
        Dim index As Integer = 0
        ' Arr starts with one empty slot. Each built panel fills the last slot and then grows the
        ' array by one, so Arr always ends with one unfilled slot. For example, two panels give a
        ' length of 3.
        Dim Arr As Control() = New Control(0) {}
        Dim indice As Integer = 0
        Dim ds As DataSet
        Dim da As OleDbDataAdapter
        Try
            ' Clearing first lets a repeated Load rebuild the list without duplicating thumbnails.
            Me.FlowLayoutPanel1.Controls.Clear()
            ds = New DataSet()
            da = New OleDbDataAdapter("SELECT ID,NOMBRE,PRESUPUESTO,IMPRIMIR,IMAGEN,FICHERO,LISTADO FROM t_ficheros WHERE PRESUPUESTO=" & Lannerix.Lannerix.g_id_presupuesto, SharedState.gg_cnLanneRix)
            da.Fill(ds, "DatosPresupuestos")
            ' Rows are read in query order. A row gets a panel unless its NOMBRE equals the ID of
            ' the row after it, in which case it is skipped. The last row has no successor, so it
            ' is always tried.
            While (contadorFilas < ds.Tables("DatosPresupuestos").Rows.Count())
                If (contadorFilas + 1) = ds.Tables("DatosPresupuestos").Rows.Count() Then
                    ' nuevoPanel returns Nothing for a row it cannot turn into an image. Such rows
                    ' are left out, and indice advances only for panels that were built, so the
                    ' indices stay contiguous.
                    Dim col As panelPrevImagenes = nuevoPanel(ds.Tables("DatosPresupuestos").Rows(contadorFilas), indice)
                    If col IsNot Nothing Then
                        indice += 1
                        Arr(Arr.Length - 1) = col
                        Array.Resize(Arr, Arr.Length + 1)
                    End If
                    index += 1
                    contadorFilas += 1
                ElseIf ds.Tables("DatosPresupuestos").Rows(contadorFilas)("NOMBRE") = ds.Tables("DatosPresupuestos").Rows(contadorFilas + 1)("ID") Then
                    contadorFilas += 1
                Else
                    Dim col As panelPrevImagenes = nuevoPanel(ds.Tables("DatosPresupuestos").Rows(contadorFilas), indice)
                    If col IsNot Nothing Then
                        indice += 1
                        Arr(Arr.Length - 1) = col
                        Array.Resize(Arr, Arr.Length + 1)
                    End If
                    index += 1
                    contadorFilas += 1
                End If
            End While

            If Arr IsNot Nothing Then
                ' The panel is hidden while the whole batch is added and shown again afterwards,
                ' so it never appears half filled.
                Me.FlowLayoutPanel1.Visible = False
                Me.FlowLayoutPanel1.Controls.AddRange(Arr)
                Me.FlowLayoutPanel1.Visible = True
            End If
        Catch ex As Exception
            ' Errors are only written to the log. The form stays open with whatever controls were
            ' already present, which is none if the query failed after the Clear.
            DataLayer.DL_General.escribirFicheroLog("Error en crearPanelInfo." & ex.TargetSite.Name & " " & ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Builds a thumbnail panel from a t_ficheros row. The bytes come decompressed from IMAGEN, or,
    ''' when IMAGEN is null, decompressed from FICHERO.
    ''' </summary>
    Public Function nuevoPanel(ByVal fila As DataRow, ByVal p_contIndices As Integer) As panelPrevImagenes
        Try
            Dim myImage As Image
            ' A DBNull IMAGEN is passed as Nothing. If descomprimir then yields Nothing, FICHERO
            ' is used instead.
            Dim fich() As Byte = DataLayer.DL_General.descomprimir(If(fila("IMAGEN") Is DBNull.Value, Nothing, fila("IMAGEN")))
            If fich Is Nothing Then
                fich = DataLayer.DL_General.descomprimir(fila("FICHERO"))
            End If
            ' The same stream feeds both the Bitmap and the Image. The Bitmap is the one left on
            ' the picture box, because it is assigned last.
            Dim mstream As New MemoryStream(fich)
            Dim myBitmap As New Bitmap(mstream)
            myImage = Drawing.Image.FromStream(mstream)

            Dim panelNuevo As New panelPrevImagenes
            panelNuevo.indicePanel = p_contIndices
            panelNuevo.id = fila("ID")
            ' Zoom is chosen when the image exceeds the box in either dimension; otherwise the
            ' image is centred at its own size. For example, 800x600 in a 150x150 box gives Zoom,
            ' while 100x80 gives CenterImage.
            If myBitmap.Height > panelNuevo.panelImagen.Height Or myBitmap.Width > panelNuevo.panelImagen.Width Then
                panelNuevo.panelImagen.SizeMode = PictureBoxSizeMode.Zoom
            Else
                panelNuevo.panelImagen.SizeMode = PictureBoxSizeMode.CenterImage
            End If
            panelNuevo.panelImagen.Image = myImage
            panelNuevo.chkImprimir.Text = cortarNombreFichero(fila("NOMBRE"))
            panelNuevo.id_presupuesto = Lannerix.Lannerix.g_id_presupuesto
            panelNuevo.nombre = fila("NOMBRE")
            panelNuevo.panelImagen.Image = myBitmap
            ' Converting the IMPRIMIR value to Boolean throws on DBNull, so such a row falls into
            ' the Catch and gets no panel.
            panelNuevo.chkImprimir.Checked = fila("IMPRIMIR")
            panelNuevo.lblNombre.Text = fila("LISTADO").ToString()
            panelNuevo.btnEliminarImagen.Text = fila("NOMBRE")
            ' Clicking the thumbnail opens the large preview through mostrarImagenGrande.
            AddHandler panelNuevo.panelImagen.Click, AddressOf mostrarImagenGrande
            AddHandler panelNuevo.panelImagenGrande.Click, AddressOf eliminarImagen

            Return panelNuevo
        Catch ex As Exception
            ' Any failure, such as bytes that are not a readable image, gives Nothing, and callers
            ' skip Nothing results.
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' Builds a panel straight from a file on disk rather than from a table row. It also fills img,
    ''' nombre_completo and fichero, which the DataRow overload leaves unset.
    ''' </summary>
    Public Function nuevoPanel(ByVal fichero As FileInfo, ByVal p_contIndices As Integer) As panelPrevImagenes
        Try
            Dim bytFile() As Byte
            ' The extension check is case-sensitive, so ".DWG" goes through the plain file-read
            ' branch.
            If fichero.Extension = ".dwg" Then
                Dim dwgLength As Long = 0

                ' For drawings, the bytes come from unmanaged memory returned by
                ' SharedState.EmfToBmp, and dwgLength gives how many to copy.
                Dim myImagePointer As IntPtr = SharedState.EmfToBmp(fichero.FullName, 1, dwgLength, 10, 10)

                ReDim bytFile(dwgLength)

                Marshal.Copy(myImagePointer, bytFile, 0, dwgLength)
            Else
                ' Read file data
                Dim fs As New FileStream(fichero.FullName, FileMode.Open, FileAccess.Read)
                Dim br As New BinaryReader(fs)
                ' The stream length is cast to Integer. A file over Integer.MaxValue bytes makes
                ' the cast throw, and the method returns Nothing.
                bytFile = br.ReadBytes(CType(fs.Length, Integer))

                br.Close()
                fs.Close()
            End If

            Dim mstream As New MemoryStream(bytFile)
            Dim myBitmap As New Bitmap(mstream)

            Dim panelNuevo As New panelPrevImagenes
            panelNuevo.indicePanel = p_contIndices
            panelNuevo.img = myBitmap
            panelNuevo.id_presupuesto = Lannerix.Lannerix.g_id_presupuesto
            panelNuevo.nombre = fichero.Name
            panelNuevo.nombre_completo = fichero.FullName
            panelNuevo.fichero = bytFile
            panelNuevo.chkImprimir.Text = cortarNombreFichero(fichero.FullName)
            panelNuevo.panelImagen.Image = myBitmap
            ' Files loaded from disk always start with printing unchecked.
            panelNuevo.chkImprimir.Checked = False
            panelNuevo.lblNombre.Text = fichero.Name
            AddHandler panelNuevo.panelImagen.Click, AddressOf mostrarImagenGrande

            Return panelNuevo
        Catch ex As Exception
            Return Nothing
        End Try


    End Function
    ''' <summary>
    ''' The target panel is chosen by the sender's type name: a PictureBox or Label resolves to its
    ''' Parent, and anything else is taken to be the panel itself. A PictureBox must therefore sit
    ''' directly inside a panelPrevImagenes, or the cast fails.
    ''' </summary>
    Private Sub mostrarImagenGrande(ByVal sender As Object, ByVal e As EventArgs)
        Dim index As Integer = 0
        Try
            Dim objectType As String = sender.GetType().Name
            Dim panel As panelPrevImagenes
            If (objectType = "PictureBox") Then
                panel = CType(sender, PictureBox).Parent

            ElseIf (objectType = "Label") Then
                panel = CType(sender, Label).Parent

            Else
                panel = sender
            End If

            ' Size de la imagen
            Dim size As Size = panel.panelImagen.Image.Size

            ' Redefinir el modo del controlador (zoom) 
            If (size.Height > pBoxImagenGrande.Height Or size.Width > pBoxImagenGrande.Width) Then
                pBoxImagenGrande.SizeMode = PictureBoxSizeMode.Zoom
            Else
                pBoxImagenGrande.SizeMode = PictureBoxSizeMode.CenterImage
            End If

            pBoxImagenGrande.Image = panel.panelImagen.Image

            panelImagenGrande.Visible = True
            ' The large view is raised above the thumbnails, then Panel2 is raised above it, so
            ' Panel2 stays on top.
            panelImagenGrande.BringToFront()
            Panel2.BringToFront()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub eliminarImagen(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Nothing is deleted unless the user answers Yes.
            If MessageBox.Show("¿Confirmar la eliminación de la imagen?", "Confirmación", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim panel As panelPrevImagenes = CType(sender, PictureBox).Parent

                Dim comando As OleDbCommand
                comando = SharedState.gg_cnLanneRix.CreateCommand()
                ' Every row of the current budget whose nombre matches is deleted, not only the
                ' row with this panel's id.
                comando.CommandText = "DELETE FROM t_ficheros WHERE PRESUPUESTO=" & Lannerix.Lannerix.g_id_presupuesto & " and nombre=@NOMBRE"
                comando.Parameters.Add(New OleDbParameter("@NOMBRE", OleDbType.VarWChar)).Value = panel.nombre
                comando.ExecuteNonQuery()

                'eliminar de la colección
                FlowLayoutPanel1.Controls.Remove(panel)
            End If
        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en eliminarImagen." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the enlarged picture hides the preview panel again.
    ''' </summary>
    Private Sub ocultarImagenGrande(ByVal sender As Object, ByVal e As EventArgs) Handles pBoxImagenGrande.Click
        panelImagenGrande.Visible = False
    End Sub

    Public Sub chkSeleccionarTodos_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSeleccionarTodos.CheckedChanged
        Try
            ' Only controls whose type name is panelPrevImagenes are handled, and any other
            ' control in the list is passed over.
            For Each control As Control In FlowLayoutPanel1.Controls
                If control.GetType().Name = "panelPrevImagenes" Then
                    Dim panel As panelPrevImagenes = control
                    ' The panel's own CheckedChanged handler is detached while the box is set and
                    ' re-attached afterwards, so it does not run once per panel during a
                    ' select-all.
                    RemoveHandler panel.chkImprimir.CheckedChanged, AddressOf panel.chkImprimir_CheckedChanged
                    panel.chkImprimir.Checked = chkSeleccionarTodos.Checked
                    AddHandler panel.chkImprimir.CheckedChanged, AddressOf panel.chkImprimir_CheckedChanged

                    If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                        SharedState.gg_cnLanneRix.Open()
                    End If
                    Dim comando As OleDbCommand = SharedState.gg_cnLanneRix.CreateCommand()

                    If panel.chkImprimir.Checked Then
                        ' When checked, the row is first looked up by budget and name. CType turns
                        ' a missing result (Nothing) into 0, and then no update is made.
                        comando.CommandText = "select id from t_ficheros where presupuesto=" & panel.id_presupuesto & " and nombre=@NOMBRE"
                        comando.Parameters.Add(New OleDbParameter("@NOMBRE", OleDbType.VarWChar)).Value = panel.nombre
                        Dim intExiste As Integer = CType(comando.ExecuteScalar(), Integer)
                        If (intExiste <> 0) Then
                            comando.Parameters.Clear()
                            ' The Boolean is concatenated into the SQL as its string form, True or
                            ' False.
                            comando.CommandText = "update t_ficheros SET imprimir=" & chkSeleccionarTodos.Checked & " WHERE id=" & panel.id
                            comando.ExecuteNonQuery()
                        End If

                        ' The background colour marks whether the panel is selected for printing.
                        panel.BackColor = Color.LightSteelBlue
                    Else
                        comando.CommandText = "update t_ficheros SET imprimir=" & chkSeleccionarTodos.Checked & " WHERE id=" & panel.id
                        comando.ExecuteNonQuery()
                        panel.BackColor = Color.Silver

                    End If

                End If
            Next

        Catch ex As Exception
            DataLayer.DL_General.escribirFicheroLog("Error en crearPanelInfo." & ex.TargetSite.Name & " " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the checkbox caption from a file name. Non-.dwg names give "Imagen", and a .dwg name
    ''' starting with "DWG" gives the no-preview text.
    ''' </summary>
    Private Function cortarNombreFichero(ByVal nombre As String) As String
        Try
            Dim fichero As New FileInfo(nombre)
            If fichero.Extension = ".dwg" Then
                Dim nombre_aux As String = fichero.Name
                ' IndexOf(DWG) <> 0 is also true when DWG is absent. Otherwise, the text after the
                ' first '-' is kept with the extension removed. For example, "plano-cocina.dwg"
                ' gives "DWG-cocina". With no '-', IndexOf returns -1, so the whole name is kept.
                If (nombre_aux.IndexOf("DWG") <> 0) Then
                    nombre_aux = nombre_aux.Substring(nombre_aux.IndexOf("-") + 1)
                    nombre_aux = nombre_aux.Replace(fichero.Extension, "")
                    Return "DWG-" & nombre_aux
                Else
                    Return "- Sin previsualización -"
                End If
            Else
                Return "Imagen"
            End If
        Catch ex As Exception
            ' A name that FileInfo rejects, such as one with invalid path characters, gives the
            ' caption "error".
            Return "error"
        End Try
    End Function
    Private Sub btnSeleccionarImagen_Click(sender As Object, e As EventArgs) Handles btnSeleccionarImagen.Click
        Dim comando As OleDbCommand
        Dim fi As FileInfo
        Dim fichero As String = ""
        Dim contador As Integer = 0
        Dim contadorListado As Integer = 0
        Dim g As Graphics = Me.CreateGraphics()
        Dim nombreListado As String = ""
        Dim strListado As String

        Try

            ' Only .jpg, .png and .dwg files are offered in the file dialog.
            OpenFileDialog1.Filter = "Ficheros Jpg,Png,Dwg (*.jpg, *.png, *.dwg)|*.jpg; *.png; *.dwg"
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fichero = OpenFileDialog1.FileName

                fi = New FileInfo(fichero)

                If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                    SharedState.gg_cnLanneRix.Open()
                End If
                Dim myCommand As OleDbCommand = SharedState.gg_cnLanneRix.CreateCommand()
                myCommand.CommandText = "SELECT COUNT(*) FROM t_ficheros WHERE PRESUPUESTO=" & Lannerix.Lannerix.g_id_presupuesto & " AND NOMBRE=@NOMBRE"
                myCommand.Parameters.Add(New OleDbParameter("@NOMBRE", OleDbType.VarWChar)).Value = fi.Name

                ' A row with the same name already stored for this budget must be confirmed before
                ' it is replaced. Refusing leaves both the database and the list untouched.
                If myCommand.ExecuteScalar() > 0 Then
                    If DataLayer.DL_General.Msg("Ya existe una imagen con ese nombre. ¿Confirmar modificación?", "", DataLayer.DL_General.botones.YesNo, DataLayer.DL_General.iconos.Pregunta, DataLayer.DL_General.tipoMsg.msgGeneral, "", 0, True) = Mensaje.respuesta.si Then
                        myCommand.CommandText = "DELETE FROM T_FICHEROS WHERE PRESUPUESTO=" & Lannerix.Lannerix.g_id_presupuesto & " AND NOMBRE=@NOMBRE"
                        myCommand.ExecuteNonQuery()
                        'Buscar panel para actualizar
                        For Each control As Control In FlowLayoutPanel1.Controls
                            If control.GetType().Name = "panelPrevImagenes" Then
                                Dim panelEncontrado As panelPrevImagenes = control
                                If (panelEncontrado.nombre = fi.Name) Then
                                    ' The old panel's listing label is kept in nombreListado, so
                                    ' the replacement row is stored with the same LISTADO text.
                                    nombreListado = panelEncontrado.lblNombre.Text
                                    FlowLayoutPanel1.Controls.Remove(control)
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        Exit Sub
                    End If
                End If

                strListado = ""

                ' Empty files are logged and abandoned before anything is inserted.
                If fi.Length <= 0 Then
                    DataLayer.DL_General.escribirFicheroLog("Error al archivar fichero " & fi.Name & ".El tamaño es inferior de 0" & fi.Length)
                    Exit Sub
                End If

                comando = New OleDbCommand()
                comando.Connection = SharedState.gg_cnLanneRix

                If fi.Name.Length > 0 Then

                    Dim dir As New System.IO.DirectoryInfo(fi.DirectoryName)
                    ' Sibling files share the base name with any ending. For example, "plano.jpg"
                    ' gives the pattern "plano*". The first match is read as text to build the
                    ' listing.
                    Dim fInfo() As System.IO.FileInfo = dir.GetFiles(fi.Name.Replace(fi.Extension, "*"))

                    Dim indexPartidas As Integer = 0
                    Dim contador4 = 0
                    If fInfo.Length > 0 Then
                        Dim srFich As New StreamReader(fInfo(0).FullName)
                        Dim cadena As String
                        ' Lines before a [PARTIDAS] header are joined with tabs. After a header,
                        ' three lines each end a line of their own, and the third resets the
                        ' counter, so tab-joining resumes. For example, a header then a, b, c, d
                        ' gives the header, a, b and c on separate lines, then d followed by a
                        ' tab.
                        While srFich.Peek() >= 0
                            cadena = srFich.ReadLine()
                            If cadena.Trim().ToUpper() = "[PARTIDAS]" Then
                                strListado = strListado & "" & cadena & ControlChars.NewLine
                                indexPartidas = 1
                            ElseIf indexPartidas = 0 Then
                                strListado = strListado & cadena & ControlChars.Tab
                            ElseIf indexPartidas = 3 Then
                                strListado = strListado & cadena & ControlChars.CrLf
                                indexPartidas = 0
                            Else
                                strListado = strListado & cadena & ControlChars.NewLine
                                indexPartidas += 1
                            End If
                        End While
                        If (strListado.Trim.LastIndexOf(ControlChars.NewLine) = strListado.Trim().Length - 1) Then
                            strListado = strListado.Substring(0, strListado.Trim().Length - 1)
                        End If
                        ' A translated heading is placed before the listing text.
                        strListado = DataLayer.DL_General.traducir("Listado disponible para imagenes añadidas al presupuesto") & ControlChars.NewLine & strListado
                    End If

                    Dim img As Drawing.Image
                    img = Drawing.Image.FromFile(fi.FullName, True)
                    Dim newImage As Bitmap
                    If fi.Extension = ".dwg" Then
                        newImage = New Bitmap(img, img.Size)
                        Dim thumbGraph As Graphics = Graphics.FromImage(newImage)
                        ' For drawings, the new bitmap is cleared to white and the source is drawn
                        ' over it, so transparent areas come out white in the JPEG.
                        thumbGraph.Clear(Color.White)
                        thumbGraph.DrawImage(img, 0, 0, newImage.Width, newImage.Height)
                    Else
                        newImage = New Bitmap(img, img.Size)
                    End If

                    Dim mstream As New MemoryStream
                    Dim myEncoder As Imaging.Encoder = Imaging.Encoder.Quality
                    Dim myEncoderParameters As New Imaging.EncoderParameters(1)
                    ' The image is encoded as JPEG at quality 100 into memory, then passed through
                    ' comprimir before storage.
                    Dim myEncoderParameter As New Imaging.EncoderParameter(myEncoder, 100L)
                    myEncoderParameters.Param(0) = myEncoderParameter

                    Dim myImageCodecInfo As Imaging.ImageCodecInfo = GetEncoder("image/jpeg")
                    newImage.Save(mstream, myImageCodecInfo, myEncoderParameters)

                    Dim bytes() As Byte = mstream.ToArray() ' convert filestream to element of byte array
                    bytes = DataLayer.DL_General.comprimir(bytes)
                    ' OleDbCommand binds parameters by position rather than by name, so these Add
                    ' calls must stay in the same order as the VALUES list.
                    comando.Parameters.Add(New OleDbParameter("@PRESUPUESTO", OleDbType.Integer)).Value = Lannerix.Lannerix.g_id_presupuesto
                    comando.Parameters.Add(New OleDbParameter("@NOMBRE", OleDbType.LongVarChar)).Value = fi.Name
                    comando.Parameters.Add(New OleDbParameter("@TXTLISTADO", OleDbType.LongVarChar)).Value = nombreListado
                    comando.Parameters.Add(New OleDbParameter("@INFOLISTADO", OleDbType.LongVarChar)).Value = strListado
                    comando.Parameters.Add(New OleDbParameter("@FICHERO", OleDbType.LongVarBinary, bytes.Length)).Value = bytes

                    comando.CommandText = "INSERT INTO t_ficheros(PRESUPUESTO,NOMBRE,LISTADO,INFOLISTADO,FICHERO) VALUES(@PRESUPUESTO,@NOMBRE,@TXTLISTADO,@INFOLISTADO,@FICHERO)"

                    ' The connection is checked again just before the insert runs.
                    If SharedState.gg_cnLanneRix.State = ConnectionState.Closed Then
                        SharedState.gg_cnLanneRix.Open()
                    End If
                    comando.ExecuteNonQuery()
                End If

                Dim dsResultados As New DataSet
                ' All of the budget's rows are read back so that the panel is built from the
                ' stored record, as it is on Load.
                Dim ad As OleDbDataAdapter = New OleDbDataAdapter("SELECT * FROM T_FICHEROS WHERE PRESUPUESTO=" & Lannerix.Lannerix.g_id_presupuesto, SharedState.gg_cnLanneRix)
                ad.Fill(dsResultados, "DatosPresupuestos")

                If dsResultados.Tables("DatosPresupuestos").Rows.Count = 0 Then
                    Exit Sub
                End If

                ' The panel is built from the row just stored under the file's name, and it is added
                ' only if no shown thumbnail has the same nombre.
                Dim panel = nuevoPanel(dsResultados.Tables("DatosPresupuestos").Select("NOMBRE = '" & fi.Name.Replace("'", "''") & "'")(0), FlowLayoutPanel1.Controls.Count)
                If panel IsNot Nothing Then
                    Dim existe As Boolean = False
                    For Each ctrl As Control In FlowLayoutPanel1.Controls
                        If ctrl.GetType().Name = "panelPrevImagenes" Then
                            Dim panelAux As panelPrevImagenes = ctrl
                            If panelAux.nombre = panel.nombre Then
                                existe = True
                                Exit For
                            End If
                        End If
                    Next

                    ' A panel is added only when no thumbnail with the same nombre is already
                    ' shown, so a repeated add does not duplicate it.
                    If existe = False Then
                        FlowLayoutPanel1.Controls.Add(panel)
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first installed GDI+ encoder whose MimeType matches, or Nothing when none does.
    ''' </summary>
    Private Shared Function GetEncoder(mimeType As String) As System.Drawing.Imaging.ImageCodecInfo

        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()

        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.MimeType = mimeType Then
                Return codec
            End If
        Next codec
        Return Nothing
    End Function
End Class
End Namespace
