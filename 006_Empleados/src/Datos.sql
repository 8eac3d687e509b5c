-- Datos.mdb, beside Empleados.exe (SQLite; the build makes it from this file, and the Jet connection
-- string of ObtenerDisco_Procesador opens it through the OLE DB stand-in): the terminal's identity.
CREATE TABLE DATOS_DISCO (DISCO TEXT, PROCESADOR TEXT);
INSERT INTO DATOS_DISCO (DISCO, PROCESADOR) VALUES ('DISCO1', 'PROC1');
