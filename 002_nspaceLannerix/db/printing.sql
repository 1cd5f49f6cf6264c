-- Printing and e-mail (issue 12): the log of a document's e-mail sends and the company's contacts
-- (frmEnvioMail), and the log of an order's e-mails (frmGestionEmail, frmImprimir).
CREATE TABLE IF NOT EXISTS registro_envios_email (id INTEGER PRIMARY KEY, id_doc INTEGER, fecha TEXT, email TEXT,
  tipo_doc TEXT, id_contacto INTEGER, nombre TEXT);
CREATE TABLE IF NOT EXISTS contactos (id INTEGER PRIMARY KEY, empresa INTEGER, nombre TEXT, cargo TEXT);
CREATE TABLE IF NOT EXISTS tbl_log_email_pedido (id INTEGER PRIMARY KEY, ref_pedido INTEGER, fecha TEXT, email TEXT,
  ricambio TEXT);
