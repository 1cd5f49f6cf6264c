-- The language database (Idiomas.mdb) as plain SQL for SQLite: the table the code reads ("SELECT * FROM [IDIOMAS]").
CREATE TABLE IF NOT EXISTS IDIOMAS (ID INTEGER PRIMARY KEY, SPANISH TEXT, ENGLISH TEXT);
