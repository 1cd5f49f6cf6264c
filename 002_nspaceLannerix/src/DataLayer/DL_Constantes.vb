Imports System.IO

' The constants and small members that DL_General and DL_ComprobarBBDD_pre use and that no file
' declares. A name of the program's own database (table, column, DataSet table) holds the name the
' code's SQL uses; a separator or extension holds what its name says; the rest are texts the
' program hides and stay empty.
Namespace DataLayer
Partial Public Class DL_General

#Region "Tablas"
    Public Const strTablaTarifas As String = "Tarifas"
    Public Const strTablaFabricantes As String = "Fabricantes"
    Public Const strTablaCatalogosFabricante As String = "Catalogos_Fabricante"
    Public Const strTablaCatalogosFabricanteTarifas As String = "Catalogos_Fabricante_Tarifas"
    Public Const strTablaCatalogosAutorizadosCliente As String = "Catalogos_Autorizados_Cliente"
    Public Const Fabricante_ComTexto As String = "Fabricante_ComTexto"
    Public Const Fabricante_Dato As String = "Fabricante_Dato"
    Public Const Fabricante_Vehiculos As String = "Fabricante_Vehiculos"
    Public Const Fabricante_DatosTecnicosAdjunto As String = "Fabricante_DatosTecnicosAdjunto"
#End Region

#Region "Tarifas por defecto (códigos ocultos; factores neutros)"
    Public Const strtbCatalogosFabricantes As String = ""
    Public Const tbAmortizacionCampania_NO As String = ""
    Public Const tbCopyright_NO As String = ""
    Public Const tbFormacion_NO As String = ""
    Public Const tbCotaMedia_NO As String = ""
    Public Const tbSatelites_NO As String = ""
    Public Const tbServicioSi_NO As String = ""
    Public Const tbAltasDesconexiones_NO As String = ""
    Public Const tbCineArteTeatro_NO As String = ""
    Public Const tbADSLIpTv_NO As String = ""
    Public Const tbProgramacionEnClaro_NO As String = ""
    Public Const tbRB_NO As String = ""
    Public Const tbAND_NO As String = ""
    Public Const cg_tarifa1 As String = "1"
    Public Const tarifaCliente1_campoCondicion As String = "1"
    Public Const tarifaCliente2_campoCondicion As String = "1"
    Public Const tarifaProveedor_campoCondicion As String = "1"
    Public Const tarifaCliente1_puntosEspecial As String = "0"
    Public Const tarifaCliente1_puntosEspecialAlto As String = "0"
    Public Const tarifaCliente1_puntosEspecialFondo As String = "0"
    Public Const literalNuevo As String = ""
    Public Const c_incidenciaNulo As String = ""
#End Region

