-- Datos.mdb, beside App.exe (SQLite; the build makes it from Utilidades.sql and this file, and Jet
-- connection strings open it through the OLE DB stand-in): the terminal's identity and the database
-- Secciones works on (miCadConexion). The terminal is DISCO1 + PROC1.
CREATE TABLE DATOS_DISCO (DISCO TEXT, PROCESADOR TEXT);
INSERT INTO DATOS_DISCO (DISCO, PROCESADOR) VALUES ('DISCO1', 'PROC1');

-- The sections: the touch panel's list (cadenaSQL.Seccion), Buscar.Secciones and Recuperar.Secciones
-- (activo 0 = deleted).
CREATE TABLE secciones (codID INTEGER PRIMARY KEY, codigo TEXT, nombre TEXT, texto TEXT, imagen TEXT,
  color TEXT, posicion INTEGER, activo BOOLEAN);
