' Duplicates an order held in PF_PEDIDOS and PF_DET_PEDIDOS as many times as txtNumeroCopias asks.
' The source header and detail rows for _orderId are read once into a DataSet. Then, for each copy
' and each header row, the code takes the next NUMOP for _orderCode, inserts a new header in its
' own transaction, reads the new autonumber, inserts every detail row pointing at it and commits.
' The gg_cnLanneRix connection and the gg_cm command are shared and replaced along the way. On
' failure only the open transaction is rolled back, so copies already committed remain; the error
' is then logged and rethrown.
Namespace nspaceLannerix
Partial Public Class frmGestionPedidosFabrica
    Inherits Form

    'Clonar los pedidos
    Private Sub ImportLanneRix()

        ' Overwritten with the next NUMOP in both branches below before any insert uses it, so
        ' this starting value is never written.
        Dim strCountPF As String = "000"
        ' Holds the zero-padded copy of the new number built in the Else branch below; it keeps
        ' its previous value when MAX returns null.
        Dim strCodigoHotelGoogleDrive As String = ""
        ' Declared outside the Try so the Catch can roll back whichever header transaction is
        ' still open; Nothing means no transaction is pending.
        Dim tx As OleDb.OleDbTransaction = Nothing

        Try

            ' Kept disabled for the whole run; the Finally block turns it back on after success
            ' and after failure.
            Me.btnDuplicarPedido.Enabled = False

            'Declaramos las variables para datasets y dataadapters
            Dim da As OleDb.OleDbDataAdapter
            Dim ds As DataSet = New DataSet

            'Rellenamos los dataset
            da = New OleDb.OleDbDataAdapter("SELECT * FROM PF_PEDIDOS PF WHERE PF.IDHO = " & Me._orderId, gg_cnLanneRix)
            ' Every source row is loaded here once, before any insert, so each copy is made from
            ' the same original rows and never from rows inserted by an earlier copy.
            da.Fill(ds, "RELACION_ENTRE_TABLAS")

            da = New OleDb.OleDbDataAdapter("SELECT * FROM PF_DET_PEDIDOS PF WHERE PF.IDHO = " & Me._orderId, gg_cnLanneRix)
            ' Detail rows are selected by the same IDHO, and each header row below receives all of
            ' them, so with two header rows every cloned header gets the full detail set.
            da.Fill(ds, "PRODUCTOS")

            'Abrimos la conexion a la base de datos si este cerrada
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()

            'Iniciamos el comando utilizado en las sentencias de la tabla
            gg_cm = gg_cnLanneRix.CreateCommand()

            ' A copy count below 1 runs no iteration and inserts nothing, but the combo items are
            ' still reloaded. Example: 3 copies of an order with one header and four detail rows
            ' give 3 headers and 12 detail rows.
            For i As Integer = 1 To Convert.ToInt32(Me.txtNumeroCopias.Value)

                ' One transaction is opened and committed per header row, so a failure undoes only
                ' the header being copied at that moment.
                For Each row As DataRow In ds.Tables("RELACION_ENTRE_TABLAS").Rows

                    gg_cnLanneRix.CreateCommand()

                    '-- Obtenemos el numop o ultima parte del codigo del pedido
                    gg_cm.CommandText = "SELECT Max(PF.NUMOP) AS ULTIMA FROM PF_PEDIDOS PF WHERE (PF.CODHO = ?)"
                    ' The next number is scoped to _orderCode, not to the row's own CODHO; a
                    ' Nothing code is sent as empty text rather than as a null parameter.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHO", OleDb.OleDbType.VarChar)).Value = If(Me._orderCode, String.Empty)
                    ' This runs before BeginTransaction, so it executes with no transaction
                    ' pending and sees the headers committed by earlier iterations.
                    Dim numop As Object = gg_cm.ExecuteScalar
                    ' Cleared because gg_cm is reused for the header insert, whose ? placeholders
                    ' bind by position; a leftover CODHO parameter would shift every value by one.
                    gg_cm.Parameters.Clear()

                    ' MAX over no matching rows returns a database null, so the first order with
                    ' this code starts at 1.
                    If numop Is DBNull.Value Then
                        strCountPF = "1"
                    Else
                        ' Late-bound addition on the Object result, stored as text; a maximum of
                        ' 41 gives "42".
                        strCountPF = numop + 1

                        'Obtenemos un texto con la estructura del count del codigo del pedido
                        Dim strFormatoCount As String = "000"
                        ' Adds one zero per digit of the new number on top of the base three: "42"
                        ' has two digits, so the format becomes "00000".
                        For longitudStrCountPF As Integer = 0 To strCountPF.Length - 1
                            strFormatoCount = strFormatoCount & "0"
                        Next

                        'Obtenemos el numero con el formato final
                        Dim numopClon As Integer = CInt(numop) + 1
                        ' Continuing the example, Format(42, "00000") gives "00042"; the number is
                        ' padded to three more places than its own digits.
                        strCodigoHotelGoogleDrive = Format(numopClon, strFormatoCount)
                    End If

                    '-- Creamos los parametros para el insert
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDHO", OleDb.OleDbType.Integer)).Value = row("IDHO")
                    ' The parameter names are not matched against the SQL; OleDb binds values to
                    ' the ? marks in the order they are added, and that order must follow the
                    ' INSERT column list below.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHO", OleDb.OleDbType.VarChar)).Value = row("CODHO")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDHOX", OleDb.OleDbType.Integer)).Value = row("IDHOX")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHOX", OleDb.OleDbType.VarChar)).Value = row("CODHOX")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDMANPF", OleDb.OleDbType.VarChar)).Value = row("IDMANPF")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDHOA", OleDb.OleDbType.VarChar)).Value = row("IDHOA")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHOA", OleDb.OleDbType.VarChar)).Value = row("CODHOA")
                    ' NUMOP and NUMOPPF both receive the new number as text, left to the Integer
                    ' parameter type to convert.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("NUMOP", OleDb.OleDbType.Integer)).Value = strCountPF
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("SUFOP", OleDb.OleDbType.Integer)).Value = row("SUFOP")
                    ' Both VOLCUBOCLI and VOLCUBO of the copy take the source's VOLCUBO, and
                    ' PESOESTCLI takes its PESOEST.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBOCLI", OleDb.OleDbType.Double)).Value = row("VOLCUBO")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBO", OleDb.OleDbType.Double)).Value = row("VOLCUBO")
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("PESOESTCLI", OleDb.OleDbType.Double)).Value = row("PESOEST")
                    ' CODIGO is the source CODHO with the new number appended as plain text, so
                    ' CODHO "H12" and number "42" give "H1242".
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODIGO", OleDb.OleDbType.VarChar)).Value = row("CODHO") & strCountPF
                    ' Every cloned header is stored with TIENESAT false, whatever the source row
                    ' had.
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("TIENESAT", OleDb.OleDbType.Boolean)).Value = False
                    gg_cm.Parameters.Add(New OleDb.OleDbParameter("NUMOPPF", OleDb.OleDbType.Integer)).Value = strCountPF

                    'Añadimos el comando a la transaccion
                    tx = gg_cnLanneRix.BeginTransaction

                    ''Creamos la cabecera del pedido/hotel
                    gg_cm.CommandText = "INSERT INTO PF_PEDIDOS ( IDHO, CODHO, IDHOX, CODHOX, IDMANPF, IDHOA, CODHOA, NUMOP, SUFOP, VOLCUBOCLI, VOLCUBO, PESOESTCLI, CODIGO, TIENESAT, NUMOPPF ) " & _
                                        "VALUES ( ?, ?, ?, ?, ?, ?, ?, ?, ?, ? , ?, ?, ?, ?, ?)"
                    ' A command on a connection with a pending transaction must carry that
                    ' transaction, or OleDb refuses to run it.
                    gg_cm.Transaction = tx
                    gg_cm.ExecuteNonQuery()
                    gg_cm.Parameters.Clear()


                    '-- Seleccionamos el campo autonumerico que acabamos de insertar en la tabla
                    gg_cm = gg_cnLanneRix.CreateCommand()
                    ' @@IDENTITY returns the last autonumber generated on this connection, so it
                    ' must run right after the header insert, on the same connection and
                    ' transaction, to get that header's key.
                    gg_cm.CommandText = "SELECT @@IDENTITY;"
                    gg_cm.Transaction = tx
                    ' intID links every detail row of this copy to the header just inserted.
                    Dim intID As Integer = gg_cm.ExecuteScalar

                    '-- Recorremos el dataset de pedidos para insertarlos en la base de datos
                    For Each rowDet As DataRow In ds.Tables("PRODUCTOS").Rows

                        ' A fresh command per detail row starts with an empty parameter list, so
                        ' no value from the previous row can be bound.
                        gg_cm = gg_cnLanneRix.CreateCommand()
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDPF", OleDb.OleDbType.Integer)).Value = intID
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("ITEMUABR", OleDb.OleDbType.VarChar)).Value = rowDet("ITEMUABR")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDUABR", OleDb.OleDbType.Integer)).Value = rowDet("IDUABR")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("NUMCAT", OleDb.OleDbType.VarChar)).Value = rowDet("NUMCAT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDCAT", OleDb.OleDbType.VarChar)).Value = rowDet("IDCAT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODCAT", OleDb.OleDbType.VarChar)).Value = rowDet("CODCAT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DENCAT", OleDb.OleDbType.VarChar)).Value = rowDet("DENCAT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("RFNCLI", OleDb.OleDbType.VarChar)).Value = rowDet("RFNCLI")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DENCLI", OleDb.OleDbType.VarChar)).Value = rowDet("DENCLI")
                        ' CODCLI and OBSERVACIONES are sent as LongVarChar, the long text type,
                        ' while the other text fields use VarChar.
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODCLI", OleDb.OleDbType.LongVarChar)).Value = rowDet("CODCLI")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("PRECIOUNIT", OleDb.OleDbType.Double)).Value = rowDet("PRECIOUNIT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBOUNIT", OleDb.OleDbType.Double)).Value = rowDet("VOLCUBOUNIT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("PESOUNIT", OleDb.OleDbType.Double)).Value = rowDet("PESOUNIT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("PRECIOREF", OleDb.OleDbType.Double)).Value = rowDet("PRECIOREF")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IMPORTREFCLI", OleDb.OleDbType.Double)).Value = rowDet("IMPORTREFCLI")
                        ' As in the header, VOLCUBOCLI is filled from the source's VOLCUBO column.
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBOCLI", OleDb.OleDbType.Double)).Value = rowDet("VOLCUBO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDPROV", OleDb.OleDbType.Integer)).Value = rowDet("IDPROV")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDPRO", OleDb.OleDbType.Integer)).Value = rowDet("IDPRO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODPRO", OleDb.OleDbType.Integer)).Value = rowDet("CODPRO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDMOD", OleDb.OleDbType.Integer)).Value = rowDet("IDMOD")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODMOD", OleDb.OleDbType.Integer)).Value = rowDet("CODMOD")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDTAMANO", OleDb.OleDbType.Integer)).Value = rowDet("IDTAMANO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDCOLOR", OleDb.OleDbType.Integer)).Value = rowDet("IDCOLOR")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("TIENESAT", OleDb.OleDbType.Boolean)).Value = rowDet("TIENESAT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("ESTADO", OleDb.OleDbType.VarChar)).Value = rowDet("ESTADO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CANTCLIREC", OleDb.OleDbType.Double)).Value = rowDet("CANTCLIREC")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CANTCLI", OleDb.OleDbType.Double)).Value = rowDet("CANTCLI")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CANTREC", OleDb.OleDbType.Double)).Value = rowDet("CANTREC")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CANT", OleDb.OleDbType.Double)).Value = rowDet("CANT")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DENTAMANO", OleDb.OleDbType.VarChar)).Value = rowDet("DENTAMANO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DENCOLOR", OleDb.OleDbType.VarChar)).Value = rowDet("DENCOLOR")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDFAM", OleDb.OleDbType.Integer)).Value = rowDet("IDFAM")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDSUBFAM", OleDb.OleDbType.Integer)).Value = rowDet("IDSUBFAM")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DESCUENTO", OleDb.OleDbType.Double)).Value = rowDet("DESCUENTO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("REFPROV", OleDb.OleDbType.VarChar)).Value = rowDet("REFPROV")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("OBSERVACIONES", OleDb.OleDbType.LongVarChar)).Value = rowDet("OBSERVACIONES")

                        'Imagenes
                        If rowDet("IMAGEN") Is DBNull.Value Then
                            ' A missing image is sent as a database null with size 0.
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter("IMAGEN", OleDb.OleDbType.LongVarBinary, 0)).Value = DBNull.Value
                        Else
                            ' The cast requires the stored image to be a byte array; any other
                            ' type throws and rolls back this header's transaction.
                            Dim arrByImagenes() As Byte = CType(rowDet("IMAGEN"), Byte())
                            ' Whatever name it carries, this is the 37th parameter added, so it
                            ' lands in the IMAGEN column; its size is set to the array length.
                            gg_cm.Parameters.Add(New OleDb.OleDbParameter("PESOEST", OleDb.OleDbType.LongVarBinary, arrByImagenes.Length)).Value = arrByImagenes
                        End If

                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHO", OleDb.OleDbType.VarChar)).Value = rowDet("CODHO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("CODHOX", OleDb.OleDbType.VarChar)).Value = rowDet("CODHOX")
                        ' COSTECOMERCIAL is copied from the source's IMPORTREFCLI, not from a
                        ' COSTECOMERCIAL column.
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("COSTECOMERCIAL", OleDb.OleDbType.Double)).Value = rowDet("IMPORTREFCLI")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IMPORTREF", OleDb.OleDbType.Double)).Value = rowDet("IMPORTREF")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBO", OleDb.OleDbType.Double)).Value = rowDet("VOLCUBO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("PESOEST", OleDb.OleDbType.Double)).Value = rowDet("PESOEST")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("PORCOM", OleDb.OleDbType.Double)).Value = rowDet("PORCOM")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDESTADO", OleDb.OleDbType.VarChar)).Value = rowDet("IDESTADO")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("VOLCUBODES", OleDb.OleDbType.VarChar)).Value = rowDet("VOLCUBODES")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("DTREST", OleDb.OleDbType.VarChar)).Value = rowDet("DTREST")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDUABRDEFDES", OleDb.OleDbType.Integer)).Value = rowDet("IDUABRDEFDES")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDALMPF", OleDb.OleDbType.Integer)).Value = rowDet("IDALMPF")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDUBICACION", OleDb.OleDbType.Integer)).Value = rowDet("IDUBICACION")
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDPLANTA", OleDb.OleDbType.Integer)).Value = rowDet("IDPLANTA")
                        ' ToString turns a null into empty text and Trim drops surrounding spaces,
                        ' so this column is never sent as a database null.
                        gg_cm.Parameters.Add(New OleDb.OleDbParameter("IDPREFPROD", OleDb.OleDbType.VarChar)).Value = rowDet("IDPREFPROD").ToString().Trim()
                        ' 52 columns and 52 placeholders, in the same order as the parameters
                        ' added above; adding a column means adding its parameter at the matching
                        ' position.
                        gg_cm.CommandText = "INSERT INTO PF_DET_PEDIDOS ( IDPF, ITEMUABR, IDUABR, NUMCAT, IDCAT, CODCAT, DENCAT, RFNCLI, DENCLI, CODCLI, " & _
                                            "PRECIOUNIT, VOLCUBOUNIT, PESOUNIT, PRECIOREF, IMPORTREFCLI, VOLCUBOCLI, IDPROV, IDPRO, CODPRO, IDMOD, " & _
                                            "CODMOD, IDTAMANO, IDCOLOR, TIENESAT, ESTADO, CANTCLIREC, CANTCLI, CANTREC, CANT, DENTAMANO, " & _
                                            "DENCOLOR, IDFAM, IDSUBFAM, DESCUENTO, REFPROV, OBSERVACIONES, IMAGEN, CODHO, CODHOX, COSTECOMERCIAL, " & _
                                            "IMPORTREF, VOLCUBO, PESOEST, PORCOM, IDESTADO, VOLCUBODES, DTREST, IDUABRDEFDES, IDALMPF, IDUBICACION, " & _
                                            "IDPLANTA, IDPREFPROD ) " & _
                                            "VALUES ( ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                            "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                            "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                            "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                            "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
                                            "?, ? )"
                        gg_cm.Transaction = tx
                        ' Each detail insert joins the header's transaction, so the header and all
                        ' its details commit or roll back together.
                        gg_cm.ExecuteNonQuery()
                        gg_cm.Parameters.Clear()
                    Next
                    'Realizamos el commit o fijamos los cambios, es decir, insertamos los datos
                    tx.Commit()
                    ' Cleared after commit so a later failure does not try to roll back a
                    ' transaction that has already finished; the next header opens a new one.
                    tx = Nothing
                Next
            Next

            ' Reached only after every copy has committed; an exception skips it.
            Call Me.ReloadComboItems()

        Catch ex As Exception
            'Deshacemos los cambios, es decir no insertamos los datos
            If tx IsNot Nothing Then tx.Rollback()
            ' TargetSite names the method where the exception was raised, which may be a library
            ' method rather than this one.
            Call DataLayer.DL_General.escribirFicheroLog("Error en " & ex.TargetSite.Name & ". Mensaje de error: " & ex.ToString())
            ' Rethrown so that OnSubmitClick shows the failure to the user.
            Throw
        Finally
            ' Runs after success and after the rethrow alike, so the button does not stay
            ' disabled.
            Me.btnDuplicarPedido.Enabled = True
        End Try

    End Sub


End Class
End Namespace
