-- Printing and e-mail: the log of a document's e-mail sends and the company's contacts
-- (frmEnvioMail), and the log of an order's e-mails (frmGestionEmail, frmImprimir).
CREATE TABLE IF NOT EXISTS registro_envios_email (id INTEGER PRIMARY KEY, id_doc INTEGER, fecha TEXT, email TEXT,
  tipo_doc TEXT, id_contacto INTEGER, nombre TEXT);
CREATE TABLE IF NOT EXISTS contactos (id INTEGER PRIMARY KEY, empresa INTEGER, nombre TEXT, cargo TEXT);
CREATE TABLE IF NOT EXISTS tbl_log_email_pedido (id INTEGER PRIMARY KEY, ref_pedido INTEGER, fecha TEXT, email TEXT,
  ricambio TEXT);
-- A delivery note's header and lines (frmOpcionesImpresion, BuildDeliveryNoteReport).
CREATE TABLE IF NOT EXISTS Cabecera_Nota_Entrega (Num_Nota_Entrega INTEGER PRIMARY KEY);
CREATE TABLE IF NOT EXISTS vistaNotaEntrega (Num_Nota_Entrega INTEGER, estado_Tpa TEXT, Orden INTEGER, Num_Albaran_Proveedor TEXT);
-- A catalogue's special-process settings (frmOpcionesEspecial).
CREATE TABLE IF NOT EXISTS cl_generico (codigo TEXT, ex_ancho TEXT, ex_alto TEXT, ex_fondo TEXT, op_ocu_alto TEXT,
  op_ocu_ancho TEXT, op_ocu_fondo TEXT, cat_base_imp TEXT, cat_con_dto TEXT, cat_precio_venta TEXT);
