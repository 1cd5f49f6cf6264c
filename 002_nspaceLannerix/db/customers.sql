-- Customers, master data, company and users: the tables and columns the plain SQL of
-- frmAgregarCliente, frmAgregarFenvio/Fpago/Localidad/Provincia/Comercial, frmDatosEmpresa and
-- frmUsuarios reads and writes. Load before lannerix.sql: CLIENTES, FENVIO, FPAGO, PROVINCIAS,
-- EMPRESA and USUARIOS here also hold the columns lannerix.sql gives them.
CREATE TABLE IF NOT EXISTS CLIENTES (id INTEGER PRIMARY KEY, cod TEXT, nombre TEXT, apellidos TEXT, razon_social TEXT, obs TEXT, dni TEXT,
  dir TEXT, dirloc TEXT, dirpro TEXT, direnv TEXT, dirlocenv TEXT, dirproenv TEXT, tel TEXT, telmov TEXT, ema TEXT,
  fpa INTEGER, fenv INTEGER, CP TEXT, CPEnv TEXT,
  cod_cli TEXT, nom_cli TEXT, cif_cli TEXT, telf_cli TEXT, prov_cli TEXT, loc_cli TEXT, ban_cli INTEGER DEFAULT 0,
  id_area_cli INTEGER, cod_categoria_cli INTEGER, id_cmp_cli INTEGER, fecha DATETIME, f_vigor DATETIME);
CREATE TABLE IF NOT EXISTS Clientes_prv (cod_cli TEXT, nom_cli TEXT, cif_cli TEXT, telf_cli TEXT, prov_cli TEXT, loc_cli TEXT,
  ban_cli INTEGER DEFAULT 0, cod_categoria_cli INTEGER, id_cmp_cli INTEGER);
CREATE TABLE IF NOT EXISTS Categorias (cod_cat INTEGER PRIMARY KEY, categoria TEXT);
CREATE TABLE IF NOT EXISTS Estados (id_cmp INTEGER PRIMARY KEY, est TEXT);
-- The clients' shipping method (frmAgregarFenvio's check before a delete).
CREATE TABLE IF NOT EXISTS Cliente (id INTEGER PRIMARY KEY, EnvioCom INTEGER);
-- Client export (frmAgregarCliente.ExportToExcel).
CREATE TABLE IF NOT EXISTS CliPresClientes (cli_cod TEXT, cli_dna TEXT, cli_dir TEXT, cli_telf TEXT, cli_cpo TEXT, cli_nif TEXT,
  cli_poblacion TEXT, cli_provincia INTEGER, cli_pais INTEGER, cli_falta DATETIME, cli_fbaja DATETIME);
CREATE TABLE IF NOT EXISTS CliPresFincas (cli_cod TEXT, cli_dna TEXT);
CREATE TABLE IF NOT EXISTS CliPresPaises (id INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS CliPresProvincias (id INTEGER PRIMARY KEY, nombre TEXT);
-- Shipping and payment methods; the quote window reads IdProveedor, Id, Forma and Defecto.
CREATE TABLE IF NOT EXISTS FENVIO (idFenvio INTEGER PRIMARY KEY, FEnvio TEXT, nombreF TEXT, IdProveedor INTEGER, id INTEGER, descripcion TEXT);
CREATE TABLE IF NOT EXISTS FPAGO (idFPago INTEGER PRIMARY KEY, nombreFP TEXT, FPago TEXT, IdProveedor INTEGER, Id INTEGER, Forma TEXT,
  Defecto INTEGER, descripcion TEXT);
CREATE TABLE IF NOT EXISTS fpagoXcliente (fpago_id INTEGER, cliente_id INTEGER);
-- Provinces and towns of the master-data forms, and those of the company form.
CREATE TABLE IF NOT EXISTS tblProvincias (ProvinciaID INTEGER PRIMARY KEY, provinciaNombre TEXT);
CREATE TABLE IF NOT EXISTS tblPoblaciones (PoblacionID INTEGER PRIMARY KEY, poblacionNombre TEXT, ProvinciaID INTEGER);
CREATE TABLE IF NOT EXISTS PROVINCIAS (id INTEGER PRIMARY KEY, Descripcion TEXT, res TEXT);
CREATE TABLE IF NOT EXISTS Poblaciones (Id INTEGER PRIMARY KEY, Descripcion TEXT, Provincia INTEGER);
CREATE TABLE IF NOT EXISTS EMPRESA (Id INTEGER PRIMARY KEY, Nombre TEXT, CIF TEXT, Localidad TEXT, Cp TEXT, TelefonoEmpresa TEXT,
  TelefonoPedidos TEXT, Provincia TEXT, Poblacion TEXT, EmailEmpresa TEXT, EmailPedidos TEXT, Web TEXT, Logo BLOB);
-- Salespeople's sign-ups, users (Admin marks the administrators) and their products.
-- ComercialesAltas: the salespeople signed up, a view of COMERCIALES (the form suggests the next code
-- from it and deletes through it before it deletes from COMERCIALES).
CREATE VIEW IF NOT EXISTS ComercialesAltas AS SELECT * FROM COMERCIALES;
CREATE TRIGGER IF NOT EXISTS ComercialesAltasDelete INSTEAD OF DELETE ON ComercialesAltas
  BEGIN DELETE FROM COMERCIALES WHERE idComercial = OLD.idComercial; END;
-- Promotions (lannerix.sql's columns): frmAgregarPromocion also reads NOMBRE (the name it translates,
-- which it saves as Descripcion) and TRADUCIDO.
CREATE TABLE IF NOT EXISTS PROMOCIONES (ID_PROMOCIONES INTEGER PRIMARY KEY, Descripcion TEXT, Dto DOUBLE, IMPORTE DOUBLE,
  FK_CLIENTES INTEGER, NOMBRE TEXT GENERATED ALWAYS AS (Descripcion) VIRTUAL, TRADUCIDO TEXT);
CREATE TABLE IF NOT EXISTS USUARIOS (ID INTEGER PRIMARY KEY, DESCRIPCION TEXT, CLAVE TEXT, ID_TIPO_USUARIO INTEGER,
  FECHA_BAJA DATETIME, FECHAS_ANADIDO_SISTEMA DATETIME, EMPRESA TEXT, Admin BOOLEAN DEFAULT 0);
CREATE TABLE IF NOT EXISTS PRODUCTOS_COMERCIALES (ID_USUARIO INTEGER, ID_PRODUCTO INTEGER);