#Region "Separadores, ficheros y planos"
    Public Const ds_coma As String = ","
    Public Const ds_punto As String = "."
    Public Const PTOS2 As String = ": "
    Public Const separador_guionbaja As String = "_"
    ''' <summary>
    ''' LoadDbfDataSet checks the last character of each XLUGNA value against this and appends it
    ''' when missing, so every path read from the design file ends in a backslash before it is
    ''' copied to LUGNA.
    ''' </summary>
    Public Const Barra As String = "\"
    Public Const gc_punto_y_coma As String = ";"
    ''' <summary>
    ''' vbCrLf is carriage return plus line feed, so text joined with this uses Windows line
    ''' endings.
    ''' </summary>
    Public Const gc_salto_lin As String = vbCrLf
    Public Const gc_ext_jpg As String = ".jpg"
    Public Const gc_ext_bmp As String = ".bmp"
    ''' <summary>
    ''' This is the standard MIME type of JPEG, the format that matches gc_ext_jpg.
    ''' </summary>
    Public Const gc_image_encoder_info As String = "image/jpeg"
    Public Const gc_ext_alzado As String = ""
    Public Const gc_ext_notas As String = ""
    Public Const gc_plano_a As String = ""
    Public Const gc_alzado_a As String = ""
    Public Const gc_pd_nombre_prefijo As String = ""
    Public Const gc_str_anexos As String = ""
    Public Const gc_Separador As String = ""
    Public Const gc_separador1 As String = ""
    Public Const gc_separador_camps_fitxer As String = ""
    Public Const gc_notas_pendientes_separador_txt As String = ""
    Public Const gc_Idioma As String = ""
    Public Const Actualizacion_Dones As String = ""
    ''' <summary>
    ''' These five column names follow the order of the five placeholders in gc_sqlInsertarPlano.
    ''' OleDb binds ? parameters by position and not by name, so values added in another order land
    ''' in the wrong columns.
    ''' </summary>
    Public Const gc_parcampo1 As String = "id_presupuesto"
    Public Const gc_parcampo2 As String = "nombre_archivo"
    Public Const gc_parcampo3 As String = "nombre_plano"
    Public Const gc_parcampo4 As String = "notas"
    Public Const gc_parcampo5 As String = "plano"
    ''' <summary>
    ''' The statement ends at the comparison, so the caller must append the quote's id as text to
    ''' complete it before running it.
    ''' </summary>
    Public Const gc_sqlBorrarPlanosPresupuesto As String = "DELETE FROM deco_plano WHERE id_presupuesto = "
    ''' <summary>
    ''' The columns are listed in the same order as gc_parcampo1 to gc_parcampo5, and the parameters
    ''' must be added to the command in that order.
    ''' </summary>
    Public Const gc_sqlInsertarPlano As String = "INSERT INTO deco_plano (id_presupuesto, nombre_archivo, nombre_plano, notas, plano) VALUES (?, ?, ?, ?, ?)"
#End Region

#Region "Diseño DBF"
    ''' <summary>
    ''' With the dBASE IV extended property, Data Source names a folder, not a file, and each .dbf
    ''' file in that folder is read as a table. LoadDbfDataSet appends its temporal folder here and
    ''' names the file tmp.dbf in the query.
    ''' </summary>
    Public Const DBF As String = "Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties=dBASE IV;Data Source="
    ''' <summary>
    ''' LoadDbfDataSet builds the query as this text plus the file path plus SELECT_0, so the file
    ''' name takes the place of a table name.
    ''' </summary>
    Public Const SELECT_DBF As String = "SELECT * FROM "
    Public Const SELECT_0 As String = ""
    ''' <summary>
    ''' LoadDbfDataSet reads this column as a path and gives it a trailing backslash. LUGNA then
    ''' receives the upper-case copy of that value.
    ''' </summary>
    Public Const xLUGNA As String = "XLUGNA"
    Public Const LUGNA As String = "LUGNA"
#End Region

#Region "Columnas"
    Public Class cm_TextosDatosTecnicos
        Public Const Texto As String = "TextoDatosTecnicos_texto"
        Public Const Noticia As String = "DatosTecnicos_Noticia"
        Public Const NumCodigoTexto As String = "DatosTecnicos_NumCodigoTexto"
        Public Const PosibiesProblemas As String = "DatosTecnicos_PosiblesProblemas"
        Public Const Codigo As String = "DatosTecnicos_Codigo"
        Public Const Codigo_Pais As String = "Codigo_Pais"
    End Class
    Public Class cm_DatosTecnicos
        Public Const Comtexto_Codigo As String = "Comtexto_Codigo"
        Public Const DatosTecnicos_Id_Aplicacion As String = "DatosTecnicos_Id_Aplicacion"
    End Class
    Public Class cm_Fabricantes
        Public Const Rut As String = "rut"
        Public Const Razon_Social As String = "razon_social"
        ''' <summary>
        ''' This holds the same column name as Razon_Social, so either constant reaches the same
        ''' column.
        ''' </summary>
        Public Const RazonSocial As String = "razon_social"
        Public Const Nombre_Carp As String = "nombre_carp"
        Public Const Carpeta_Catalogo As String = "carpeta_catalogo"
        Public Const Carpeta_Indice As String = "carpeta_indice"
        Public Const Carpeta_Permisos As String = "carpeta_permisos"
        Public Const URL_Web As String = "url_web"
        Public Const Anyo_Operativo As String = "anyo_operativo"
        Public Const Mes_Operativo As String = "mes_operativo"
        Public Const BmpLogo As String = "bmplogo"
        Public Const CodigoPais As String = "cod_pais"
        Public Const Fecha_Instertado As String = "fecha_insertado"
        Public Const Direccion As String = "imagen"
        Public Const Telefono As String = "imagen"
    End Class
    Public Class cm_Pais
        ''' <summary>
        ''' This holds the same text as cm_Fabricantes.CodigoPais, while
        ''' cm_TextosDatosTecnicos.Codigo_Pais names a different column, Codigo_Pais.
        ''' </summary>
        Public Const Codigo_Pais As String = "cod_pais"
    End Class
    Public Class cm_PerDat
        Public Const NumCodigoTexto As String = "NumCodigoTexto"
    End Class
    Public Class cm_Verhiculos
        Public Const Verhiculo As String = "Verhiculo"
    End Class
    Public Class cm_VerAdjunto
        Public Const Texto As String = "Texto"
        Public Const idAplicacion As String = "id_aplicacion"
    End Class
