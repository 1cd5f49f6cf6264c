-- A supplier's catalogue (<fab>_<cat>_<version>.dls, an SQLite file under the Jet stand-in): the
-- tables and columns that the update's export and the export window read.
CREATE TABLE Configuracion (CarpetaFabricante TEXT, CarpetaCatalogo TEXT, CarpetaImagenes TEXT,
    CarpetaDocumentos TEXT, Logo BLOB, Cabecera BLOB, FicheroConfiguracion BLOB,
    FicheroParametros BLOB, SonidoInicio BLOB, SonidoFin BLOB);
CREATE TABLE version (id INTEGER PRIMARY KEY, codigo_catalogo TEXT, sw_catalogo TEXT, proveedor_catalogo TEXT);
CREATE TABLE Imagenes (Codigo TEXT, Imagen BLOB);
CREATE TABLE Miniaturas (Codigo TEXT, Miniatura BLOB);
CREATE TABLE Documentos (Nombre TEXT, Documento BLOB);
CREATE TABLE Informacion (Fichero TEXT, Texto TEXT);
CREATE TABLE Manual (Fichero BLOB);
CREATE TABLE FicherosAuxiliares (Nombre TEXT, cad BLOB);
CREATE TABLE Plantillas (Nombre TEXT, Fichero BLOB);
CREATE TABLE Iconos (Nombre TEXT, Fichero BLOB);
CREATE TABLE Recetas (Id INTEGER PRIMARY KEY, Nombre TEXT, Descripcion TEXT, Tipo INTEGER, Fichero TEXT);
CREATE TABLE RecetasExportadas (Id INTEGER PRIMARY KEY);
CREATE TABLE RecetasTexto (IdReceta INTEGER PRIMARY KEY, Texto TEXT);
CREATE TABLE RecetasFicheros (IdReceta INTEGER, Orden INTEGER, Fichero TEXT, Nombre TEXT);
CREATE TABLE RecetasPasos (IdReceta INTEGER, Paso TEXT, IdParametro INTEGER);
CREATE TABLE RecetasSubrecetas (IdReceta INTEGER, Paso TEXT, IdSubreceta INTEGER, IdParametro INTEGER);
CREATE TABLE FicherosRecetas (Nombre TEXT, cad BLOB);
CREATE TABLE Parametros (Id INTEGER, Orden INTEGER, Valor TEXT, Seccion TEXT,
    Parametro01 TEXT, Parametro02 TEXT, Parametro03 TEXT, Parametro04 TEXT, Parametro05 TEXT, Parametro06 TEXT,
    Parametro07 TEXT, Parametro08 TEXT, Parametro09 TEXT, Parametro10 TEXT, Parametro11 TEXT, Parametro12 TEXT);
