-- Tables of the program's own database (LanneRix.mdb) that DataLayer's shared members use:
-- record locks (DL_General.registroBloqueado / desbloquearRegistro) and a quote's stored drawings
-- (DL_General.guardarPlanos).
CREATE TABLE IF NOT EXISTS bloqueos (tabla TEXT, id_registro TEXT, usuario TEXT);
CREATE TABLE IF NOT EXISTS deco_plano (id INTEGER PRIMARY KEY, id_presupuesto INTEGER, nombre_archivo TEXT, nombre_plano TEXT,
  notas TEXT, plano BLOB);
