' Imports supplier catalogue tariffs into the LanneRix database. It decrypts the list of
' authorised catalogue codes and keeps the .mdb files in gg_rutaCatalogosLanneRix whose name
' prefix is in that list. For each kept file it calls ApplyTariffUpdates when the catalogue is
' already recorded. Otherwise, when the name has three parts, it inserts the catalogue row, twelve
' catalogue-level tariffs and per-entity tariffs, using the getTarifaLannerix defaults for any
' slot the file lacks. Afterwards it deletes unauthorised catalogue and tariff rows for the
' supplier coded by tarAND_NO.id. All database work goes through the shared globals gg_cnLanneRix,
' gg_cnCatalogo, gg_ad and CurrentCommand, and progress is shown on the main form's GroupPanel.
Imports nspaceLannerix.DataLayer.DL_Actualizaciones
Imports nspaceLannerix.DataLayer.DL_Aranceles
Imports nspaceLannerix.DataLayer.DL_InventarioAlfresco
Imports nspaceLannerix.DataLayer.DL_Metadatos
Imports nspaceLannerix.DataLayer.DL_Productos
Imports nspaceLannerix.DataLayer.DL_RolesPerfiles


Namespace DataLayer
    Partial Public Class DL_General

#Region "Funciones públicas"

        ''' <summary>
        ''' Loads the tariffs of every authorised supplier catalogue found in the catalogue folder
        ''' into LanneRix. Any exception ends the whole import and is only written to the log. Rows
        ''' inserted before the failure stay in the database, since no transaction wraps the
        ''' inserts.
        ''' </summary>
        Public Shared Sub cargarTarifasFabricantesCatalogos(ByRef frmPpal As Form)
            Dim strCatAutorizados As String = ""
            Dim lgInfoCatalogo() As String = Nothing
            Dim strNomCatalogo As String = ""
            ' iLast holds three different values in turn: the supplier-code lookup result, then
            ' the first column of the supplier's catalogue row, then the trimmed supplier name.
            ' Each later insert takes whatever it holds at that moment.
            Dim iLast As Object = Nothing
            Try
                'Si tiene catálogo autorizado, cargamos las tarifas Catalogos_Fabricante de la bbdd LanneRix que aún no haya
                'creado en la bbdd Catalogo. Para ello buscamos las tablas e.eee_CatalogoX (donde X es el código de catálogo) 
                'que existen en la carpeta de catálogos y que pertenecen a los catálogos autorizados.
                Dim dirInfo As New System.IO.DirectoryInfo(gg_rutaCatalogosLanneRix)
                ' A pattern with a three-letter extension also returns files whose extension only
                ' begins with mdb. A missing folder throws here, which ends the import through the
                ' catch with only a log entry.
                Dim aFiles = dirInfo.GetFiles("*.mdb")
                ' The authorised codes are decrypted from globals into unmanaged memory and read
                ' back as an ANSI string. If the returned pointer is zero, PtrToStringAnsi yields
                ' Nothing and the Trim below throws into the catch.
                strCatAutorizados = Runtime.InteropServices.Marshal.PtrToStringAnsi(Desencripta(gg_clave_desencripta_reg, gg_catalogosAutorizados))
                If strCatAutorizados.Trim.Length > 0 Then
                    lgInfoCatalogo = strCatAutorizados.Split(";")
                    ' A list with a trailing separator splits into an empty last element, which
                    ' ReDim Preserve drops by shrinking the upper bound to Length - 2. Example:
                    ' "FAB_P1;OTR_P2;" splits into three elements and keeps the first two. A list
                    ' without the trailing separator loses its last real code instead.
                    ReDim Preserve lgInfoCatalogo(lgInfoCatalogo.Length - 2)
                Else
                    ' An empty or blank authorised list ends the import silently, before any file
                    ' is matched or the progress panel is shown.
                    Exit Sub
                End If
                'Comprobamos si existen los ficheros de los catálogos autorizados
                Dim fFiles As New ArrayList
                ' Each .mdb file is kept only if its code appears in the authorised list. The
                ' ArrayList collects the FileInfo objects for the import loop below.
                For Each fiCatalogo In aFiles
                    Dim strCodCatalogo As String = ""
                    ' The code compared is everything before the last underscore, upper-cased: for
                    ' FAB_P1_X.mdb that is FAB_P1. Only the file name is upper-cased, so
                    ' authorised entries must already be upper case to match. A name without an
                    ' underscore gives LastIndexOf = -1, so Substring throws and the whole import
                    ' stops in the catch.
                    strCodCatalogo = fiCatalogo.Name.Substring(0, fiCatalogo.Name.LastIndexOf("_")).ToUpper
                    If Array.IndexOf(lgInfoCatalogo, strCodCatalogo) <> -1 Then
                        fFiles.Add(fiCatalogo)
                    End If
                Next

                ' The message appears only when no .mdb file matched an authorised code. The
                ' progress panel has not been shown yet at this point.
                If fFiles.Count = 0 Then
                    Msg("342_141", "342_157", botones.OKOnly, iconos.Alerta, tipoMsg.msgGeneral) 'No existen catálogos autorizados en la ruta actual
                    Exit Sub
                End If

                Dim ds As New DataSet

                ' The three tables are loaded once into the in-memory DataSet and never refilled,
                ' so the existence checks inside the loop do not see rows inserted during this
                ' run. gg_ad is a shared global and is replaced by each new adapter.
                gg_ad = New OleDb.OleDbDataAdapter("select * from " & strTablaTarifas & " order by 1", gg_cnLanneRix)
                gg_ad.Fill(ds, "342_141")
                gg_ad = New OleDb.OleDbDataAdapter("select * from " & strTablaCatalogosFabricante, gg_cnLanneRix)
                gg_ad.Fill(ds, "342_150")
                gg_ad = New OleDb.OleDbDataAdapter("select * from " & strTablaCatalogosFabricanteTarifas, gg_cnLanneRix)
                gg_ad.Fill(ds, "342_156")

                'Obtenemos las tarifas por defecto
                Dim tarCampania_NO As strucTarifas = getTarifaLannerix(tbAmortizacionCampania_NO)
                Dim tarCopyright_NO As strucTarifas = getTarifaLannerix(tbCopyright_NO)
                Dim tarFormacion_NO As strucTarifas = getTarifaLannerix(tbFormacion_NO)
                Dim tarMedia_NO As strucTarifas = getTarifaLannerix(tbCotaMedia_NO)
                Dim tarServicios_NO As strucTarifas = getTarifaLannerix(tbSatelites_NO)
                Dim tarSis_NO As strucTarifas = getTarifaLannerix(tbServicioSi_NO)
                Dim tarAdd_NO As strucTarifas = getTarifaLannerix(tbAltasDesconexiones_NO)
                Dim tarCat_NO As strucTarifas = getTarifaLannerix(tbCineArteTeatro_NO)
                Dim tarAnt_NO As strucTarifas = getTarifaLannerix(tbADSLIpTv_NO)
                Dim tarInv_NO As strucTarifas = getTarifaLannerix(tbProgramacionEnClaro_NO)
                Dim tarRB_NO As strucTarifas = getTarifaLannerix(tbRB_NO)
                Dim tarAND_NO As strucTarifas = getTarifaLannerix(tbAND_NO)

                ' Casting frmPpal to the main form type throws InvalidCastException for any other
                ' form, which ends the import in the catch.
                Dim pnl As Panel = CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel
                Dim p As Point
                ' The panel is centred horizontally, but vertically it is raised by the full
                ' content height. Example: a 1000x800 form with a 400x300 ContentPanel gives x =
                ' 500 - 200 = 300 and y = 400 - 300 = 100.
                p = New Point((CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).Size.Width / 2) - (CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).ContentPanel.Size.Width / 2), (CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).Size.Height / 2) - (CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).ContentPanel.Size.Height))
                pnl.Location = p
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.Visible = True
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.BringToFront()
                ' Refresh paints the panel at once. The loop below does all its work inside this
                ' call, so each progress change is followed by an explicit Refresh.
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).Refresh()

                'Recorremos cada catátogo autorizado y buscamos en la bbdd de Catálogos si tiene tarifas de Canal, asociadas, y en el caso de existan las copiamos
                'en la tabla de Tarifas de Catálogos Fabricante de la bbdd LanneRix
                Dim tarifasCat As DataTable
                ' tarifas holds the current file's twelve catalogue-level tariffs in slot order.
                ' It is assigned only for catalogues not yet recorded, and the per-entity step
                ' compares against it by index.
                Dim tarifas As ArrayList
                Dim tarifasEntidad As ArrayList
                Dim strWhere As String
                Dim CodTarifa As String
                Dim CodFabTipoEntidad As String
                Dim tarCat As strucTarifas
                Dim valor As Object
                Dim bTablasExistentes As Boolean

                ' nFicheros counts files started, so the progress bar reaches 100 on the last
                ' file.
                Dim nFicheros As Integer = 0
                'Recorremos cada catátogo autorizado e introducimos sus datos en las tablas Catalogos_Fabricante y Catalogos_Fabricante_Tarifas
                For Each fiCat As IO.FileInfo In fFiles
                    'Obtenemos los datos del catálogo 
                    strNomCatalogo = fiCat.Name.Substring(0, fiCat.Name.IndexOf(fiCat.Extension))
                    Dim CatItem() As String = strNomCatalogo.Split("_")
                    nFicheros += 1
                    ' The division is floating point, and the result is rounded into the Integer
                    ' Value. With three files the bar shows 33, 67 and 100.
                    CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).MainProgress.Value = nFicheros * 100 / fFiles.Count
                    ' The label shows the translated caption followed by the supplier and period
                    ' parts of the file name.
                    CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).ProgressLabel.Text = traducir("342_151") & " " & CatItem(0).Trim & " - " & CatItem(1).Trim
                    CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.Refresh()

                    ' The flag is reset for each file, so a previous catalogue that passed the
                    ' table check cannot enable the per-entity step for this one.
                    bTablasExistentes = False
                    ' The trimmed supplier and period are matched against the DataSet copy loaded
                    ' before the loop, not against the live database.
                    Dim vCodCatFab() As DataRow = ds.Tables("342_162").Select("CodFabricante='" & CatItem(0).Trim & "' and Periodo='" & CatItem(1).Trim & "'")
                    ' A catalogue already in LanneRix only gets ApplyTariffUpdates. Nothing new is
                    ' inserted for it.
                    If vCodCatFab.Length > 0 Then
                        'Ya existe el catálogo en la tabla Catalogos_Fabricante de Lannerix. No insertamos los datos de las tarifas
                        ApplyTariffUpdates(tarAND_NO, ds, CatItem)

                    Else
                        'Tenemos que comprobar si el catálogo es bueno.
                        'Si el catálogo es malo, no existe la tabla Tarifas
                        gg_cnCatalogo = Conexion(fiCat.Name)
                        ' gg_cnCatalogo is replaced for every new catalogue file. Only a catalogue
                        ' that passes this table check sets bTablasExistentes and later gets
                        ' per-entity tariffs.
                        If DL_UtilBBDD.comprobarTablasBBDD(gg_cnCatalogo, "342_152") Then
                            bTablasExistentes = True
                            tarifasCat = getTarifasCatalogo(fiCat.Name)

                            ' When the catalogue yields no tariff data, getTarifasCatalogo returns
                            ' Nothing and every slot takes its default.
                            If tarifasCat IsNot Nothing Then
                                tarifas = New ArrayList
                                ' Each of the twelve lookups keeps the catalogue's own tariff when
                                ' getTarifaCatalogo finds one, and otherwise appends the default
                                ' for the same slot. So tarifas always ends with exactly twelve
                                ' entries, in the order of the defaults above.
                                valor = getTarifaCatalogo(tarifasCat, "342_157")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarCampania_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_163")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarCopyright_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_160")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarFormacion_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_141")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarMedia_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_139")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarServicios_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_162")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarSis_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_151")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarAdd_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, tbCineArteTeatro_NO)
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarCat_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_193")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarAnt_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_156")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarInv_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_190")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarRB_NO)
                                End If
                                valor = getTarifaCatalogo(tarifasCat, "342_153")
                                If valor IsNot Nothing Then
                                    tarifas.Add(CType(valor, strucTarifas))
                                Else
                                    tarifas.Add(tarAND_NO)
                                End If
                            Else
                                ' These are the same twelve defaults in the same order, so the
                                ' later index-based comparisons still line up.
                                tarifas = New ArrayList
                                tarifas.Add(tarCampania_NO)
                                tarifas.Add(tarCopyright_NO)
                                tarifas.Add(tarFormacion_NO)
                                tarifas.Add(tarMedia_NO)
                                tarifas.Add(tarServicios_NO)
                                tarifas.Add(tarSis_NO)
                                tarifas.Add(tarAdd_NO)
                                tarifas.Add(tarCat_NO)
                                tarifas.Add(tarAnt_NO)
                                tarifas.Add(tarInv_NO)
                                tarifas.Add(tarRB_NO)
                                tarifas.Add(tarAND_NO)
                            End If
                        Else
                            ' A catalogue that fails the table check also gets only defaults.
                            ' Since bTablasExistentes stays False, its per-entity tariffs are
                            ' never computed.
                            tarifas = New ArrayList
                            tarifas.Add(tarCampania_NO)
                            tarifas.Add(tarCopyright_NO)
                            tarifas.Add(tarFormacion_NO)
                            tarifas.Add(tarMedia_NO)
                            tarifas.Add(tarServicios_NO)
                            tarifas.Add(tarSis_NO)
                            tarifas.Add(tarAdd_NO)
                            tarifas.Add(tarCat_NO)
                            tarifas.Add(tarAnt_NO)
                            tarifas.Add(tarInv_NO)
                            tarifas.Add(tarRB_NO)
                            tarifas.Add(tarAND_NO)
                        End If

                        ' Only names with exactly three underscore parts are written. FAB_P1_X
                        ' qualifies, while FAB_P1 or FAB_P1_X_Y is read and then passed over
                        ' without any insert.
                        If CatItem.Length = 3 Then
                            'Hay que comprobar que no existe esa combinación de CodCatalogo y Periodo en la tabla Catalogos_Fabricante
                            Dim vCatFab() As DataRow = ds.Tables("342_155").Select("CodFabricante='" & CatItem(0).Trim & "' and Periodo='" & CatItem(1).Trim & "'")
                            ' The catalogue row is added only when the preloaded DataSet table has
                            ' no row with this supplier and period.
                            If vCatFab.Length = 0 Then
                                'Obtenemos el Código Fabricante
                                CurrentCommand = New OleDb.OleDbCommand("select CodFabricante from " & strTablaFabricantes & " where NomFabricante = ?", gg_cnLanneRix)
                                ' The supplier is looked up by its untrimmed name part, whereas a
                                ' new supplier's stored code below is the trimmed one. The
                                ' connection is opened only if closed, and this method leaves it
                                ' open for the inserts that follow.
                                CurrentCommand.Parameters.AddWithValue("@NomFabricante", CatItem(0))
                                If gg_cnLanneRix.State = ConnectionState.Closed Then
                                    gg_cnLanneRix.Open()
                                End If
                                ' ExecuteScalar returns the first column of the first row, or
                                ' Nothing when no supplier row matches.
                                iLast = CurrentCommand.ExecuteScalar
                                Dim strCodFab As String
                                ' Not applies only to the Is DBNull test, so the block runs
                                ' exactly when the lookup returned Nothing, that is, for a
                                ' supplier not yet in the supplier table.
                                If Not iLast Is DBNull.Value AndAlso iLast Is Nothing Then
                                    ' For a new supplier, the trimmed name part itself becomes its
                                    ' code. actualizarDatosFabricante receives the full catalogue
                                    ' name together with that code.
                                    strCodFab = CatItem(0).Trim
                                    'Seleccionamos los datos del nuevo fabricante 
                                    actualizarDatosFabricante(strNomCatalogo, strCodFab)
                                    'Copiamos sus tarifas de fabricante de la bbdd Catalogo a la bbdd lannerix (tabla tarifas y tabla Catalogos_Fabricantes Tarifas)
                                    CurrentCommand = gg_cnLanneRix.CreateCommand
                                    CurrentCommand = New OleDb.OleDbCommand("select * from " & strTablaCatalogosFabricante & " where CodFabricante = ?", gg_cnLanneRix)
                                    CurrentCommand.Parameters.AddWithValue("@CodFabricante", strCodFab)
                                    If gg_cnLanneRix.State = ConnectionState.Closed Then
                                        gg_cnLanneRix.Open()
                                    End If
                                    ' iLast now holds the first column of the first matching row,
                                    ' or Nothing when there is none. Either way, that value is the
                                    ' key used by the tariff inserts just below.
                                    iLast = CurrentCommand.ExecuteScalar

                                    ' All twelve slots are inserted for the new supplier. The
                                    ' two-argument If writes a Nothing id or value as an empty
                                    ' string.
                                    For Each tar In tarifas
                                        tarCat = CType(tar, strucTarifas)
                                        ' The insert has no column list, so the three positional
                                        ' parameters must follow the table's column order. OleDb
                                        ' binds parameters by position, not by name.
                                        CurrentCommand = New OleDb.OleDbCommand("INSERT INTO " & strTablaCatalogosFabricanteTarifas & " VALUES (?,?,?)", gg_cnLanneRix)
                                        CurrentCommand.Parameters.AddWithValue("@CodCatalogoFab", iLast)
                                        CurrentCommand.Parameters.AddWithValue("@CodTarifa", If(tarCat.id, ""))
                                        CurrentCommand.Parameters.AddWithValue("@Valor", If(tarCat.valor, ""))
                                        CurrentCommand.ExecuteNonQuery()
                                    Next
                                    ' From here on iLast holds the trimmed name, so the catalogue
                                    ' row below is stored under the same code as the new supplier.
                                    iLast = strCodFab
                                End If
                                ' For a supplier that already existed, iLast still holds the code
                                ' found by the name lookup.
                                CurrentCommand = New OleDb.OleDbCommand("INSERT INTO " & strTablaCatalogosFabricante & " VALUES (?,?);", gg_cnLanneRix)
                                ' iLast is either the supplier code from the lookup above or the
                                ' new supplier's code set in the new-supplier branch.
                                CurrentCommand.Parameters.AddWithValue("@CodFabricante", iLast)
                                ' The period is stored untrimmed, as it appears in the file name,
                                ' while the duplicate checks above trimmed it.
                                CurrentCommand.Parameters.AddWithValue("@Periodo", CatItem(1))
                                CurrentCommand.ExecuteNonQuery()

                                'Introducimos sus tarifas en la tabla Catalogos_Fabricante_Tarifa
                                CurrentCommand = New OleDb.OleDbCommand("select codCatalogoAut from " & strTablaCatalogosFabricante & " where CodFabricante = ? and Periodo = ?", gg_cnLanneRix)
                                CurrentCommand.Parameters.AddWithValue("@CodFabricante", iLast)
                                CurrentCommand.Parameters.AddWithValue("@Periodo", CatItem(1))
                                If gg_cnLanneRix.State = ConnectionState.Closed Then
                                    gg_cnLanneRix.Open()
                                End If
                                ' A Nothing result converts to 0, so iLastCat is 0 when the
                                ' read-back finds no row.
                                Dim iLastCat As Integer = CurrentCommand.ExecuteScalar
                                For Each tar In tarifas
                                    tarCat = CType(tar, strucTarifas)
                                    ' A value that already contains the marker string is written
                                    ' unchanged. One without it is skipped when blank and
                                    ' otherwise gets the prefix string prepended. A Nothing value
                                    ' makes IndexOf throw, which ends the import in the catch.
                                    If tarCat.valor.IndexOf("342_188") = -1 Then
                                        If tarCat.valor.Trim.Length = 0 Then
                                            Continue For
                                        Else
                                            tarCat.valor = "342_170" & tarCat.valor
                                        End If
                                    End If
                                    ' Unlike the new-supplier inserts above, these rows reference
                                    ' the catalogue key iLastCat.
                                    CurrentCommand = New OleDb.OleDbCommand("INSERT INTO " & strTablaCatalogosFabricanteTarifas & " VALUES (?,?,?)", gg_cnLanneRix)
                                    CurrentCommand.Parameters.AddWithValue("@CodCatalogoFab", iLastCat)
                                    CurrentCommand.Parameters.AddWithValue("@CodTarifa", If(tarCat.id, ""))
                                    CurrentCommand.Parameters.AddWithValue("@Valor", tarCat.valor)
                                    CurrentCommand.ExecuteNonQuery()
                                Next

                                ' Per-entity tariffs are computed only for catalogues whose tables
                                ' passed the check, and only when getTarifaEntidad returns a table
                                ' for the file.
                                If bTablasExistentes Then
                                    'Si el catálogo es bueno, calculamos y actualizamos las Tarifas Fabricante del Catalogo insertado en Lannerix
                                    Dim dCat As DataTable = getTarifaEntidad(fiCat.Name)
                                    If dCat IsNot Nothing Then
                                        ' The starting pair of entity type and condition decides
                                        ' the first row's path. When both are non-blank the row is
                                        ' compared with them; otherwise its keys are read straight
                                        ' from the row.
                                        CodTarifa = ""
                                        CodFabTipoEntidad = strtbCatalogosFabricantes
                                        strWhere = "342_201"
                                        tarifasEntidad = New ArrayList
                                        Dim i As Integer = 0

                                        For Each fDCat As DataRow In dCat.Rows
                                            i += 1
                                            ' Sub-progress advances per row: the fourth of eight
                                            ' rows shows 4 * 100 / 8 = 50.
                                            CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).SubProgress.Value = i * 100 / dCat.Rows.Count
                                            CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).PathLabel.Text = traducir("342_165") & " " & fDCat("342_174")
                                            CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.Refresh()
                                            ' And evaluates both sides, and both keys must be
                                            ' non-blank for the skip test to run.
                                            If CodFabTipoEntidad.Trim.Length > 0 And strWhere.Trim.Length > 0 Then
                                                ' A row is skipped when its two key columns equal
                                                ' the current pair. Otherwise the pair and the
                                                ' entity tariff code are taken from the row, and
                                                ' tarifasEntidad is restarted so the new group gets
                                                ' a fresh list.
                                                If CodFabTipoEntidad = fDCat("342_152") And strWhere = fDCat("342_153") Then
                                                    Continue For
                                                Else
                                                    CodFabTipoEntidad = fDCat("342_150")
                                                    strWhere = fDCat("342_151")
                                                    CodTarifa = fDCat("342_194")
                                                    tarifasEntidad = New ArrayList
                                                End If
                                            Else
                                                ' This path does not restart tarifasEntidad, so any
                                                ' entries already added remain in it.
                                                CodFabTipoEntidad = fDCat("342_174")
                                                strWhere = fDCat("342_153")
                                                CodTarifa = fDCat("342_162")
                                            End If

                                            Dim valorTarifa As Object = Nothing
                                            'Buscamos e insertamos las tarifas
                                            valorTarifa = getTarifaEntidad(dCat, tbAmortizacionCampania_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarCampania_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, "342_150", CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarCopyright_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, tbFormacion_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarFormacion_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, "342_140", CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarMedia_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, tbSatelites_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarServicios_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, "342_197", CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarSis_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, tbAltasDesconexiones_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarAdd_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, "342_138", CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarCat_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, tbADSLIpTv_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarAnt_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, "342_137", CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarInv_NO)
                                            End If
                                            valorTarifa = getTarifaEntidad(dCat, tbRB_NO, CodFabTipoEntidad, strWhere)
                                            If valorTarifa IsNot Nothing Then
                                                tarifasEntidad.Add(CType(valorTarifa, strucTarifas))
                                            Else
                                                tarifasEntidad.Add(tarRB_NO)
                                            End If

                                            ' j walks tarifas in step with tarifasEntidad, so the
                                            ' two lists are compared slot by slot.
                                            Dim j As Integer = 0
                                            For Each oTar In tarifasEntidad
                                                tarCat = CType(oTar, strucTarifas)
                                                ' When an entity tariff equals the catalogue-level
                                                ' tariff in the same slot, it is prefixed with the
                                                ' marker string that the catalogue-level loop tests.
                                                ' This is skipped if it already contains the other
                                                ' marker checked here. tarifas is an ArrayList, so
                                                ' tarifas(j).valor is resolved late-bound at run
                                                ' time.
                                                If tarCat.valor = tarifas(j).valor Then
                                                    If tarCat.valor.IndexOf("342_155") = -1 Then
                                                        tarCat.valor = "342_188" & tarCat.valor
                                                    End If
                                                End If
                                                j += 1
                                                'Insertamos en la tabla Catalogos_Fabricante_Tarifa
                                                CurrentCommand = New OleDb.OleDbCommand("INSERT INTO " & strTablaCatalogosFabricanteTarifas & " VALUES (?,?,?,?,?,?)", gg_cnLanneRix)
                                                CurrentCommand.Parameters.AddWithValue("@CodCatalogoFab", iLastCat)
                                                CurrentCommand.Parameters.AddWithValue("@CodFabTipoEntidad", CodFabTipoEntidad)
                                                CurrentCommand.Parameters.AddWithValue("@Where", strWhere)
                                                CurrentCommand.Parameters.AddWithValue("@CodTarifaEntidad", CodTarifa)
                                                CurrentCommand.Parameters.AddWithValue("@CodTarifa", If(tarCat.id, ""))
                                                CurrentCommand.Parameters.AddWithValue("@Valor", If(tarCat.valor, ""))
                                                CurrentCommand.ExecuteNonQuery()
                                            Next
                                        Next
                                        ' Sub-progress and its label are reset after each
                                        ' catalogue, so the next one starts from zero.
                                        CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).SubProgress.Value = 0
                                        CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).PathLabel.Text = traducir("342_193")
                                        CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.Refresh()
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' After all files the sub-bar is forced to 100, whatever number of catalogues was
                ' inserted.
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).SubProgress.Value = 100
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).SubProgress.Refresh()
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).ProgressLabel.Text = traducir("342_192")
                CType(frmPpal, nspaceLannerix.Lannerix.Lannerix).GroupPanel.Refresh()
                ' This runs once, after every catalogue has been handled. The progress panel is
                ' left visible, since no path in this method hides it.
                obtenerDescripcion_VigenteFabricanteCatalogo_mysql()

                'Eliminamos las tarifas que pertenecen a tipos que ya no existen en los catálogos no autorizados
                ' de los catálogos autorizados (ya duplicadas en la entidad correspondiente)
                Dim dCao As New DataSet
                ' The clean-up targets only the supplier coded by tarAND_NO.id, with Nothing sent
                ' as an empty string. It picks that supplier's catalogues whose code is absent
                ' from the authorised-client table.
                Dim aDevol As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("select CodCatalogo from " & strTablaCatalogosFabricante & " where CodFabricante = ? and not CodCatalogo IN (Select CodCatalogo from " & strTablaCatalogosAutorizadosCliente & ")", gg_cnLanneRix)
                aDevol.SelectCommand.Parameters.AddWithValue("@CodFabricante", If(tarAND_NO.id, ""))
                aDevol.Fill(dCao, "342_173")
                Dim dRow As DataRow
                ' For each such catalogue, its tariff rows carrying that supplier's tariff code
                ' are deleted first. After that, catalogue rows whose period is not authorised for
                ' the row's client code are removed.
                For Each dRow In dCao.Tables("342_204").Rows
                    CurrentCommand = New OleDb.OleDbCommand("delete from " & strTablaCatalogosFabricanteTarifas & " where CodCatalogoFab = ? and CodTarifa = ?", gg_cnLanneRix)
                    CurrentCommand.Parameters.AddWithValue("@CodCatalogoFab", dRow("342_155"))
                    CurrentCommand.Parameters.AddWithValue("@CodTarifa", If(tarAND_NO.id, ""))
                    CurrentCommand.ExecuteNonQuery()

                    ' The two question marks bind by position: supplier code first, then the
                    ' client's supplier code. The differing parameter names have no effect.
                    aDevol = New OleDb.OleDbDataAdapter("select Descripcion from " & strTablaCatalogosFabricante & " where CodFabricante = ? and not Periodo IN (Select Periodo from " & strTablaCatalogosAutorizadosCliente & " where CodFabricante = ?)", gg_cnLanneRix)
                    aDevol.SelectCommand.Parameters.AddWithValue("@CodFabricante", If(tarAND_NO.id, ""))
                    aDevol.SelectCommand.Parameters.AddWithValue("@CodFabricanteCliente", dRow("342_193"))

                    ' The periods found are filled into a table of dCao that is reused on every
                    ' outer pass.
                    aDevol.Fill(dCao, "342_155")
                    For Each dRowDoble As DataRow In dCao.Tables("342_155").Rows
                        ' Each returned period is deleted for the same supplier, using the period
                        ' column of the returned row.
                        CurrentCommand = New OleDb.OleDbCommand("delete from " & strTablaCatalogosFabricante & " where Periodo = ? and CodFabricante = ?", gg_cnLanneRix)
                        CurrentCommand.Parameters.AddWithValue("@Periodo", dRowDoble("342_147"))
                        CurrentCommand.Parameters.AddWithValue("@CodFabricante", If(tarAND_NO.id, ""))
                        CurrentCommand.ExecuteNonQuery()
                    Next

                    ' Fill appends to an existing table, so it is cleared after each pass. Without
                    ' this, periods from earlier catalogues would be deleted again.
                    dCao.Tables("342_155").Clear()
                Next

            Catch ex As Exception
                ' The log line joins the failing method's name from TargetSite with the full
                ' exception text. The progress panel keeps whatever state it had when the
                ' exception occurred.
                escribirFicheroLog("342_168" & ex.TargetSite.Name & "342_200" & ex.ToString)
            End Try
        End Sub

#End Region


#Region "Procedimientos Privados"


#End Region


    End Class


End Namespace
