-- A small test catalogue (a catalogue .mdb) as plain SQL for SQLite: the tables and columns the
-- quote window's plain SQL reads, with two articles.
CREATE TABLE IF NOT EXISTS TCatalogos (Tarifa TEXT, Catalogo TEXT, ImagenContenedor BLOB);
CREATE TABLE IF NOT EXISTS Elementos (REF_PRV TEXT, referencia TEXT, DESCRIPCION TEXT, PVP_REF DOUBLE, PRECIO_REF DOUBLE,
  TIPO_ARTICULO TEXT, FAMILIA TEXT, SUBFAMILIA TEXT, COD_FAM_SUB TEXT, DTO DOUBLE, IVA DOUBLE, GRUPO_ELEMENTO INTEGER,
  puntos INTEGER, imagen BLOB, ID INTEGER, REF TEXT);
CREATE TABLE IF NOT EXISTS Formulas (IdForm INTEGER PRIMARY KEY, RefMat TEXT, TallaCondicionadaSim TEXT, TallaCondicionadaSimBorrada TEXT,
  TallaCondicionadaSimFila INTEGER, TallaCondicionado TEXT, TallaCondicionadoBorrado TEXT, TallaCondicionadoFila INTEGER);
CREATE TABLE IF NOT EXISTS Acabados (IdAcabado INTEGER PRIMARY KEY, RefMat TEXT, IdLP INTEGER, IdForm INTEGER, Estado TEXT,
  CodigoEstadoDefault TEXT, Borrado INTEGER, CodigoEstadoDefaultB TEXT, Filtro TEXT, Fila INTEGER);
CREATE TABLE IF NOT EXISTS REFERENCIAS ("IDEC-REF" TEXT, REF TEXT, DESCRIPCION TEXT, fecha_caducidad TEXT, tipo INTEGER,
  Id_Referencia INTEGER, Referencia TEXT);
INSERT INTO TCatalogos (Tarifa, Catalogo) VALUES ('1', 'PRUEBA');
INSERT INTO Elementos (REF_PRV, referencia, DESCRIPCION, PVP_REF, PRECIO_REF, DTO, IVA, GRUPO_ELEMENTO, puntos, ID, REF)
  VALUES ('M001', 'M001', 'Mesa', 300, 200, 0, 21, 0, 1, 1, 'M001'), ('S001', 'S001', 'Silla', 90, 60, 0, 21, 0, 1, 2, 'S001');
-- The catalogue screens: reference search (frmBuscarRefCatalogos), the element window
-- (frmElementoGrupoCatalogo), opening a catalogue (frmCatalogos) and printing it (frmImprimirCatalogo).
CREATE TABLE IF NOT EXISTS tipos (id INTEGER PRIMARY KEY, NumTipElem INTEGER, Descripcion TEXT, Nombre TEXT, precio DOUBLE);
CREATE TABLE IF NOT EXISTS Diccionario (id INTEGER PRIMARY KEY, Descripcion TEXT);
CREATE TABLE IF NOT EXISTS tbvalores (nombre_catalogo TEXT);
CREATE TABLE IF NOT EXISTS tb_idiomas_tablas_traduccion_campo (ID_ENTIDAD INTEGER, ID_TABLA_TRADUCCION_CAMPO INTEGER, INGLES TEXT, "ESPAÑOL" TEXT, FRANCES TEXT);
CREATE TABLE IF NOT EXISTS TB_CAMPO_TECNICO_VALORES_IDIOMAS (id_VALOR_CAMPO_TECNICO_IDIOMAS INTEGER, insert_BBDD INTEGER, INGLES TEXT, "ESPAÑOL" TEXT, FRANCES TEXT);
CREATE TABLE IF NOT EXISTS tb_tablas_traduccion_campo (CAMPOS TEXT, "ESPAÑOL" TEXT, FRANCES TEXT);
CREATE TABLE IF NOT EXISTS tb_valores_detalle (INGLES TEXT, "ESPAÑOL" TEXT, FRANCES TEXT);
CREATE TABLE IF NOT EXISTS catalogo_tipos_filtros (id INTEGER PRIMARY KEY, mostrar INTEGER);
CREATE TABLE IF NOT EXISTS catalogo_elementos_filtros_valores (id INTEGER PRIMARY KEY, ref TEXT, visible INTEGER);
CREATE TABLE IF NOT EXISTS catalogo_filtros (id INTEGER PRIMARY KEY, nivel INTEGER, orden_visualizacion INTEGER, no_mostrar INTEGER,
  filtro INTEGER, ncivel INTEGER, g_elemento INTEGER, g_tecnica INTEGER, DESCRIPCION TEXT, ref TEXT, localizador TEXT, g_tabla TEXT,
  n_conjunto TEXT, imagen BLOB);
INSERT INTO REFERENCIAS ("IDEC-REF", REF, DESCRIPCION, fecha_caducidad, tipo, Id_Referencia, Referencia)
  VALUES ('M001', 'M001', 'Mesa', '', 1, 1, 'M001'), ('S001', 'S001', 'Silla', '', 1, 2, 'S001');
INSERT INTO tbvalores (nombre_catalogo) VALUES ('Catálogo de prueba');
INSERT INTO catalogo_tipos_filtros (id, mostrar) VALUES (1, 1);
INSERT INTO catalogo_filtros (id, nivel, orden_visualizacion, no_mostrar, filtro, ncivel, g_elemento, DESCRIPCION, ref, g_tabla, n_conjunto)
  VALUES (1, 0, 1, 0, 1, 1, 1, 'Mesas', NULL, '', ''), (2, 1, 1, 0, 3, 0, 1, 'Mesa de comedor', 'M001', '', '');
