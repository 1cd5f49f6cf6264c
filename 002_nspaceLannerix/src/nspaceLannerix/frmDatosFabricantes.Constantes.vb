Namespace nspaceLannerix
''' <summary>
''' Table, column, query and message constants of the manufacturer data window. Manufacturers live
''' in FABRICANTES, provinces and towns in PROVINCIAS and LOCALIDADES (id, res); a combo's table is
''' filled with (id, Nombre).
''' </summary>
Partial Class frmDatosFabricantes
    ''' <summary>
    ''' Table names used in this window's code; the SELECT constants below spell their own table
    ''' names in upper case.
    ''' </summary>
    Friend Const str_tabla_Fabricantes As String = "Fabricantes"
    Friend Const str_tabla_Provincias As String = "Provincias"
    Friend Const str_tabla_Localidad As String = "Localidades"
    Friend Const str_columna_Id As String = "id"
    Friend Const str_columna_Nombre As String = "Nombre"
    ''' <summary>
    ''' The manufacturer key column that the id-based SELECT, UPDATE and logo-clearing statements
    ''' filter on.
    ''' </summary>
    Friend Const str_nomColumnaID As String = "id_fabricante"
    Friend Const str_nomColumnaNombre As String = "Nombre"
    Friend Const str_nomColumnaFab As String = "nombre_fabricante"
    Friend Const str_nomColumnaCIF As String = "CIF"
    Friend Const str_nomCampoVeh_Direcc As String = "Direccion"
    Friend Const str_nomColumnaCP As String = "CP"
    Friend Const str_nomColuTelefonoVeh As String = "Telefono"
    Friend Const str_nomCampoVeh_Fax As String = "Fax"
    Friend Const str_nomCampoVeh_Email As String = "Email"
    Friend Const str_nomCampoVeh_Web As String = "Web"
    ''' <summary>
    ''' Holds the same column name as str_campoEmpresNombreComercial.
    ''' </summary>
    Friend Const str_nomCampoVeh_CatgVeh As String = "NombreComercial"
    Friend Const str_campoEmpresNombreComercial As String = "NombreComercial"
    Friend Const str_nomColumnaLoc As String = "Localidad"
    Friend Const str_nomColumnaPro As String = "Provincia"
    Friend Const str_portadaLogotipo As String = "Logotipo"
    ''' <summary>
    ''' res is aliased as Nombre so the result has the (id, Nombre) columns a combo table is filled
    ''' with.
    ''' </summary>
    Friend Const str_SelectProvincias As String = "SELECT id, res AS Nombre FROM PROVINCIAS ORDER BY res"
    ''' <summary>
    ''' Ends with an opening quote, so the province id must be appended and closed with
    ''' str_comillaSimple. Example: id 28 gives id_provincia = '28'.
    ''' </summary>
    Friend Const str_SelectLocalidad As String = "SELECT id, res AS Nombre FROM LOCALIDADES WHERE id_provincia = '"
    Friend Const str_SelectFabricante As String = "SELECT * FROM FABRICANTES ORDER BY nombre_fabricante"
    ''' <summary>
    ''' Like str_SelectLocalidad, it needs the id appended and then a closing str_comillaSimple.
    ''' </summary>
    Friend Const str_SelectFabricanteID As String = "SELECT * FROM FABRICANTES WHERE id_fabricante = '"
    ''' <summary>
    ''' The eleven ? placeholders are bound by position, so parameters must be added in this column
    ''' order, Nombre through Logotipo. The id is appended unquoted after WHERE.
    ''' </summary>
    Friend Const str_SQLUpdateFabricante As String = "UPDATE FABRICANTES SET Nombre = ?, CIF = ?, Direccion = ?, CP = ?, Telefono = ?, Fax = ?, Email = ?, Web = ?, Localidad = ?, Provincia = ?, Logotipo = ? WHERE id_fabricante = "
    Friend Const str_SQLDeleteLogoCliente As String = "UPDATE FABRICANTES SET Logotipo = NULL WHERE id_fabricante = "
    Friend Const str_comillaSimple As String = "'"
    ''' <summary>
    ''' Joins a column name to a quoted value, which str_comillaSimple then closes.
    ''' </summary>
    Friend Const str_igual As String = " = '"
    Friend Const str_cadenaVacia As String = ""
    Friend Const str_at As String = " : "
    Friend Const str_errorMsg As String = "Error en "
    Friend Const str_BloqueoErrorMsg As String = str_errorMsg
    Friend Const str_BloqueoForm As String = "Bloqueado por: "
    ''' <summary>
    ''' A file-dialog filter with a description, a bar, then patterns separated by semicolons.
    ''' </summary>
    Friend Const str_filesImagenes As String = "Imágenes|*.jpg;*.jpeg;*.png;*.bmp;*.gif"
    ' Message texts the program hides: empty.
    Friend Const str_msgVacio As String = ""
    Friend Const str_msgGuardadoOK As String = ""
    Friend Const str_msgSinProvincias As String = ""
    Friend Const str_msgMensajeQuitarImagen As String = ""
    Friend Const str_tituloInformacion As String = ""
    Friend Const str_tituloBorrarRegistros As String = ""
End Class
End Namespace
