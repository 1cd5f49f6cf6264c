-- DecoActDC's own database (an SQLite file under the Jet stand-in): the preferences that Main and
-- the language loader keep (estado_ftp, the language). The code's own SQL for it is hidden; the
-- table and columns follow its comments (preference name, value).
CREATE TABLE Preferencias (Nombre TEXT PRIMARY KEY, Valor TEXT);
