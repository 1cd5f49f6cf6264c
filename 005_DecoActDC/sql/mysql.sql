-- The catalogue server's authorisation database (MySQL; MariaDB here): which machines and which
-- of their catalogues may be updated by FTP, and each catalogue's size, as the FTP scan queries them.
CREATE TABLE IF NOT EXISTS equipos (codigo_equipo VARCHAR(64) PRIMARY KEY, activo BOOLEAN NOT NULL DEFAULT TRUE);
CREATE TABLE IF NOT EXISTS equipos_catalogos (codigo_equipo VARCHAR(64), catalogo VARCHAR(64),
    activo BOOLEAN NOT NULL DEFAULT TRUE, PRIMARY KEY (codigo_equipo, catalogo));
CREATE TABLE IF NOT EXISTS catalogos (catalogo VARCHAR(64) PRIMARY KEY, tamano BIGINT NOT NULL);
