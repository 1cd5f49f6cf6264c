-- Quotes, factory orders and payments on account: the tables the plain SQL of these
-- screens reads and writes, beside lannerix.sql.
-- Payment-on-account concepts (frmEntregasCuenta) and the quote lines that use them.
CREATE TABLE IF NOT EXISTS entrgsacuenta (id INTEGER PRIMARY KEY, ECuentas TEXT);
CREATE TABLE IF NOT EXISTS entregas_cuenta (id INTEGER PRIMARY KEY, id_presupuesto INTEGER, id_entrega INTEGER,
  fecha_entrega DATETIME, importe DOUBLE, id_promocion INTEGER);
-- Quote codes per user and their orders (frmPresupuestoDuplicado).
CREATE TABLE IF NOT EXISTS presupuestos_cab (cod_presupuesto TEXT, cod_usuario INTEGER, cod_cliente TEXT);
CREATE TABLE IF NOT EXISTS pedidos_cab (cod_pedido TEXT, cod_presupuesto TEXT, cod_usuario INTEGER, cancelado INTEGER DEFAULT 0);
-- The quote state the closed-orders list joins on (frmListadoPedidos).
CREATE TABLE IF NOT EXISTS Presupuesto (El__ID INTEGER PRIMARY KEY, Estado TEXT);
-- Look-ups of frmBuscar.
CREATE TABLE IF NOT EXISTS t_clientes (id_cliente INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS t_comerciales (id_comercial INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS t_poblaciones (id_poblacion INTEGER PRIMARY KEY, nombre TEXT);
CREATE TABLE IF NOT EXISTS t_prescriptores (id_prescriptor INTEGER PRIMARY KEY, nombre TEXT);
-- A quote's totals (the quote window's LoadBudgetTotals): gross, discounted and final amounts.
CREATE TABLE IF NOT EXISTS complin (id_linea_presupuesto INTEGER, cantidad DOUBLE, bruto DOUBLE, descontado DOUBLE, importe DOUBLE,
  descuento DOUBLE, compo_dbf TEXT, descompuesto DOUBLE, es_fase BOOLEAN DEFAULT 0, tipo INTEGER DEFAULT 0, caridad INTEGER DEFAULT 0,
  caridad_mat INTEGER DEFAULT 0, almacen INTEGER DEFAULT 0);
-- A factory order's state: closed and sent to the factory (frmGestionPedidosFabrica).
CREATE TABLE IF NOT EXISTS tb_pedidos_clientes (id_pedido INTEGER PRIMARY KEY, env_fabrica BOOLEAN DEFAULT 0);
