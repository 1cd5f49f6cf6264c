-- A small test catalogue (a catalogue .mdb) as plain SQL for SQLite: the tables and columns the
-- quote window's plain SQL reads, with two articles.
CREATE TABLE IF NOT EXISTS TCatalogos (Tarifa TEXT, Catalogo TEXT, ImagenContenedor BLOB);
CREATE TABLE IF NOT EXISTS Elementos (REF_PRV TEXT, referencia TEXT, DESCRIPCION TEXT, PVP_REF DOUBLE, PRECIO_REF DOUBLE,
  TIPO_ARTICULO TEXT, FAMILIA TEXT, SUBFAMILIA TEXT, COD_FAM_SUB TEXT, DTO DOUBLE, IVA DOUBLE, GRUPO_ELEMENTO INTEGER,
  puntos INTEGER, imagen BLOB);
CREATE TABLE IF NOT EXISTS Formulas (IdForm INTEGER PRIMARY KEY, RefMat TEXT, TallaCondicionadaSim TEXT, TallaCondicionadaSimBorrada TEXT,
  TallaCondicionadaSimFila INTEGER, TallaCondicionado TEXT, TallaCondicionadoBorrado TEXT, TallaCondicionadoFila INTEGER);
CREATE TABLE IF NOT EXISTS Acabados (IdAcabado INTEGER PRIMARY KEY, RefMat TEXT, IdLP INTEGER, IdForm INTEGER, Estado TEXT,
  CodigoEstadoDefault TEXT, Borrado INTEGER, CodigoEstadoDefaultB TEXT, Filtro TEXT, Fila INTEGER);
CREATE TABLE IF NOT EXISTS REFERENCIAS ("IDEC-REF" TEXT, REF TEXT, DESCRIPCION TEXT);
INSERT INTO TCatalogos (Tarifa, Catalogo) VALUES ('1', 'PRUEBA');
INSERT INTO Elementos (REF_PRV, referencia, DESCRIPCION, PVP_REF, PRECIO_REF, DTO, IVA, GRUPO_ELEMENTO, puntos)
  VALUES ('M001', 'M001', 'Mesa', 300, 200, 0, 21, 0, 1), ('S001', 'S001', 'Silla', 90, 60, 0, 21, 0, 1);
