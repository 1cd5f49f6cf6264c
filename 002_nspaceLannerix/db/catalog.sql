-- Manufacturers, for the catalogue screens: the manufacturer list of the start
-- (frmListadoFabricantes) and the manufacturer data window (frmDatosFabricantes). Main database.
CREATE TABLE IF NOT EXISTS "010_TABLA_MAESTRA_FABRICANTES" (id INTEGER PRIMARY KEY, Fabricante TEXT);
CREATE TABLE IF NOT EXISTS FABRICANTES (id_fabricante INTEGER PRIMARY KEY, nombre_fabricante TEXT, Nombre TEXT,
  NombreComercial TEXT, CIF TEXT, Direccion TEXT, CP TEXT, Telefono TEXT, Fax TEXT, Email TEXT, Web TEXT,
  Localidad INTEGER, Provincia INTEGER, Logotipo BLOB);
INSERT OR IGNORE INTO "010_TABLA_MAESTRA_FABRICANTES" (id, Fabricante) VALUES (1, 'PRUEBA');
INSERT OR IGNORE INTO FABRICANTES (id_fabricante, nombre_fabricante, Nombre, NombreComercial) VALUES (1, 'PRUEBA', 'Muebles Prueba', 'Muebles');
-- The image preview's title edits (panelPrevImagenes).
CREATE TABLE IF NOT EXISTS archivos (id_presupuesto INTEGER, nombre TEXT, nombre_completo TEXT);
