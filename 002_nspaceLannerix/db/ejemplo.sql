-- A small example for the start: an administrator type, one user (admin / admin), a customer and a quote.
INSERT OR IGNORE INTO TIPOS_USUARIOS (ID, DESCRIPCION) VALUES (1, 'ADMINISTRADOR');
INSERT OR IGNORE INTO USUARIOS (ID, DESCRIPCION, CLAVE, ID_TIPO_USUARIO) VALUES (1, 'admin', 'admin', 1);
INSERT OR IGNORE INTO CLIENTES (id, cod, nombre, apellidos) VALUES (1, 'C1', 'Ana', 'Prueba');
INSERT OR IGNORE INTO PRESUPUESTOS (ID, CODIGO, cod, num_pre, TITULO, res, ID_CLIENTE, TOTAL, importe_total, FECHA_CREACION, fecha_pre)
  VALUES (1, 'P-0001', 'P-0001', '1', 'Salón', 'Salón', 1, 1200, 1200, '2024-01-15', '2024-01-15');