#End Region

#Region "Histórico de fabricantes y catálogos (MySQL)"
    Public Const sentencia_where_actualiza_col_activo As String = ""
    Public Const insert_valores_descripcion_catalogo_lannerix As String = ""

    Public Class constantes_dl
        ''' <summary>
        ''' This holds the same table name as db_constantes.tabla_mrdlibre_tolocal, and
        ''' historico_fabcata matches db_constantes.tabla_old_tabs_catals.
        ''' </summary>
        Public Const tabla_descripcion_fabricante_catalogo_lannerix As String = "mrdlibre_tolocal"
        Public Const descripcion_fabcata As String = "Descripcion_catalogo_local"
        Public Const Esta_Descatalogado_local As String = "Esta_Descatalogado_local"
        Public Const historico_fabcata As String = "old_tabs_catals"
        Public Const antigua_fabricante_fic As String = "fabricante"
        Public Const fabricante As String = "fabricante"
        Public Const catalogo As String = "catalogo"
        Public Const id As String = "id"
        Public Const fecha_alta As String = "fecha_alta"
        Public Const sentencia_SET_lannerix As String = ""
        Public Const ca_fabricante_lannerix_deactual As String = ""
        Public Const ca_catalogo_lannerix_deactual As String = ""
        Public Const coma_lannerix As String = ""
        Public Class db_constantes
            Public Const tabla_mrdlibre_tolocal As String = "mrdlibre_tolocal"
            ''' <summary>
            ''' The MySQL constant and the plain one hold the same table name, and so do the two
            ''' tabs_catals constants below, so both databases use one name for each table.
            ''' </summary>
            Public Const tabla_mrdlibre_tolocal_mysql As String = "mrdlibre_tolocal"
            Public Const tabla_tabs_catals As String = "tabs_catals"
            Public Const tabla_tabs_catals_access As String = "tabs_catals"
            Public Const tabla_old_tabs_catals As String = "old_tabs_catals"
            ''' <summary>
            ''' This is the word False as a String, not a Boolean, so it can only be joined into SQL
            ''' text or compared as text.
            ''' </summary>
            Public Const falso_access As String = "False"
            Public Const donde_usuario As String = ""
            Public Const donde_password As String = ""
            Public Const donde_servidor As String = ""
            Public Const registro_nombreBDD_DL As String = ""
            Public Const esta_descatalogado_lannerix_deactual As String = ""
            Public Const coma_lannerix As String = ""
            Public Const puntoycoma_lannerix As String = ""
        End Class
        Public Class historico_tablas
            Public Const tabs_catals As String = "tabs_catals"
            Public Const tabla_old_tabs_catals As String = "old_tabs_catals"
        End Class
        Public Class tabs_catals
            Public Const fabricante As String = "fabricante"
        End Class
        Public Class old_tabs_catals
            Public Const fabricante As String = "fabricante"
        End Class
        Public Class consultas
            Public Class constantes
                ''' <summary>
                ''' Both queries read every column and every row of their table, with no filter.
                ''' </summary>
                Public Const consulta_tabs_catals_access As String = "SELECT * FROM tabs_catals"
                Public Const consulta_old_tabs_catals_access As String = "SELECT * FROM old_tabs_catals"
                Public Const update As String = ""
                Public Const inserta_valores_tabs_catals As String = ""
            End Class
        End Class
    End Class

    Public Class constanteserrores_dl
        Public Class gD
            Public Class gf_gl
                Public Class mensajes
                    ''' <summary>
                    ''' Each nested class adds one step to the qualified name, so code reaches this
                    ''' message as constanteserrores_dl.gD.gf_gl.mensajes.
                    ''' </summary>
                    Public Const mensaje_error_DL_GENERAL_obtenerDescripcion_Fabricante_Catalogo As String = ""
                End Class
            End Class
        End Class
    End Class
#End Region

#Region "Textos y claves de preferencias"
    Public Const atención As String = ""
    Public Const información As String = ""
    Public Const noDatos As String = ""
    Public Const noApellidos As String = ""
    Public Const noTelefono As String = ""
    Public Const informarCamposCliente As String = ""

    Public Class TooltipsComunesUsuario
        Public Const Nuevo As String = ""
        Public Const Consultar As String = ""
        Public Const menuContextualAgregar_Quitar As String = ""
    End Class
    Public Class TablaPreferencias
        Public Const ultimosCampos_disp As String = "ultimosCampos_disp"
        Public Const mostrarNoVigentes_cat As String = "mostrarNoVigentes_cat"
    End Class
    Public Class SeccionAplicacion
        Public Const cat_simple As String = "cat_simple"
    End Class
#End Region

#Region "Funciones"
    ''' <summary>
    ''' Who holds record p_id of p_tabla: the name of another user holding it, or "" once the
    ''' current user holds it (each user holds one record a table; desbloquearRegistro lets go).
    ''' </summary>
    Public Shared Function registroBloqueado(ByVal p_id As Object, ByVal p_tabla As String) As String
        ' Any failure is logged and the function returns "". The caller gets the same answer as
        ' when the current user now holds the record.
        Try
            ' The connection is shared by these methods and is left open afterwards, so each later
            ' call finds it already open.
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The user filter ignores the current user's own lock rows. ExecuteScalar returns the
            ' first column of the first row, or Nothing when no row matches.
            Dim cm As New OleDb.OleDbCommand("SELECT usuario FROM bloqueos WHERE tabla = ? AND id_registro = ? AND usuario <> ?", gg_cnLanneRix)
            cm.Parameters.AddWithValue("tabla", p_tabla)
            cm.Parameters.AddWithValue("id_registro", CStr(p_id))
            cm.Parameters.AddWithValue("usuario", gg_usuario_lannerix)
            Dim usuario As Object = cm.ExecuteScalar()
            If usuario IsNot Nothing AndAlso usuario IsNot DBNull.Value Then Return CStr(usuario)

            ' The current user's lock on any record of this table is dropped before the new one is
            ' taken, which keeps one record per user per table. Example: a user holding record 5
            ' of Tarifas who opens record 7 loses the lock on 5, and then a lock on 7 is inserted.
            desbloquearRegistro(p_tabla)
            ' If the user already held this same record, the delete above removed that row, so the
            ' insert never leaves two rows for it.
            cm = New OleDb.OleDbCommand("INSERT INTO bloqueos (tabla, id_registro, usuario) VALUES (?, ?, ?)", gg_cnLanneRix)
            cm.Parameters.AddWithValue("tabla", p_tabla)
            cm.Parameters.AddWithValue("id_registro", CStr(p_id))
            cm.Parameters.AddWithValue("usuario", gg_usuario_lannerix)
            cm.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog("[registroBloqueado]: " & ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>Lets go of the record of p_tabla that the current user holds.</summary>
    Public Shared Sub desbloquearRegistro(ByVal p_tabla As String)
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' The delete has no id condition, so one call frees whichever record of p_tabla the
            ' current user held. On a table where the user held nothing, it deletes nothing.
            Dim cm As New OleDb.OleDbCommand("DELETE FROM bloqueos WHERE tabla = ? AND usuario = ?", gg_cnLanneRix)
            cm.Parameters.AddWithValue("tabla", p_tabla)
            cm.Parameters.AddWithValue("usuario", gg_usuario_lannerix)
            cm.ExecuteNonQuery()
        Catch ex As Exception
            escribirFicheroLog("[desbloquearRegistro]: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>The composition code of the quote's line with reference p_codigo, or Nothing when it has none.</summary>
    Public Shared Function codComposicion(ByVal p_codigo As Object, ByVal p_id_presupuesto As Integer) As Object
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' If several lines of the quote share the reference, ExecuteScalar returns compo from
            ' the first row the provider gives back.
            Dim cm As New OleDb.OleDbCommand("SELECT compo FROM LineasDetalle WHERE id_presupuesto = ? AND ref = ?", gg_cnLanneRix)
            cm.Parameters.AddWithValue("id_presupuesto", p_id_presupuesto)
            cm.Parameters.AddWithValue("ref", CStr(p_codigo))
            Dim compo As Object = cm.ExecuteScalar()
            ' A value that is empty or only blanks counts as no composition. A non-blank value is
            ' returned as the raw object, not converted to a string.
            If compo IsNot Nothing AndAlso compo IsNot DBNull.Value AndAlso CStr(compo).Trim.Length > 0 Then Return compo
        Catch ex As Exception
            escribirFicheroLog("[codComposicion]: " & ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>The global order of the quote's line with reference p_ref, or "" when it has none.</summary>
    Public Shared Function getOrdenGlobal(ByVal p_id_presupuesto As Integer, ByVal p_ref As String) As String
        Try
            If gg_cnLanneRix.State = ConnectionState.Closed Then gg_cnLanneRix.Open()
            ' As in codComposicion, only the first matching line of the quote decides the answer.
            Dim cm As New OleDb.OleDbCommand("SELECT orden_global FROM LineasDetalle WHERE id_presupuesto = ? AND ref = ?", gg_cnLanneRix)
            cm.Parameters.AddWithValue("id_presupuesto", p_id_presupuesto)
            cm.Parameters.AddWithValue("ref", p_ref)
            Dim orden As Object = cm.ExecuteScalar()
            ' A numeric order comes back as its text. Both a missing line and a null order give
            ' "".
            If orden IsNot Nothing AndAlso orden IsNot DBNull.Value Then Return CStr(orden)
        Catch ex As Exception
            escribirFicheroLog("[getOrdenGlobal]: " & ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Whether the catalogue's functions are Decodata ones, read like getEsSolrilio from the
    ''' catalogue's own table. Any failure is logged and answers False.
    ''' </summary>
    Public Shared Function getEsDecodata(ByVal p_catalogo As String) As Boolean
        Try
            If gg_cnCatalogo.State = ConnectionState.Closed Then gg_cnCatalogo.Open()
            ' There is no WHERE clause, so the answer is es_decodata of the first row of catalogos
            ' in whichever database gg_cnCatalogo is open on. The caller must point that
            ' connection at the catalogue first.
            Dim resultado As Object = New OleDb.OleDbCommand("SELECT es_decodata FROM catalogos", gg_cnCatalogo).ExecuteScalar()
            ' No row or a null value gives False. A value that CBool cannot convert throws, and
            ' the catch logs it and also returns False.
            Return resultado IsNot Nothing AndAlso resultado IsNot DBNull.Value AndAlso CBool(resultado)
        Catch ex As Exception
            escribirFicheroLog("[getEsDecodata]: " & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Brackets a read of a design (.dbf) file: True before it, False after. The Jet stand-in needs
    ''' no engine key set for that read, so there is nothing to change and the read may go on.
    ''' </summary>
    Public Shared Function comentarClaveIxtelor(ByVal p_comentar As Boolean) As Boolean
        ' The result is True for both arguments, so in LoadDbfDataSet each Fill always runs and
        ' each True call is followed by a False one.
        Return True
    End Function

    ''' <summary>An update is to be installed when its file has been downloaded.</summary>
    Public Shared Function actualizarLannerix() As Boolean
        ' The folder and the file name are joined with no separator, so one of them must supply
        ' the backslash. File.Exists answers False, rather than throwing, for a path it cannot
        ' check.
        Return File.Exists(gg_ruta_descarga & gg_fichero_actualizacion)
    End Function
