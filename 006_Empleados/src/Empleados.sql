-- Empleados.mdb, the database Empleados works on (SQLite; the build makes it from Utilidades.sql and this
-- file). Answer the start's password prompt with its path: ConexionBD.AbrirConexion opens it as a Jet
-- file through the OLE DB stand-in. The terminal (Datos.mdb) is DISCO1 + PROC1.

-- The employees: frm_Principal, Buscar.Empleados and Recuperar.Empleados (activo 0 = deleted).
CREATE TABLE empleados (id INTEGER PRIMARY KEY, codigo TEXT, nombre TEXT, apellidos TEXT, tlfmovil TEXT,
  tlffijo TEXT, direccion TEXT, poblacion TEXT, provincia TEXT, cp TEXT, nif TEXT, ss TEXT, categoria TEXT,
  sexo INTEGER, cumpleanos DATETIME, fechaalta DATETIME, fechabaja DATETIME, ruta TEXT, color TEXT,
  posicion INTEGER, observaciones TEXT, agenda BOOLEAN, comercial BOOLEAN, caja BOOLEAN,
  controlhorario BOOLEAN, nivelacceso BOOLEAN, activo BOOLEAN);
INSERT INTO empleados (id, codigo, nombre, apellidos, tlfmovil, poblacion, sexo, cumpleanos, fechaalta, fechabaja,
  color, posicion, agenda, comercial, caja, controlhorario, nivelacceso, activo) VALUES
  (1, '1', 'Ana', 'García López', '600111222', 'Madrid', 1, '1985-03-12', '2020-01-07', '2020-01-07', '', 1, 1, 0, 1, 0, 0, 1),
  (2, '2', 'Luis', 'Pérez Gil', '600333444', 'Madrid', 0, '1990-07-30', '2021-09-01', '2021-09-01', '', 2, 1, 1, 0, 1, 0, 1),
  (3, '3', 'Marta', 'Ruiz Sanz', '600555666', 'Getafe', 1, '1995-11-02', '2023-02-15', '2023-02-15', '', 3, 0, 0, 0, 0, 0, 1);

-- frm_Principal's Load: migration state, settings (row codigo 1), this terminal's last cost, and the
-- regional settings ConfRegional shows and saves (languages, Configuration.CodIdioma, decimal symbol).
CREATE TABLE datosmigracion (Migracion TEXT, Migracion_Tipo TEXT);
CREATE TABLE configuracion (codigo INTEGER, cotizacionhora_entrada INTEGER, cotizacionhora_salida INTEGER);
CREATE TABLE DISCO1PROC1entradasalidacoste (entradasalidacoste_ultimacoste INTEGER);
CREATE TABLE confidentificacion (simbolodecimal TEXT);
CREATE TABLE Configuration (CodIdioma TEXT);
CREATE TABLE idiomas (CodIdioma TEXT, Nombre_idioma TEXT, porDefecto TEXT);
INSERT INTO idiomas VALUES ('SP', 'Español', 'SI'), ('EN', 'English', 'NO');

-- Utilidades' tables (Utilidades.sql, run first): this terminal's colour scheme (Colorear: IndiceCol, the
-- first column, indexes the schemes by cont) and the Stipula row that lets frm_Principal's card be
-- modified on this terminal.
INSERT INTO Parametros (IndiceCol, TermID, ProC) VALUES (50, 'DISCO1PROC1', 'ColoreaR');
INSERT INTO Stipula (IntFormu, comando, rfolio) VALUES ('Empleados.Empleados.frm_Principal', 'frm_Principal', 'DISCO1PROC1');
