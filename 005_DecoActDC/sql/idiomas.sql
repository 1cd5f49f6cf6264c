-- DecoActDC's language database (decoact_lng.mdb beside the program, an SQLite file under the Jet
-- stand-in): each text's code and one column per language, named as the Deco's Language registry
-- value. The loader checks that the column exists and reads Codigo and that column; a text with no
-- row is shown as it is.
CREATE TABLE Idiomas (Codigo TEXT PRIMARY KEY, es TEXT);