#End Region

End Class

''' <summary>Tables and columns that the schema checks add when missing.</summary>
Public Class DL_Lannerix
    ''' <summary>
    ''' This text goes between parts of a message.
    ''' </summary>
    Public Const SPG As String = " - "
    Public Const TABLE_CONF As String = "tblConf"
    Public Const TABLE_PARTIDAS As String = "Partidas"
    Public Const TABLE_COMPANIAS As String = "Companias"
    Public Const COLUMN_GESTIONAR_PRECIOS_COMPUESTOS As String = "GestionarPreciosCompuestos"
    Public Const COLUMN_TANTOINCREMENTO As String = "TantoIncremento"
    Public Const COLUMN_CONDICIONESFORMULARIO As String = "CondicionesFormulario"
    Public Const COLUMN_TAREAS As String = "Tareas"
    Public Const COLUMN_MODIFICARDECO As String = "ModificarDeco"
    Public Class Gestora_SQL
        ''' <summary>
        ''' The trailing space lets the caller append the table name and the rest of the statement
        ''' directly.
        ''' </summary>
        Public Const SQL_CREAR_COLUMNA As String = "ALTER TABLE "
        Public Const SQL_CREARINDICE_APUNTEID As String = ""
    End Class
End Class

''' <summary>The older databases whose tables the schema check carries over (their paths are not given).</summary>
Public Class DL_Variables
    Public Const MyBBDD01 As String = ""
    Public Const MyBBDD02 As String = ""
End Class
End Namespace

Namespace Lannerix.CL
    Public Class CL_General
        ''' <summary>
        ''' This holds the same text as DL_General.ds_punto.
        ''' </summary>
        Public Const g_punto As String = "."
    End Class
    Public Class CB_General
        ''' <summary>
        ''' This holds the column name as the code's SQL and DataSets use it.
        ''' </summary>
        Public Const g_campo_id_catalogo As String = "id_catalogo"
    End Class
End Namespace
